''' <summary>
''' Common definitions shared by every module and form: return codes, get/save modes and the
''' small conversion and string helpers.
''' </summary>
Public Module basComm

    ''' <summary>Result of the p-functions. ok must stay 0: an unset result reads as ok.</summary>
    Public Enum eRetCode
        ok = 0
        failed
        none
    End Enum

    ''' <summary>Whether a Get/Save routine reads (eGet) or writes (eSave) its settings.</summary>
    Public Enum eGetSave
        eGet = 0
        eSave
    End Enum

    ''' <summary>
    ''' Module-level, so one value is shared by every caller and keeps whatever was last stored
    ''' until something overwrites it.
    ''' </summary>
    Public pRetVal As eRetCode
    ''' <summary>
    ''' Holds the last MsgBox answer; pODPExecSql2DDL stores its TRUNCATE confirmation here, so
    ''' after that call a caller can still see whether the user chose No.
    ''' </summary>
    Public pRetMsgBox As MsgBoxResult

    ''' <summary>
    ''' Shows thousands separators and no decimals, so 1234567.8 is shown as 1,234,568 under a
    ''' culture that groups with commas.
    ''' </summary>
    Public Const pDATAGRIDVIEW_FORMAT_NUMBER As String = "#,##0"
    ''' <summary>
    ''' Year first, slashes between the date parts and a 24-hour clock (HH), so an afternoon hour
    ''' shows as 15 and not 03.
    ''' </summary>
    Public Const pDATAGRIDVIEW_DATE As String = "yyyy/MM/dd HH:mm:ss"

    '----------------------------------------------------------------------------
    '　機能：Nothing / DBNull (bolEmpty=True なら "" も) を判定する.
    '----------------------------------------------------------------------------
    Public Function IsNull(obj As Object, Optional bolEmpty As Boolean = True) As Boolean
        ' Nothing and DBNull.Value always count as null. The empty-string test runs only when
        ' bolEmpty is True, so IsNull("", False) is False while IsNull("") is True. Whitespace is
        ' not trimmed, so " " is never null.
        If obj Is Nothing OrElse Convert.IsDBNull(obj) Then Return True
        Return bolEmpty AndAlso Convert.ToString(obj).Length = 0
    End Function

    '----------------------------------------------------------------------------
    '　機能：値を文字列にする.
    '　引数：bolTrim - [in] 前後の空白を除く, strDefault - [in] Nothing/DBNull の時の値
    '　　　　bolEmptyDefault - [in] "" の時も strDefault を返す
    '----------------------------------------------------------------------------
    Public Function pIn2String(obj As Object, Optional bolTrim As Boolean = False, Optional strDefault As String = "",
                               Optional bolEmptyDefault As Boolean = False) As String
        ' bolEmpty is False here so that "" is kept and only the later bolEmptyDefault test
        ' decides it. For example, "  " with bolTrim and bolEmptyDefault both True becomes ""
        ' after Trim and returns strDefault.
        If IsNull(obj, False) Then Return strDefault
        Dim s As String = Convert.ToString(obj)
        If bolTrim Then s = s.Trim
        Return If(bolEmptyDefault AndAlso s.Length = 0, strDefault, s)
    End Function

    '----------------------------------------------------------------------------
    '　機能：値を数値にする("12,345" などの書式付きも可). 数値でなければ 0.
    '----------------------------------------------------------------------------
    Public Function pIn2Number(obj As Object) As Double
        Dim d As Double
        ' With the default bolEmpty, Nothing, DBNull and "" all give 0 before TryParse is reached.
        If IsNull(obj) Then Return 0
        ' NumberStyles.Any accepts group separators, a currency symbol, parentheses and exponents
        ' in the current culture (provider Nothing). So " 12,345 " gives 12345 where the comma is
        ' the group separator. Any text that TryParse rejects gives 0, which looks the same as a
        ' real zero.
        If Double.TryParse(Convert.ToString(obj).Trim, Globalization.NumberStyles.Any, Nothing, d) Then Return d
        Return 0
    End Function

    Public Function pIn2Numeric(obj As Object) As Double
        Return pIn2Number(obj)
    End Function

    Public Function pIsNumeric(str As String) As Boolean
        Dim d As Double
        Return Double.TryParse(str, Globalization.NumberStyles.Any, Nothing, d)
    End Function

    Public Function pRight(str As String, intLen As Integer) As String
        Return Strings.Right(str, intLen)
    End Function

    Public Function pReplaseCRLFtoSpace(str As String) As String
        ' pIn2String turns Nothing into "" first. CRLF is replaced before the lone CR and LF so
        ' that each line break becomes one space: "a" & vbCrLf & "b" gives "a b", not "a  b".
        Return pIn2String(str).Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    '----------------------------------------------------------------------------
    '　機能：文字列置換. intCount = -1 で全て, bolIgnoreCase = True で大文字小文字を区別しない.
    '----------------------------------------------------------------------------
    Public Function pStringReplace(str As String, strFind As String, strReplace As String, intCount As Integer,
                                   bolIgnoreCase As Boolean) As String
        ' An empty source or an empty search text returns str unchanged, without calling
        ' Strings.Replace.
        If String.IsNullOrEmpty(str) OrElse String.IsNullOrEmpty(strFind) Then Return str
        ' Start 1 keeps the whole string and intCount -1 replaces every match. CompareMethod.Text
        ' ignores case, so ("aAa", "a", "b", -1, True) gives "bbb".
        Return Strings.Replace(str, strFind, strReplace, 1, intCount,
                               If(bolIgnoreCase, CompareMethod.Text, CompareMethod.Binary))
    End Function

    Public Function pAddRightSpace(str As String, intLen As Integer) As String
        ' PadRight only lengthens: a string already longer than intLen is returned whole, and
        ' Nothing becomes intLen spaces.
        Return pIn2String(str).PadRight(intLen)
    End Function

    '----------------------------------------------------------------------------
    '　機能：配列に無い文字列を追加する(先頭要素が Nothing/"" ならそこへ入れる).
    '----------------------------------------------------------------------------
    Public Sub pAddArrange2Moji(str As String, ByRef rArr() As String)
        If rArr Is Nothing OrElse rArr.Length = 0 Then
            rArr = {str}
        ElseIf IsNull(rArr(0), True) Then
            rArr(0) = str
        ElseIf Array.IndexOf(rArr, str) = -1 Then
            ' Using the old Length as the new upper bound adds exactly one slot: length 2 becomes
            ' length 3 and str goes to index 2. A value already present leaves the array
            ' unchanged.
            ReDim Preserve rArr(rArr.Length)
            rArr(rArr.Length - 1) = str
        End If
    End Sub

    Public Function pobjStopWatchToTimeString(objSw As Stopwatch) As String
        Return objSw.Elapsed.ToString("hh\:mm\:ss\.fff")
    End Function

    '----------------------------------------------------------------------------
    '　機能：OS 起動からの経過時間を "n日 hh:mm:ss" で返す.
    '----------------------------------------------------------------------------
    Public Function pGetSyetemUpTime() As String
        ' GetTimestamp counts ticks of the Stopwatch clock. Dividing by Frequency gives seconds,
        ' which FromSeconds turns into a TimeSpan.
        Dim ts As TimeSpan = TimeSpan.FromSeconds(Stopwatch.GetTimestamp() / Stopwatch.Frequency)
        ' Days are printed separately because hh:mm:ss covers only the part below one day; 90000
        ' seconds gives "1日 01:00:00".
        Return ts.Days.ToString & "日 " & ts.ToString("hh\:mm\:ss")
    End Function

    '----------------------------------------------------------------------------
    '　機能：テキストファイルを関連付けで開く(無ければ空で作る).
    '----------------------------------------------------------------------------
    Public Sub pOpenTextFile(strFile As String)
        Try
            ' The empty file gives the open call a target. A failure to create it is swallowed,
            ' and the open is still attempted.
            If Not IO.File.Exists(strFile) Then IO.File.WriteAllText(strFile, "")
        Catch ex As Exception
        End Try
        basFile.pOpenExplorer(strFile)
    End Sub

    '----------------------------------------------------------------------------
    '　機能：文字列(strEncoding のバイト列)の Base64 変換.
    '----------------------------------------------------------------------------
    Public Function pBase64Encord(str As String, strEncoding As String) As String
        ' The text is encoded with the named code page first, so one string gives different Base64
        ' under different encodings. Decoding must use the same name.
        Return Convert.ToBase64String(Text.Encoding.GetEncoding(strEncoding).GetBytes(pIn2String(str)))
    End Function

    '　Base64 でない文字列は "" を返す.
    Public Function pBase64Decord(str As String, strEncoding As String) As String
        Try
            ' Only a FormatException from invalid Base64 becomes ""; an unknown encoding name
            ' still raises.
            Return Text.Encoding.GetEncoding(strEncoding).GetString(Convert.FromBase64String(pIn2String(str)))
        Catch ex As FormatException
            Return ""
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：アプリのバージョン. bolFull = True で 4桁(1.0.0.0), False で 2桁(1.0).
    '----------------------------------------------------------------------------
    Public Function pGetAppVersion(bolFull As Boolean) As String
        Return Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(If(bolFull, 4, 2))
    End Function

    '----------------------------------------------------------------------------
    '　機能：.NET の型名を 数値 / 文字 / 日付/時間 の表示名にする(その他は型名のまま).
    '----------------------------------------------------------------------------
    Public Function pgetTypeJPN(strType As String) As String
        ' Matching ignores case and drops "system.", so "System.Int32" and "int32" both give 数値.
        Select Case strType.ToLower.Replace("system.", "")
            Case "decimal", "double", "single", "int16", "int32", "int64", "byte"
                Return "数値"
            Case "string", "char"
                Return "文字"
            Case "datetime", "timespan"
                Return "日付/時間"
        End Select
        ' Names that do not match, such as "System.Boolean", come back unchanged in their original
        ' case.
        Return strType
    End Function

End Module
