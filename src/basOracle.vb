' Holds shared Oracle-related definitions and two text parsers. pInCommand2UserPassConn splits a
' "user/password@connection" string into its parts. pChkSQLtoSelect classifies a SQL text into an
' eSQLMode value by keyword matching, so callers can tell queries apart from data-changing or
' other statements. Module-level fields keep the connection target, user, password and
' administrator flag, while the structures and constants describe columns, triggers, parameters
' and record-management field names.
Option Strict Off
Option Explicit On
Module basOracle

	' oracle関連
    Public Enum eSQLMode As Integer
        eSelect = 0
        eInSert = 1
        eDelete = 2
        eUpDate = 3
        eTruncate = 4
        eFunc = 5 '     specification や body の時
        eDesc = 6
        eAnalyze = 7

        eOther = -1
    End Enum

	''' <summary>
	''' Shared, writable settings visible to the whole program; they all start empty.
	''' </summary>
	Public pDataSource As String = "" '接続対象
	Public pUser As String = "" 'ユーザID
	Public pPass As String = "" 'ユーザパスワード
	Public pSysDba As Boolean = False
	' 管理者接続するときは [True]

    Public Function pInCommand2UserPassConn(ByVal strIn As String, ByRef rUser As String, ByRef rPass As String, ByRef rConn As String, ByRef rMsg As String) As basComm.eRetCode
        pInCommand2UserPassConn = basComm.eRetCode.failed
        Dim strWork() As String = New String(0) {}

        rUser = ""
        rPass = ""
        rConn = ""
        rMsg = ""
        '情報分解
        strWork = Split(strIn, "@")
        ' No "@" leaves a single element; this includes an empty input, which Split turns into one
        ' empty element. Two or more "@" give more than two elements and are rejected.
        If UBound(strWork) = 0 Then
            rMsg = "接続先が未設定です."
            Exit Function
        End If
        If UBound(strWork) > 1 Then
            rMsg = "入力文字列が不正です." & strIn
            Exit Function
        End If

        rConn = strWork(1)
        strWork = Split(strWork(0), "/")
        ' The same rule applies to "/": exactly one separator is required, but either side may be
        ' empty, so "/@orcl" is accepted with an empty user and password.
        If UBound(strWork) = 0 Then
            rMsg = "パスワードが未設定です."
            Exit Function
        End If
        If UBound(strWork) > 1 Then
            rMsg = "入力文字列が不正です." & strIn
            Exit Function
        End If

        rUser = strWork(0)
        rPass = strWork(1)

        pInCommand2UserPassConn = basComm.eRetCode.ok
    End Function

    ''' <summary>
    ''' Works in two stages. First, a plain substring search looks for space-delimited keywords in
    ''' the normalized text, and the first match in the order insert, update, truncate, analyze,
    ''' trigger, view, delete wins. Then a token scan checks grant, revoke, select, show/sho and
    ''' desc/describe. A keyword anywhere counts, even in a literal or comment, so a trigger body
    ''' containing insert gives eInSert.
    ''' </summary>
    Public Function pChkSQLtoSelect(ByVal Sql As String) As eSQLMode
        pChkSQLtoSelect = eSQLMode.eOther

        Dim iWork() As String = Nothing
        Dim workString As String = ""
        Dim i As Integer = 0

        ReDim iWork(0)

        '-----------------------------------------------------
        ' 前処理
        ' ① 大文字を小文字に
        ' ② タブを半角スペースに統一する
        ' ③ 改行を半角スペースに統一する
        '-----------------------------------------------------
        Sql = Replace(Sql.ToLower, vbTab, " ")
        ' CRLF is replaced before lone CR and LF, so a Windows line break becomes one space rather
        ' than two.
        Sql = Replace(Sql.ToLower, vbCrLf, " ")
        Sql = Replace(Sql.ToLower, vbCr, " ")
        Sql = Replace(Sql.ToLower, vbLf, " ")
        Sql = Sql.ToLower()
        ' Doubling the text and adding spaces lets a keyword at the very start or end match the
        ' space-delimited patterns. For example, "insert into t values(1)" becomes "insert into t
        ' values(1) insert into t values(1) ", which contains " insert ".
        Sql = Sql & " " & Sql & " "

        '-----------------------------------------------------
        ' insert
        '-----------------------------------------------------
        If Sql.IndexOf(" insert ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eInSert
            Exit Function
        End If

        '-----------------------------------------------------
        ' update
        '-----------------------------------------------------
        If Sql.IndexOf(" update ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eUpDate
            Exit Function
        End If

        '-----------------------------------------------------
        ' truncate
        '-----------------------------------------------------
        If Sql.IndexOf(" truncate ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eTruncate
            Exit Function
        End If

        '-----------------------------------------------------
        ' analyze
        '-----------------------------------------------------
        If Sql.IndexOf(" analyze ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eAnalyze
            Exit Function
        End If

        '-----------------------------------------------------
        ' trigger
        '-----------------------------------------------------
        If Sql.IndexOf(" trigger ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eOther
            Exit Function
        End If

        '-----------------------------------------------------
        ' view
        '-----------------------------------------------------
        If Sql.IndexOf(" view ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eOther
            Exit Function
        End If

        '-----------------------------------------------------
        ' delete
        '-----------------------------------------------------
        If Sql.IndexOf(" delete ") > -1 Then
            pChkSQLtoSelect = eSQLMode.eDelete
            Exit Function
        End If

        '-----------------------------------------------------
        ' 前処理 2 文字列分解
        '-----------------------------------------------------
        iWork = Split(Sql, " ", , vbTextCompare)

        '-----------------------------------------------------
        ' 判定 Select 条件つまり SQL文の最初を判定した時の例外対策
        ' ① grant または revoke が含まれ、 ただしコメントは無視する時
        ' ② select が grant または revoke の前にある
        ' ③ select だけの文の時
        '-----------------------------------------------------
        For i = 0 To iWork.Length - 1 Step 1
            ' Consecutive spaces produce empty tokens; an empty token is not a comment, so it
            ' falls through to the whole-text tests below.
            workString = iWork(i).Trim.ToLower

            '-----------------------------------------------------
            ' 判定 1 -- はコメント です.
            '-----------------------------------------------------
            If InStr(workString, "--") = 1 Then
                '-----------------------------------------------------
                ' 行の最初のコメントに一致する時は次の文字列へ
                '-----------------------------------------------------
                '-----------------------------------------------------
                ' 判定 2 grant
                '-----------------------------------------------------
            ElseIf workString = "grant" Then
                pChkSQLtoSelect = eSQLMode.eOther
                Exit For
                '-----------------------------------------------------
                ' 判定 3 revoke
                '-----------------------------------------------------
            ElseIf workString = "revoke" Then
                pChkSQLtoSelect = eSQLMode.eOther
                Exit For
                '-----------------------------------------------------
                ' 判定 4
                '-----------------------------------------------------
            ElseIf InStr(Sql, "select") > 0 And InStr(Sql, "grant") = 0 And InStr(Sql, "revoke") = 0 Then
                ' Reached at the first token that is neither a comment nor grant/revoke. The test
                ' looks at the whole text rather than the token, so "select * from emp" becomes
                ' eSelect at its first token. These are substring tests, so grant or revoke inside
                ' another word also counts.
                pChkSQLtoSelect = eSQLMode.eSelect
                Exit For
                '-----------------------------------------------------
                ' 判定 5 select の後にある grant/revoke
                '-----------------------------------------------------
            ElseIf InStr(Sql, "select") > 0 And (InStr(Sql, "grant") > InStr(Sql, "select") Or InStr(Sql, "revoke") > InStr(Sql, "select")) Then
                ' Grant or revoke found after the first select in the text still counts as a
                ' query, as with a column named grant_flag.
                pChkSQLtoSelect = eSQLMode.eSelect
                Exit For
                '-----------------------------------------------------
                ' 判定 6
                '-----------------------------------------------------
            ElseIf InStr(workString, "select--") > 0 Then
                ' This branch does not leave the loop, so later tokens are still tested and may
                ' replace the result, for example with eOther when a grant token follows.
                pChkSQLtoSelect = eSQLMode.eSelect

                '-----------------------------------------------------
                ' desc
                '-----------------------------------------------------
            ElseIf workString = "show" Then
                pChkSQLtoSelect = eSQLMode.eSelect
                Exit For
            ElseIf InStr(workString, "show--") > 0 Then
                pChkSQLtoSelect = eSQLMode.eSelect
                Exit For
            ElseIf workString = "sho" Then
                pChkSQLtoSelect = eSQLMode.eSelect
                Exit For
            ElseIf InStr(workString, "sho--") > 0 Then
                pChkSQLtoSelect = eSQLMode.eSelect
                Exit For
            ElseIf workString = "desc" Then
                ' "desc emp" contains no select and matches no earlier test, so its first token
                ' lands here and gives eDesc.
                pChkSQLtoSelect = eSQLMode.eDesc
                Exit For
            ElseIf workString = "describe" Then
                pChkSQLtoSelect = eSQLMode.eDesc
                Exit For
            End If
        Next
    End Function

#Region "情報取得構造体"
    ''' <summary>
    ''' Describes one column: name, key flag, type name, total and decimal length, nullability and
    ''' default text.
    ''' </summary>
    Public Structure pinfFd
        Public FieldName As String
        Public Key As Boolean
        Public Type As String
        Public LenAll As Integer
        Public LenDecimal As Integer
        Public NullIs As Boolean
        Public strDefault As String
    End Structure
    Public Structure pinfTrg
        Public TriggerName As String
        Public TriggerEvent As String
    End Structure
    Public Structure pinfParam
        Public Name As String
        Public Value As String
        Public Desc As String
    End Structure
#End Region


#Region "定数"
    ''' <summary>
    ''' 追加するレコード管理フィールド数
    ''' </summary>
    Public Const pFD_ADD_COUNT As Integer = 13

    ''' <summary>
    ''' レコード作成モードフィールド名 
    ''' </summary>
    Public Const pFD_CREATE_RECORD_MODE As String = "CREATE_RECORD_MODE"
    ''' <summary>
    ''' 登録日 
    ''' </summary>
    Public Const pFD_TRG_MKYMD As String = "TRG_MKYMD"
    ''' <summary>
    ''' 登録PC 
    ''' </summary>
    Public Const pFD_TRG_MKCOMPUTER As String = "TRG_MKCOMPUTER"
    ''' <summary>
    ''' 登録IP 
    ''' </summary>
    Public Const pFD_TRG_MKIP As String = "TRG_MKIP"
    ''' <summary>
    ''' 登録OSユーザ 
    ''' </summary>
    Public Const pFD_TRG_MKOSUSER As String = "TRG_MKOSUSER"
    ''' <summary>
    ''' 登録ORACLEユーザ 
    ''' </summary>
    Public Const pFD_TRG_MKORAUSER As String = "TRG_MKORAUSER"
    ''' <summary>
    ''' 登録OS 
    ''' </summary>
    Public Const pFD_TRG_MKMODULE As String = "TRG_MKMODULE"

    ''' <summary>
    ''' 更新日 
    ''' </summary>
    Public Const pFD_TRG_UPYMD As String = "TRG_UPYMD"
    ''' <summary>
    ''' 更新PC 
    ''' </summary>
    Public Const pFD_TRG_UPCOMPUTER As String = "TRG_UPCOMPUTER"
    ''' <summary>
    ''' 更新IP 
    ''' </summary>
    Public Const pFD_TRG_UPIP As String = "TRG_UPIP"
    ''' <summary>
    ''' 更新OSユーザ 
    ''' </summary>
    Public Const pFD_TRG_UPOSUSER As String = "TRG_UPOSUSER"
    ''' <summary>
    ''' 更新ORACLEユーザ 
    ''' </summary>
    Public Const pFD_TRG_UPORAUSER As String = "TRG_UPORAUSER"
    ''' <summary>
    ''' 更新OS 
    ''' </summary>
    Public Const pFD_TRG_UPMODULE As String = "TRG_UPMODULE"

    ''' <summary>
    ''' 主キーログテーブルのヘッダー
    ''' </summary>
    Public Const pLOG_HEADER As String = "LOG_"

    ' トリガ数
    ' 多すぎるのは逆に注意が必要.
    Public Const pTRG_COUNT As Integer = 1

    ''' <summary>
    ''' pTRG_HISHEADER begins with pTRG_HEADER, so a prefix test for "TRG_" also matches names built
    ''' with the history prefix.
    ''' </summary>
    Public Const pTRG_HEADER As String = "TRG_"
    Public Const pTRG_UPDATE As String = "_UPD"
    Public Const pTRG_HISHEADER As String = "TRG_HIS_"
#End Region

End Module
