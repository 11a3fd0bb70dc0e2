Option Strict Off
Option Explicit On
Imports Oracle.ManagedDataAccess.Client


Module basOracleTool

    ''' <summary>
    ''' Separator between key and value on every line of the settings files read and written here.
    ''' Lookup keys keep it, so the Select cases match "DataPutPath:" and not "DataPutPath".
    ''' </summary>
    Private Const mKEY_KUGI As String = ":" '設定ファイル用
    ''' <summary>
    ''' Name of the per-connection-and-user system settings file handled by pGetSaveSystemSetting,
    ''' kept in the folder from pGetPath2ConnectUser.
    ''' </summary>
    Private Const mFILE_INI As String = "veldeVex.ini" 'INIファイル名
    Private Const mFILE_DBSETTING_INI As String = "veldeVexDbSett"
    ''' <summary>
    ''' Reserved-word list file. pPutOracleReservedWordToFile creates it and
    ''' pSetPublic2OrcleReservedWord loads it into pstrReservedWord.
    ''' </summary>
    Private Const mFILE_RESERVEDWORD As String = "oraReservedWord.txt"
    Public Const pFILE_KANRI_TABLE As String = "kanri_table.txt"

    Public pLEFT_MARGIN As Integer = 15
    Public pfrmActiveSQLWindow As frmSQL = Nothing
    Public pStop As Boolean = False '割込み停止フラグ
    ' --- フィールドID関数利用
    Public pbolZZTableInfo As Boolean = False

    ''' <summary>
    ''' Markers that stand in for a tab and a line break so multi-line text can be kept on one line;
    ''' pReplaceCRLFtoMark and pReplacMarkToCRLF convert with the line-break marker.
    ''' </summary>
    Public Const pMSG_CONV_TAB_MARK As String = "<TAB>"
    Public Const pMSG_CONV_CRLF As String = "<CRLF>"

    '=================================================
    'Oracleアクセス
    Public pOraConn As OracleConnection
    ''' <summary>
    ''' Connect name and user of the current session. The bookmark, memo, export and title helpers
    ''' below build their folders and text from these two fields.
    ''' </summary>
    Public pinfConn As pinfConnectSetting

    ''' <summary>
    ''' Holds a connect name, user and password; pGetSaveConnectSetting fills and writes only User
    ''' and Password.
    ''' </summary>
    Public Structure pinfConnectSetting
        Public Connect As String
        Public User As String
        Public Password As String
    End Structure

    ' SQLWindowform Count
    Public pSqlWindowCount As Integer = 0

    Public pAppCloseing As Boolean = False
    Public pLogOut As Boolean = False
    Public pSqlWindowsCloseSaved As Boolean = False
    ''' <summary>
    ''' Evaluated once when the module is first used, so the version text stays fixed for the life
    ''' of the process.
    ''' </summary>
    Public pAppTitle As String = "veldeVex ver : " & pGetAppVersion(True)
    Public pFormObject As String = ""
    Public pFormOracleInfo As String = ""
    ''' <summary>
    ''' Filled by pSetPublic2OrcleReservedWord; after that call it holds at least one slot.
    ''' </summary>
    Public pstrReservedWord() As String = Nothing

    '-------------------
    '   MSG区分
    '-------------------
    Public pMSG_ALL As String = "<全て>"
    Public pMSG_TABLES As String = "TABLES"
    Public pMSG_INDEX As String = "INDEX"
    Public pMSG_PROCEDURE As String = "PROCEDURE"
    Public pMSG_FUNCTION As String = "FUNCTION"
    Public pMSG_PACKAGE As String = "PACKAGE"
    Public pMSG_TRIGGER As String = "TRIGGER"
    Public pMSG_SYNONYM As String = "SYNONYM"
    Public pMSG_SNAPSHOT As String = "SNAPSHOT"
    Public pMSG_DATABASELINK As String = "DATABASELINK"
    Public pMSG_ERRORS As String = "ERRORS"
    Public pMSG_LOCK As String = "LOCK"
    Public pMSG_SESSION As String = "SESSION"
    Public pMSG_GRANTS As String = "GRANTS"
    Public pMSG_USERS As String = "USERS"
    Public pMSG_EXECUTE_SQL As String = "EXECUTESQL"

    ''' <summary>
    ''' Starts as failed until it is set elsewhere.
    ''' </summary>
    Public pbolOraConn As eRetCode = eRetCode.failed

    Public pstrStringColors As New List(Of String)
    Public pFILE_STRING_COLOR As String = "textBoxColor.txt"

    ''' <summary>
    ''' Shared copy of the system settings; the export routines here read their own fresh copy from
    ''' the file instead of using this one.
    ''' </summary>
    Public pinfSys As pinfSetting

    ''' <summary>
    ''' Values for the keys of mFILE_INI; pGetSaveSystemSetting supplies defaults, overrides them
    ''' from the file and clamps the numeric ones.
    ''' </summary>
    Public Structure pinfSetting
        Public PathPut As String             'データ出力パス
        Public intRequestTimeOut As Integer  '要求応答時間
        Public intChkRecCount As Integer     'データチェック件数
        Public intSampleRecNum As Integer    'サンプリング件数
        Public chkExecuteDDL As Boolean         'ImportSQLの実行時DDL文は実行する
        Public bolPutExcelFile2Time As Boolean  'Excelファイル出力時に既存ファイルは削除してから出力する
        Public bolPutSQLTriggerField As Boolean
        Public bolDDLHistory2Save As Boolean           'DDL実行の場合、履歴テーブルを作成して保存する   
        Public bolUpDateData As Boolean                 'データ更新方法
        Public bolSaveHistoryDropSQL As Boolean         '履歴テーブルの削除SQL
    End Structure

    '-------------------------
    '   テーブル名から schema除去
    '-------------------------
    Public Function pGetTableName(ByVal strIn As String) As String

        ' Cuts the text at the first " @ " and trims, e.g. "EMP @ SCOTT": IndexOf gives 4,
        ' Mid(strIn, 1, 4) gives "EMP ", Trim gives "EMP". Text without the marker is only
        ' trimmed.
        If Not strIn.IndexOf(" @ ") = -1 Then
            strIn = Mid(strIn, 1, strIn.IndexOf(" @ "))
        End If

        pGetTableName = strIn.Trim

    End Function


    '-------------------------------------
    '   システム設定ファイルの読み込み/書き込み
    '   作成日　：2019/2/26
    '
    '   Connect名とユーザー単位
    '-------------------------------------
    Public Sub pGetSaveSystemSetting(ByVal strConn As String, ByVal strUser As String, _
                                     ByVal bolGet As eGetSave, ByRef rInf As pinfSetting)

        ' Reads (eGet) or rewrites the per-connection-and-user settings file as "Key:Value" lines
        ' in Shift-JIS; both paths end in one shared error box shown when wstrMsg is set.
        Const FUNCTION_NAME As String = "basOracleTool.pGetSaveSystemSetting"
        Dim wstrMsg As String = ""
        Dim wstrLine As String = ""
        Dim wall As Integer = 0
        Dim wnum As Double = 0
        Dim wbol As Boolean = False
        Dim wstrPath As String = ""
        Dim wKey As String = ""
        Dim wVal As String = ""
        Dim w_File As String = ""

        '------------------------
        '   BIN Path2Setting
        '------------------------
        wstrPath = pGetPath2ConnectUser(strConn, strUser)
        ' An empty connect name yields an empty path, so the routine returns before touching rInf;
        ' on eGet the caller's values stay as they were, without defaults or range checks.
        If wstrPath.Length = 0 Then
            Exit Sub
        End If
        pCreatePath(wstrPath)
        w_File = wstrPath & "\" & mFILE_INI

        If bolGet = eGetSave.eGet Then

            ' Defaults are set first so a missing file, or keys missing from it, still leave every
            ' field with a usable value.
            rInf.PathPut = ""
            rInf.intRequestTimeOut = 100
            rInf.intChkRecCount = 1000
            rInf.intSampleRecNum = 100
            rInf.chkExecuteDDL = False
            rInf.bolPutExcelFile2Time = True
            rInf.bolPutSQLTriggerField = True
            rInf.bolDDLHistory2Save = True
            rInf.bolUpDateData = False
            rInf.bolSaveHistoryDropSQL = False

            ' With no file only the defaults and the range checks below apply.
            If Not System.IO.File.Exists(w_File) Then
                ' 保存ファイル存在確認
            Else

                Try
                    Dim wFs As New System.IO.StreamReader _
                        (w_File, System.Text.Encoding.GetEncoding("Shift-JIS"))

                    Do
                        wstrLine = wFs.ReadLine()
                        If wstrLine = "" Then
                            ' --- blank Skip
                        Else
                            ' InStr is 1-based and finds the first colon, so for
                            ' "DataPutPath:C:\out" wall is 12, the key is "DataPutPath:" and the
                            ' value "C:\out" keeps its own colons. Lines without a colon are
                            ' ignored.
                            wall = InStr(wstrLine, mKEY_KUGI)
                            If wall > 0 Then
                                wKey = Mid(wstrLine, 1, wall)
                                wVal = Mid(wstrLine, wall + 1)
                                ' Number and Boolean forms are worked out for every line, whatever
                                ' its key; only "TRUE" in any letter case becomes True, which
                                ' matches the "True"/"False" that Boolean.ToString writes on save.
                                wnum = pIn2Numeric(wVal)
                                If UCase(wVal) = "TRUE" Then
                                    wbol = True
                                Else
                                    wbol = False
                                End If
                                ' Unknown keys fall through silently. A number out of Integer
                                ' range makes CInt throw, which ends reading at that line, leaves
                                ' later keys at their defaults and shows the error box.
                                Select Case wKey
                                    Case "DataPutPath" & mKEY_KUGI
                                        rInf.PathPut = wVal
                                    Case "RequestTimeOut" & mKEY_KUGI
                                        rInf.intRequestTimeOut = CInt(wnum)
                                    Case "PutRecordChkCount" & mKEY_KUGI
                                        rInf.intChkRecCount = CInt(wnum)
                                    Case "PutSampleRecordCount" & mKEY_KUGI
                                        rInf.intSampleRecNum = CInt(wnum)
                                    Case "ChkExecuteDDL" & mKEY_KUGI
                                        rInf.chkExecuteDDL = wbol
                                    Case "ChkSqlWindowExcelFime2Time" & mKEY_KUGI
                                        rInf.bolPutExcelFile2Time = wbol
                                    Case "PutSQLWindowTrigger" & mKEY_KUGI
                                        rInf.bolPutSQLTriggerField = wbol
                                    Case "ChkDDLHistory2Save" & mKEY_KUGI
                                        rInf.bolDDLHistory2Save = wbol
                                    Case "ChkUpdateData" & mKEY_KUGI
                                        rInf.bolUpDateData = wbol
                                    Case "ChkSaveDropSQL" & mKEY_KUGI
                                        rInf.bolSaveHistoryDropSQL = wbol
                                End Select

                            End If
                        End If
                    Loop Until wstrLine Is Nothing
                    wFs.Close()

                Catch ex As Exception
                    ' The exception text is dropped here; fields read before the failure keep
                    ' their values and the range checks below still run.
                    wstrMsg = "ファイルからのデータ取得エラー"
                End Try

            End If

            '------------------
            '   異常チェック
            '------------------
            '要求応答時間
            If rInf.intRequestTimeOut < 0 Then
                ' The timeout is clamped to 0..120 by these two checks, so 300 becomes 120 and -5
                ' becomes 0.
                rInf.intRequestTimeOut = 0
            End If
            If rInf.intRequestTimeOut > 120 Then
                rInf.intRequestTimeOut = 120
            End If
            'データチェック件数
            If rInf.intChkRecCount <= 0 Then
                ' A record-check count of zero or less becomes 10000, not the 1000 default set
                ' above.
                rInf.intChkRecCount = 10000
            End If

            'サンプリング件数
            If rInf.intSampleRecNum <= 0 Then
                rInf.intSampleRecNum = 100
            End If

        Else

            '----------------
            '   保存処理
            '----------------
            If System.IO.File.Exists(w_File) Then
                ' The old file is deleted first; if it still exists afterwards the save is
                ' abandoned with no message.
                System.IO.File.Delete(w_File)
                If System.IO.File.Exists(w_File) Then
                    Exit Sub
                End If
            End If

            ' スプレッドデータ書込み
            Dim wFs As New System.IO.StreamWriter(w_File, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            '------------------
            '   保存データ
            '------------------
            Try

                ' All ten keys are written with the spelling the reader's Select expects, so a key
                ' renamed here must be renamed there too. PathPut must not be Nothing, or ToString
                ' throws on the first line and the error box is shown.
                wFs.WriteLine("DataPutPath" & mKEY_KUGI & rInf.PathPut.ToString)
                wFs.WriteLine("RequestTimeOut" & mKEY_KUGI & rInf.intRequestTimeOut.ToString)
                wFs.WriteLine("PutRecordChkCount" & mKEY_KUGI & rInf.intChkRecCount.ToString)
                wFs.WriteLine("PutSampleRecordCount" & mKEY_KUGI & rInf.intSampleRecNum.ToString)
                wFs.WriteLine("ChkExecuteDDL" & mKEY_KUGI & rInf.chkExecuteDDL.ToString)
                wFs.WriteLine("ChkSqlWindowExcelFime2Time" & mKEY_KUGI & rInf.bolPutExcelFile2Time.ToString)
                wFs.WriteLine("PutSQLWindowTrigger" & mKEY_KUGI & rInf.bolPutSQLTriggerField.ToString)
                wFs.WriteLine("ChkDDLHistory2Save" & mKEY_KUGI & rInf.bolDDLHistory2Save.ToString)
                wFs.WriteLine("ChkUpdateData" & mKEY_KUGI & rInf.bolUpDateData.ToString)
                wFs.WriteLine("ChkSaveDropSQL" & mKEY_KUGI & rInf.bolSaveHistoryDropSQL.ToString)
                wFs.Close()


            Catch ex As System.MissingMethodException
                wstrMsg = ex.Message
            Catch ex As Exception
                wstrMsg = ex.Message
            End Try

        End If

        ' Shared by load and save: a recorded message gets a generic failure prefix and is shown
        ' once as a critical box.
        If Not wstrMsg = "" Then
            wstrMsg = "システム設定情報、読込み/保存に失敗しました." & vbCrLf & wstrMsg
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
        End If

    End Sub

    '--------------------------------
    '   ApplicationDataFolder Use
    '   設定情報保存パス設定
    '--------------------------------
    Public Function pGetPath2Setting() As String

        ' The settings root is a "Setting" subfolder of the folder from
        ' pGetPath2AppDataRoamingNasubyAppExeRoute; this function itself creates nothing.
        pGetPath2Setting = pGetPath2AppDataRoamingNasubyAppExeRoute()
        pGetPath2Setting = pAdd_PathFileNet(pGetPath2Setting, "Setting")

    End Function
    '--------------------------------------------------------------------------
    ' ApplicationDataFolder Use
    ' 接続先とユーザー単位の保存パス
    '--------------------------------------------------------------------------
    Public Function pGetPath2ConnectUser(ByVal strConn As String, ByVal strUser As String) As String

        ' Builds Setting\<connect>_<user> after pReplaceNGAscii, e.g. connect "ORCL" and user
        ' "SCOTT" start as "ORCL_SCOTT", and creates that folder. A Nothing or empty connect, or
        ' any exception, returns "", which pGetSaveSystemSetting treats as no folder.
        Dim w_Path As String = pGetPath2Setting()
        pGetPath2ConnectUser = w_Path

        Try
            If strConn Is Nothing Then
                pGetPath2ConnectUser = ""
            ElseIf strConn.Length = 0 Then
                pGetPath2ConnectUser = ""
            Else
                pGetPath2ConnectUser = pReplaceNGAscii(strConn & "_" & strUser, False, ".")
                pGetPath2ConnectUser = pAdd_PathFileNet(w_Path, pGetPath2ConnectUser)

                pCreatePath(pGetPath2ConnectUser)
            End If
        Catch ex As Exception
            pGetPath2ConnectUser = ""
        End Try

    End Function
    ' --- 2020/1/13
    Public Function pGetPath2Connect(ByVal strConn As String) As String

        ' Same as pGetPath2ConnectUser but keyed by connect name alone, so data kept here, such as
        ' username.lst, is shared by all users of that connection. A Nothing strConn throws on
        ' Length inside the Try and also returns "".
        Dim w_Path As String = pGetPath2Setting()

        pGetPath2Connect = w_Path
        Try

            If strConn.Length = 0 Then
                pGetPath2Connect = ""
            Else
                pGetPath2Connect = pReplaceNGAscii(strConn, False, ".")
                pGetPath2Connect = pAdd_PathFileNet(w_Path, pGetPath2Connect)

                pCreatePath(pGetPath2Connect)

            End If
        Catch ex As Exception
            pGetPath2Connect = ""
        End Try

    End Function

    '---------------------
    ' SQLWindowの設定色
    ' の保存場所
    '---------------------
    Public Function pGetFileStringColor() As String

        ' Unlike the other settings, the colour file lives under pAppPath() rather than the
        ' roaming folder; the folder is created on every call before the file path is returned.
        Dim wstrPath As String = pAdd_PathFileNet(pAppPath(), "Setting")
        pCreateFolder(wstrPath)
        pGetFileStringColor = pAdd_PathFileNet(wstrPath, pFILE_STRING_COLOR)

    End Function


    ''' <summary>
    ''' File name shared by pChkKeyBmp, which writes it, and pGetIConFile, which returns its path.
    ''' </summary>
    Private Const mFILE_KEY_BMP As String = "key.bmp"

    '--------------------------------
    '   PictureBoxのイメージを
    '   ApplicationData
    '   /nasuby/AppEXEファイル裏
    '   にkey.bmpとして保存
    '   Formのアイコンに利用するため
    '--------------------------------
    Public Sub pChkKeyBmp(ByVal objPic As System.Windows.Forms.PictureBox)

        ' The picture's image is written only when pChk_File reports failed for the target, so an
        ' existing key.bmp is not overwritten here; save errors are ignored.
        Dim w_Path As String = pGetPath2AppDataRoamingNasubyAppExeRoute()
        Dim wFile As String = mFILE_KEY_BMP
        Dim w_Bmp As Bitmap = objPic.Image

        wFile = pAdd_PathFileNet(w_Path, wFile)

        If pChk_File(wFile) = eRetCode.failed Then

            Try
                w_Bmp.Save(wFile)

            Catch ex As Exception

            End Try


        Else

        End If

    End Sub

    '---------------------
    '   ApplicatonDataFolder
    '   の保存Path返し
    '---------------------
    Public Function pGetIConFile() As String

        ' Returns the same path pChkKeyBmp writes to, whether or not the file exists yet.
        Dim w_Path As String = pGetPath2AppDataRoamingNasubyAppExeRoute()
        Dim wFile As String = mFILE_KEY_BMP

        pGetIConFile = pAdd_PathFileNet(w_Path, wFile)

    End Function

    '-----------------------------------
    '   アプリケーションタイトル情報出力
    '-----------------------------------
    Public Function pGetAppTitleConnUser() As String

        ' E.g. Connect "ORCL" and User "SCOTT" give "ORCL:SCOTT".
        pGetAppTitleConnUser = pinfConn.Connect & ":" & pinfConn.User

    End Function


    '--------------------------------------
    ' 確認ユーザーリストを
    ' username.lstに 保存読み込み
    '--------------------------------------
    Public Sub pGetSaveOraUserList(ByVal bolGet As eGetSave, ByVal strConnect As String, _
                                   ByRef strInOut() As String)

        ' The list lives in the per-connection folder, so every user of that connect name shares
        ' it.
        Dim w_Path As String = pGetPath2Connect(strConnect)
        Dim w_File As String = "username.lst"
        Dim wstrLine As String = ""
        Dim wintCnt As Integer = -1
        Dim wstrMsg As String = ""
        Dim w_ii As Integer = 0

        w_File = pAdd_PathFileNet(w_Path, w_File)

        If bolGet = eGetSave.eGet Then
            ' A missing file returns Nothing, so callers must handle Nothing as well as an array.
            If Not System.IO.File.Exists(w_File) Then
                ' 名称取得できない場合
                strInOut = Nothing
            Else
                ' The array starts with one slot and wintCnt at -1, so the first non-blank line
                ' lands at index 0 and every non-blank line, including the "#" line written on
                ' save, is kept in file order. An empty file leaves a single Nothing slot.
                ReDim strInOut(0)
                Try
                    Dim objFs As New System.IO.StreamReader _
                        (w_File, System.Text.Encoding.GetEncoding("Shift-JIS"))

                    Do
                        wstrLine = objFs.ReadLine()
                        If wstrLine = "" Then
                            ' --- blank Skip
                        Else
                            wintCnt += 1
                            ReDim Preserve strInOut(wintCnt)
                            strInOut(wintCnt) = wstrLine
                        End If
                    Loop Until wstrLine Is Nothing
                    objFs.Close()

                Catch ex As Exception
                    wstrMsg = "pGetSaveUserList.の読み込みでエラーがありました."
                    wstrMsg = wstrMsg & vbCrLf & " " & ex.Message
                    wstrMsg &= vbCrLf & "のエラーがありました."
                    MessageBox.Show(wstrMsg, "確認", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End Try
            End If
        Else
            '------------------
            '   保存処理
            '------------------
            If System.IO.File.Exists(w_File) Then
                System.IO.File.Delete(w_File)
                If System.IO.File.Exists(w_File) Then
                    Exit Sub
                End If
            End If
            ' スプレッドデータ書込み
            Dim objFs As New System.IO.StreamWriter _
                    (w_File, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Try
                ' Save writes a "#" timestamp line first, then each array entry on its own line;
                ' strInOut must not be Nothing, or the Length access throws and the error box is
                ' shown.
                objFs.WriteLine("#" & Format(Now, "yyyy/MM/dd HH:mm:ss"))

                For w_ii = 0 To strInOut.Length - 1
                    objFs.WriteLine(strInOut(w_ii))
                Next


                objFs.Close()

            Catch ex As Exception
                wstrMsg = "pGetSaveUserList.の保存でエラーがありました."
                wstrMsg = wstrMsg & vbCrLf & " " & ex.Message
                wstrMsg &= vbCrLf & "のエラーがありました."
                MessageBox.Show(wstrMsg, "確認", MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End Try
        End If

    End Sub
    '-----------------------------------
    '   読み込み/書き込み
    '   確認ログイン時の接続先情報
    '   UserID  Password
    ' --- 2020/1/13 に変更
    '   保存場所
    '-----------------------------------
    Public Sub pGetSaveConnectSetting(ByVal bolGet As eGetSave, ByVal strConn As String, ByVal strUser As String, _
                                   ByRef rInf As pinfConnectSetting)

        ' Loads or saves the owner user and password for the given connect and user in
        ' veldeVexDbSett.ini, with the same "Key:Value" layout, Shift-JIS encoding and shared
        ' error box as pGetSaveSystemSetting.
        Const FUNCTION_NAME As String = "basOraletool.pGetSaveConnectSetting"
        Dim wstrLine As String = ""
        Dim wstrMsg As String = ""
        Dim wall As Integer = 0
        Dim wnum As Double = 0
        Dim wbol As Boolean = False
        Dim wstrPath As String = pGetPath2ConnectUser(strConn, strUser)
        Dim wKey As String = ""
        Dim wVal As String = ""
        Dim w_File As String = ""

        pCreatePath(wstrPath)
        w_File = pAdd_PathFileNet(wstrPath, "veldeVexDbSett.ini")


        If bolGet = eGetSave.eGet Then

            ' Only User and Password are cleared and filled; Connect in rInf is left untouched.
            ' With no file the routine returns with both empty.
            rInf.User = ""
            rInf.Password = ""

            If Not System.IO.File.Exists(w_File) Then
                ' 保存ファイル存在確認
                Exit Sub

            End If

            Try
                Dim wFs As New System.IO.StreamReader _
                    (w_File, System.Text.Encoding.GetEncoding("Shift-JIS"))

                Do
                    wstrLine = wFs.ReadLine()
                    If wstrLine = "" Then
                        ' --- blank Skip
                    Else
                        wall = InStr(wstrLine, mKEY_KUGI)
                        If wall > 0 Then
                            wKey = Mid(wstrLine, 1, wall)
                            wVal = Mid(wstrLine, wall + 1)
                            wnum = pIn2Numeric(wVal)
                            If UCase(wVal) = "TRUE" Then
                                wbol = True
                            Else
                                wbol = False
                            End If
                            ' Because the key keeps its colon, "LogTableOwner:" and
                            ' "LogTableOwnerPassWord:" cannot match each other even though one
                            ' name begins with the other.
                            Select Case wKey
                                Case "LogTableOwner" & mKEY_KUGI
                                    rInf.User = wVal
                                Case "LogTableOwnerPassWord" & mKEY_KUGI
                                    ' The stored value goes through pBase64Decord with UTF-8,
                                    ' mirroring pBase64Encord on save, while the file itself stays
                                    ' Shift-JIS.
                                    rInf.Password = pBase64Decord(wVal, "UTF-8")
                            End Select

                        End If
                    End If
                Loop Until wstrLine Is Nothing
                wFs.Close()

            Catch ex As Exception
                wstrMsg = "ファイルからのデータ取得エラー"
            End Try


        Else
            '------------------
            '   保存処理
            '------------------
            If System.IO.File.Exists(w_File) Then
                System.IO.File.Delete(w_File)
                If System.IO.File.Exists(w_File) Then
                    Exit Sub
                End If
            End If

            'スプレッドデータ書込み
            Dim objFs As New System.IO.StreamWriter(w_File, _
                     False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            Try

                ' Write with an explicit vbCrLf gives the same line layout ReadLine splits on;
                ' User and Password must not be Nothing for ToString.
                objFs.Write("LogTableOwner" & mKEY_KUGI & rInf.User.ToString & vbCrLf)
                objFs.Write("LogTableOwnerPassWord" & mKEY_KUGI & _
                            pBase64Encord(rInf.Password.ToString, "UTF-8") & vbCrLf)
                objFs.Close()


            Catch ex As MissingMethodException
                wstrMsg = ex.Message
            Catch ex As Exception
                wstrMsg = ex.Message
            End Try


        End If

        If Not wstrMsg = "" Then
            wstrMsg = "システム設定情報、読込み/保存に失敗しました." & vbCrLf & wstrMsg
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
        End If

    End Sub

    '------------------------------------
    '   Bookmarkへのデータ保存読込
    '       参照もOK
    '------------------------------------
    Public Sub pGetSaveBookMark(ByVal bolGet As eGetSave, ByRef objLst As ListBox)

        Dim w_File As String = ""
        ' Bookmarks are kept per connect and user of the current session in pinfConn, so a
        ' different connection shows a different list.
        Dim w_Path As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        Dim wstrLine As String = ""
        Dim wstrMsg As String = ""
        Dim wall As Integer = 0
        Dim wstrConn As String = ""
        Dim wnum As Double = 0
        Dim wbol As Boolean = False
        Dim wintCnt As Integer = 0

        ' Load/Save の出力先ファイル
        w_File = pAdd_PathFileNet(w_Path, "veldeVexBookMark.lst")

        If bolGet = eGetSave.eGet Then

            If System.IO.File.Exists(w_File) Then
                ' Sorting is switched off while loading so items go in in file order, then
                ' switched back on, which sorts the whole list once.
                objLst.Sorted = False
                ' 保存ファイル存在確認
                Dim w_Fs As New System.IO.StreamReader _
                    (w_File, System.Text.Encoding.GetEncoding("Shift-JIS"))

                Try
                    Do
                        ' Each line read is handed to pAddListBoxItem; read errors are swallowed
                        ' and the reader is closed in Finally.
                        wstrLine = w_Fs.ReadLine()
                        ' --- データのセット
                        pAddListBoxItem(wstrLine, objLst, True, False, True, False, False, False, True)

                    Loop Until wstrLine Is Nothing
                Catch ex As Exception

                Finally
                    w_Fs.Close()
                End Try

                objLst.Sorted = True
            End If

        Else
            '------------------------
            '   保存場所設定情報
            '------------------------
            If System.IO.File.Exists(w_File) Then
                ' Save rewrites the file from scratch with one line per list item's ToString, in
                ' the list's current order; write errors are swallowed.
                System.IO.File.Delete(w_File)

            End If

            'スプレッドデータ書込み
            Dim w_Fs As New System.IO.StreamWriter(w_File, False, _
                        System.Text.Encoding.GetEncoding("Shift-JIS"))

            Try
                Dim w_strAll() As String
                For wintCnt = 0 To objLst.Items.Count - 1
                    w_strAll = Split(objLst.Items(wintCnt).ToString, vbTab)
                    w_Fs.WriteLine(objLst.Items(wintCnt).ToString)
                Next
            Catch ex As Exception

            Finally
                w_Fs.Close()
            End Try
        End If

    End Sub

    '--------------------------------
    '   データグリッドビューの内容
    '   Excelファイルへの出力
    '   bolPutExcel作成後にExcelを起動するか？
    '--------------------------------
    Public Function pPutDataGrid2Excel(ByRef strFile As String, objSpread As System.Windows.Forms.DataGridView, _
                                       Optional bolPutExcel As Boolean = True, _
                                       Optional bolPutDataFolder As Boolean = False) As eRetCode
        '  出力先フォルダ、ファイル名をstrFileで渡す
        pPutDataGrid2Excel = eRetCode.failed

        ' The settings file is read afresh for the current connect and user, so the most recently
        ' saved output folder is used; pIn2String turns both values into strings first.
        Dim w_objInf As New pinfSetting
        Dim wstrMsg As String = ""
        Dim wstrPath As String = ""
        Dim wlngCnt As Integer = 0
        Dim wbolError As Boolean = False
        Dim wstrFieldType As String = ""

        pGetSaveSystemSetting(pIn2String(pinfConn.Connect, False, "", False), pIn2String(pinfConn.User, False, "", False), eGetSave.eGet, w_objInf)

        ' Stops with a message when no output folder is set or it does not exist; the result stays
        ' failed.
        If IsNull(w_objInf.PathPut, True) Then
            wstrMsg = "データ出力フォルダが未設定です."
            wstrMsg &= vbCrLf & "[オプション]⇒[設定]でデータ出力フォルダを設定して下さい."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Function
        End If

        If System.IO.Directory.Exists(w_objInf.PathPut) = False Then
            wstrMsg = "データ出力フォルダが存在しません."
            wstrMsg = wstrMsg & vbCrLf & w_objInf.PathPut
            wstrMsg &= vbCrLf & "[オプション]⇒[設定]でデータ出力フォルダを確認して下さい."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Function
        End If

        ' With bolPutDataFolder the file goes to a "Data" subfolder, created if needed. strFile is
        ' ByRef and comes back as the full path after pReplaceInvalidCharA treats the name.
        If bolPutDataFolder Then
            ' --- サブフォルダ Data
            wstrPath = pAdd_PathFile(w_objInf.PathPut, "Data")
            pCreateFolder(wstrPath)
        Else
            wstrPath = w_objInf.PathPut
        End If

        strFile = pAdd_PathFile(wstrPath, pReplaceInvalidCharA(strFile))

        ' An existing file is deleted; if it is still there afterwards it is taken to be open
        ' elsewhere and the export stops.
        If System.IO.File.Exists(strFile) Then
            pFileDelete(strFile, "")
        End If

        If System.IO.File.Exists(strFile) Then
            wstrMsg = "出力先ファイルが使用されているようです."
            wstrMsg = wstrMsg & vbCrLf & strFile
            wstrMsg &= vbCrLf & "ファイルを閉じてください."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Function
        End If

        Dim wColumn As Integer = 0
        Dim wRow As Integer = 0
        Dim wValue As String = ""
        Dim w_csv As String = ""

        ' スプレッドデータ書込み
        Dim w_Fs As New System.IO.StreamWriter _
            (strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
        Try

            '-------------------------------
            '   カラム設定
            '
            '-------------------------------
            Cursor.Current = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the long loops start.
            Application.DoEvents()
            w_csv = ""
            ' Header line: each caption has commas turned into dots and is wrapped in double
            ' quotes, so a caption A,B is written as A.B inside quotes.
            For wColumn = 0 To objSpread.ColumnCount - 1
                wValue = objSpread.Columns(wColumn).HeaderText.ToString

                If InStr(wValue, ",") > 0 Then
                    wValue = Replace(wValue, ",", ".")
                End If

                If wColumn = 0 Then
                    w_csv = Chr(34) & wValue & Chr(34)
                Else
                    w_csv = w_csv & "," & Chr(34) & wValue & Chr(34)
                End If

            Next
            w_Fs.WriteLine(w_csv)

            '-------------------------------
            '   レコード設定
            '
            '-------------------------------
            For wRow = 0 To objSpread.RowCount - 1
                w_csv = ""
                For wColumn = 0 To objSpread.ColumnCount - 1

                    ' Cell text: values IsNull reports become "(null)", arrays such as byte data
                    ' become "(Byte())", and anything else is taken as its value.
                    If IsNull(objSpread.Item(wColumn, wRow).Value, True) Then
                        wValue = "(null)"
                    Else
                        If IsArray(objSpread.Item(wColumn, wRow).Value) Then
                            wValue = "(Byte())"
                        Else

                            wstrFieldType = objSpread.Item(wColumn, wRow).ValueType.ToString.ToLower
                            If wstrFieldType.IndexOf("string") > -1 Then
                                ' " で囲うと"　で囲われていたら問題になるので止める
                                wValue = objSpread.Item(wColumn, wRow).Value
                            Else
                                wValue = objSpread.Item(wColumn, wRow).Value
                            End If

                        End If
                    End If

                    If InStr(wValue, ",") > 0 Then
                        wValue = Replace(wValue, ",", ".")
                    End If

                    If wColumn = 0 Then
                        w_csv = wValue
                    Else
                        w_csv = w_csv & "," & wValue
                    End If

                Next

                w_Fs.WriteLine(w_csv)

            Next

            ' The result is ok only when every line was written; the message and the Excel launch
            ' happen only with bolPutExcel.
            If bolPutExcel Then
                wstrMsg = "出力しました." & vbCrLf & "Excelを起動します."
                MsgBox(wstrMsg, MsgBoxStyle.Information, "確認")
            End If
            wbolError = False
            pPutDataGrid2Excel = eRetCode.ok

        Catch ex As Exception
            wbolError = True
            wstrMsg = "ファイル出力エラーがありました."
            wstrMsg = wstrMsg & vbCrLf & " " & ex.Message
            wstrMsg &= vbCrLf & "のエラーがありました."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")

        Finally
            w_Fs.Close()
        End Try

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        '----------------------
        '   Excel起動
        '----------------------
        If bolPutExcel Then
            ' pOpenExplorer gets the file after the writer is closed in Finally, and only when no
            ' exception was caught.
            If wbolError = False Then
                ' --- Excel 起動 
                pOpenExplorer(strFile)
            End If
        End If

    End Function
    '100件までに制限
    Public Sub pPutDataGrid2ExcelTate(ByVal strFile As String, objSpread As System.Windows.Forms.DataGridView)

        ' Transposed export: one output line per grid column, holding its header and then up to
        ' 100 row values.
        Dim w_objInf As New pinfSetting
        Dim wstrMsg As String = ""
        Dim wstrPath As String = ""
        Dim wlngCnt As Integer = 0
        Dim wstrFieldType As String = ""
        Dim wbolLimit As Boolean = False
        Dim wbolError As Boolean = False

        pGetSaveSystemSetting(pIn2String(pinfConn.Connect, False, "", False), pIn2String(pinfConn.User, False, "", False), eGetSave.eGet, w_objInf)

        If IsNull(w_objInf.PathPut, True) Then
            wstrMsg = "データ出力フォルダが未設定です."
            wstrMsg &= vbCrLf & "[オプション]⇒[設定]でデータ出力フォルダを設定して下さい."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        If System.IO.Directory.Exists(w_objInf.PathPut) = False Then
            wstrMsg = "データ出力フォルダが存在しません."
            wstrMsg = wstrMsg & vbCrLf & w_objInf.PathPut
            wstrMsg &= vbCrLf & "[オプション]⇒[設定]でデータ出力フォルダを確認して下さい."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        ' strFile is checked as given, then again after joining the output folder; either existing
        ' file stops the export with a message, so nothing is overwritten. Unlike
        ' pPutDataGrid2Excel, the name is not passed through pReplaceInvalidCharA.
        If System.IO.File.Exists(strFile) Then
            wstrMsg = "出力先ファイルが存在します."
            wstrMsg = wstrMsg & vbCrLf & strFile
            wstrMsg &= vbCrLf & "ファイル名を変更して下さい."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        strFile = pAdd_PathFile(w_objInf.PathPut, strFile)

        If System.IO.File.Exists(strFile) Then
            wstrMsg = "出力先のファイルが存在します."
            wstrMsg = wstrMsg & vbCrLf & " " & strFile
            wstrMsg &= vbCrLf & "のファイル名を変更して下さい."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        Dim wColumn As Integer = 0
        Dim wRow As Integer = 0
        Dim wValue As String = ""
        Dim w_csv As String = ""

        ' スプレッドデータ書込み
        Dim w_Fs As New System.IO.StreamWriter(strFile, False, _
                        System.Text.Encoding.GetEncoding("Shift-JIS"))
        Try

            '-------------------------------
            '   カラム設定
            '   100件制限
            '-------------------------------
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            w_csv = ""
            For wColumn = 0 To objSpread.ColumnCount - 1
                ' Each column starts its own line with its caption, commas turned into dots and
                ' without quotes.
                w_csv = objSpread.Columns(wColumn).HeaderText.ToString

                If InStr(w_csv, ",") > 0 Then
                    w_csv = Replace(w_csv, ",", ".")
                End If

                For wRow = 0 To objSpread.RowCount - 1

                    ' Row indexes 0..99 are written, so 100 values per line; from index 100 the
                    ' column stops and wbolLimit stays True for the closing message.
                    If wRow > 99 Then
                        wbolLimit = True
                        Exit For
                    End If

                    If IsNull(objSpread.Item(wColumn, wRow).Value, True) Then
                        wValue = "(null)"
                    Else
                        If IsArray(objSpread.Item(wColumn, wRow).Value) Then
                            wValue = "(Byte())"

                        Else

                            wstrFieldType = objSpread.Item(wColumn, wRow).ValueType.ToString.ToLower
                            ' Here string-typed cells are wrapped in double quotes before the
                            ' comma replacement, so a,b becomes a.b in quotes. Example: columns ID
                            ' and NAME over two rows give lines ID,1,2 and NAME,"a","b".
                            If wstrFieldType.IndexOf("string") > -1 Then
                                wValue = Chr(34) & objSpread.Item(wColumn, wRow).Value & Chr(34)

                            Else
                                wValue = objSpread.Item(wColumn, wRow).Value
                            End If

                        End If
                    End If

                    If InStr(wValue, ",") > 0 Then
                        wValue = Replace(wValue, ",", ".")
                    End If

                    w_csv = w_csv & "," & wValue

                Next

                w_Fs.WriteLine(w_csv)

            Next

            If wbolLimit Then
                wstrMsg = "100件の出力制限しました." & vbCrLf & "Excelを起動します."
            Else
                wstrMsg = "出力しました." & vbCrLf & "Excelを起動します."
            End If
            ' On success the message is shown and the file is opened afterwards, with no option to
            ' skip either.
            MsgBox(wstrMsg, MsgBoxStyle.Information, "確認")
            wbolError = False

        Catch ex As Exception
            wbolError = True
            wstrMsg = "ファイル出力エラーがありました."
            wstrMsg = wstrMsg & vbCrLf & " " & ex.Message
            wstrMsg &= vbCrLf & "のエラーがありました."
            MsgBox(wstrMsg, MsgBoxStyle.Critical, "確認")

        Finally
            w_Fs.Close()
        End Try

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        '----------------------
        '   Excel起動
        '----------------------
        If wbolError = False Then
            ' --- Excel 起動 
            pOpenExplorer(strFile)
        End If

    End Sub

    '------------------------------------------------------
    ' ログインしてoraConnへ 確保
    '------------------------------------------------------
    Public Function pOracleConnect(ByRef rMsg As String) As eRetCode

        ' Opens a new connection only when none is held; an existing connection whose
        ' ConnectionString is empty, or throws when read, is treated as not logged in.
        Const FUNCTION_NAME As String = "basOracleTool.pOracleConnect"
        Dim bolLogin As Boolean = False
        Dim wstrMessage As String = ""

        If IsNothing(pOraConn) Then
            '-----------------
            '   初期ログイン
            '-----------------
            bolLogin = True

        Else
            '----------------------------------
            '   ログイン後
            '   OraConnection確保後でも
            '   IsNothing 判定はNot Nothingとなる場合があるため
            '   接続文字列の空判定を追加
            '----------------------------------
            Try

                wstrMessage = pOraConn.ConnectionString

                If wstrMessage = "" Then
                    bolLogin = True
                End If

            Catch ex As Exception
                bolLogin = True
            End Try

        End If


        If bolLogin Then
            '--------------
            '   未ログイン
            '--------------
            pOraConn = New OracleConnection
            ' pODPOraConnect receives the stored pUser, pPass, pDataSource and pSysDba with the
            ' new connection. On failure all of these are cleared and pOraConn set to Nothing, so
            ' the next call starts a fresh login.
            pRetVal = pODPOraConnect(pUser, pPass, pDataSource, pSysDba, pOraConn, rMsg)

            If pRetVal = eRetCode.failed Then
                pOraConn = Nothing
                pUser = ""
                pPass = ""
                pDataSource = ""
                pSysDba = False
                pOracleConnect = eRetCode.failed
            Else
                pOracleConnect = eRetCode.ok
            End If
        Else
            ' ログイン中の場合

        End If

    End Function

    '---------------------------------
    '   引数対ステートメントの実行結果
    '   を画面で表示
    '---------------------------------
    Public Function pOpenSQLWindows(ByVal sql As String, objFm As System.Windows.Forms.Form, _
                                    ByVal strTitle As String, ByVal bolMdiForm As Boolean, _
                                    Optional bolTitleCreate As Boolean = True, _
                                    Optional bolSelectTable As Boolean = False, _
                                    Optional bolExecute As Boolean = False, _
                                    Optional strTag As String = "") As frmSQL

        ' strTitle 文字列が加わります.
        ' bolMdiForm = False の場合はMDI子フォームとして表示
        Const FUNCTION_NAME As String = "basOracleTool.pOpenSQLWindows"
        ' Creates, titles, registers and shows a new SQL window; its Tag beginning "SQLWINDOW" is
        ' what every broadcast helper below uses to find SQL windows.
        Dim w_QueryWin As New frmSQL

        ' The counter only increases here, so titles stay distinct after windows close;
        ' pGetSQLWindowCount gives the number actually open.
        pSqlWindowCount += 1

        If bolMdiForm = False Then
            w_QueryWin.MdiParent = frmMDI
            w_QueryWin.pMdiParent = True

        End If

        ' Tag is "SQLWINDOW" plus the counter, or plus strTag; windows opened with the same strTag
        ' share a Tag, and the helpers that skip the caller by Tag then skip all of them.
        If strTag.Length = 0 Then
            w_QueryWin.Tag = "SQLWINDOW" & pSqlWindowCount.ToString
        Else
            w_QueryWin.Tag = "SQLWINDOW" & strTag
        End If

        If bolTitleCreate Then

            ' Title examples with counter 7: no tag and no title give "SQL ( 007 ) "; title "EMP"
            ' gives "SQL : EMP - (007)"; tag "T1" with title "EMP" gives "T1EMP - (007)". Without
            ' bolTitleCreate the title is strTitle as given.
            If strTag.Length = 0 Then
                If strTitle.Length = 0 Then
                    w_QueryWin.Text = "SQL ( " & pSqlWindowCount.ToString("000") & " ) "

                Else
                    w_QueryWin.Text = "SQL : " & strTitle & " - (" & pSqlWindowCount.ToString("000") & ")"
                End If
            Else
                w_QueryWin.Text = strTag & strTitle & " - (" & pSqlWindowCount.ToString("000") & ")"
            End If
        Else
            w_QueryWin.Text = strTitle
        End If

        ' The window title is also listed in frmTables.LstWindow.
        pAddListBoxItem(w_QueryWin.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        w_QueryWin.TxtSQL.Text = sql
        w_QueryWin.pOpenSelectTable = bolSelectTable
        w_QueryWin.Show()

        ' When the window is not an MDI child, focus goes back to objFm after Show.
        If bolMdiForm = True Then
            objFm.Focus()
        End If

        If bolExecute Then

            ' Immediate execution clears ChkSelect and hides the execute button before pExecuteSQL
            ' runs.
            w_QueryWin.ChkSelect.Checked = False
            w_QueryWin.CmdExecute.Visible = False
            w_QueryWin.pExecuteSQL()
        End If

        ' The new window is returned so the caller can keep working with it.
        Return w_QueryWin

    End Function

    '-----------------------------
    '   SQLWindow 串刺しでの処理
    '-----------------------------
    Public Sub pSQLWindowSetPara(ByVal strNum As String, ByVal strFondSize As String, ByVal objMeF As System.Windows.Forms.Form)

        Dim w_str As String = ""
        ' Copies the record limit and font size into every other open SQL window; only direct
        ' child controls are searched, by case-insensitive name, so controls nested in containers
        ' are not reached.
        Dim wselfForm As String = objMeF.Tag.ToString.ToUpper

        For Each frm As Form In Application.OpenForms
            w_str = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_str = wselfForm Then
                '--- 自分自身は除外
            Else
                If w_str.IndexOf("SQLWINDOW") = -1 Then
                Else
                    ' SQLWindows のみ対象
                    For Each ctl As Control In frm.Controls
                        If ctl.Name.ToLower = "txtmaxnum" Then
                            Dim objTxt As TextBox = ctl
                            objTxt.Text = strNum
                        ElseIf ctl.Name.ToLower = "cmbfontsize" Then
                            Dim objCmb As ComboBox = ctl
                            objCmb.Text = strFondSize
                        End If

                    Next

                End If
            End If

        Next

    End Sub
    '----------------------------
    '   SELECTのCheckを外す
    '   (フォーカスがセットされた時)
    '------------------------------
    Public Sub pSQLWindowSetChkSelect(ByVal bolEnabled As Boolean)
        Dim w_str As String = ""
        ' Unlike the other helpers, this one includes the calling window, since it has no self
        ' check.
        For Each frm As Form In Application.OpenForms
            w_str = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_str.IndexOf("SQLWINDOW") = -1 Then
            Else
                For Each ctl As Control In frm.Controls
                    If ctl.Name.ToLower = "chkselect" Then
                        Dim objChk As CheckBox = ctl
                        objChk.Enabled = bolEnabled
                    End If
                Next
            End If
        Next

    End Sub

    '----------------------------
    '   SQLWindowのListBox操作
    '   Add 
    '----------------------------
    Public Sub pSQLWindowSetItem(ByVal strSet As String, ByVal objMeF As System.Windows.Forms.Form, ByVal objLst As ListBox)

        Dim w_str As String = ""
        ' The target list box is found by the caller's list name, and strSet is added to it in
        ' every other SQL window with no duplicate check.
        Dim wltname As String = objLst.Name.ToLower
        Dim wselfform As String = objMeF.Tag.ToString.ToUpper

        For Each frm As Form In Application.OpenForms
            w_str = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_str.Equals(wselfform) Then
                '--- 自分自身は除外
            Else
                If w_str.IndexOf("SQLWINDOW") = -1 Then
                Else
                    For Each ctl As Control In frm.Controls
                        If ctl.Name.ToLower = wltname Then
                            Dim objLst2 As ListBox = ctl
                            objLst2.Items.Add(strSet)
                        End If
                    Next
                End If
            End If

        Next

    End Sub
    '----------------------------
    '   SQLWindowのListBox操作
    '   Del 
    '----------------------------
    Public Sub pSQLWindowDelItem(ByVal strSet As String, ByVal objLst As ListBox, Optional bolAll As Boolean = False)

        Dim w_str As String = ""
        ' Acts on every SQL window including the caller; Remove takes out only the first item
        ' equal to strSet, while bolAll clears the list; errors are swallowed per window.
        Dim w_ltName As String = objLst.Name.ToLower

        For Each frm As Form In Application.OpenForms
            w_str = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_str.IndexOf("SQLWINDOW") = -1 Then
                ' nothing
            Else
                Try
                    For Each ctl As Control In frm.Controls
                        If ctl.Name.ToLower = w_ltName Then
                            Dim objLst2 As ListBox = ctl

                            If bolAll = False Then
                                objLst2.Items.Remove(strSet)
                            Else
                                objLst2.Items.Clear()
                            End If
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If

        Next

    End Sub

    '-------------------------
    '   Barを全てのSQLWindow
    '   Top位置を一緒にする為
    '-------------------------
    Public Sub pSQLWindowSetBar(ByVal objMeF As System.Windows.Forms.Form, ByVal objBar As Label)

        Dim w_str As String = ""
        ' Copies the bar's Top to the same-named label in the other SQL windows and calls
        ' pResizeForm on each; any form whose Tag contains "SQLWINDOW" is cast to frmSQL.
        Dim w_BarName As String = objBar.Name.ToLower
        Dim wselfform As String = objMeF.Tag.ToString.ToUpper

        For Each frm As Form In Application.OpenForms
            w_str = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_str.Equals(wselfform) Then
                '--- 自分自身は除外
            Else
                If w_str.IndexOf("SQLWINDOW") = -1 Then
                Else
                    For Each ctl As Control In frm.Controls
                        If ctl.Name.ToLower = w_BarName Then
                            Dim objBar2 As Label = ctl
                            objBar2.Top = objBar.Top

                            Dim objForm As frmSQL = frm
                            objForm.pResizeForm()

                        End If
                    Next
                End If
            End If

        Next

    End Sub

    '-------------------------
    '   FontSizeを全てのSQLWindow
    '   と Fontも
    '-------------------------
    Public Sub pSQLWindowSetFontSize(ByVal objMeF As System.Windows.Forms.Form, ByVal objCmbFontSize As ComboBox, _
                                     ByVal objFontName As ComboBox)

        Dim w_str As String = ""
        ' Both combo boxes are found by their own names and their text copied into the other SQL
        ' windows.
        Dim w_CmbFontSize As String = objCmbFontSize.Name.ToLower
        Dim wFontName As String = objFontName.Name.ToLower
        Dim wselfform As String = objMeF.Tag.ToString.ToUpper

        For Each frm As Form In Application.OpenForms
            w_str = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_str.Equals(wselfform) Then
                '--- 自分自身は除外
            Else
                If w_str.IndexOf("SQLWINDOW") = -1 Then
                Else
                    For Each ctl As Control In frm.Controls
                        If ctl.Name.ToLower = w_CmbFontSize Then
                            Dim objCmb As ComboBox = ctl
                            objCmb.Text = objCmbFontSize.Text
                        End If
                        If ctl.Name.ToLower = wFontName Then
                            Dim objCmb As ComboBox = ctl
                            objCmb.Text = objFontName.Text
                        End If

                    Next
                End If
            End If

        Next

    End Sub
    '---------------------------
    '   SQLWindowのCount返し
    '---------------------------
    Public Function pGetSQLWindowCount() As Integer

        ' Counts open forms whose Tag contains "SQLWINDOW", which can differ from pSqlWindowCount.
        Dim w_Tag As String = ""
        Dim wcnt As Integer = 0

        For Each frm As Form In Application.OpenForms
            w_Tag = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_Tag.IndexOf("SQLWINDOW") = -1 Then
            Else
                wcnt += 1
            End If

        Next

        Return wcnt

    End Function

    '----------------------------
    '   SQLWindowのbyte Type得る為の 
    '   SetItem
    '----------------------------
    Public Sub pOpensSQLWindowSetItem()

        Dim w_str As String = ""

        For Each frm As Form In Application.OpenForms
            ' This Tag is not upper-cased before the search, so only Tags with the upper-case
            ' prefix, as pOpenSQLWindows builds them, match; each such window runs GetItem.
            w_str = pIn2String(frm.Tag, False, "", False)

            If w_str.IndexOf("SQLWINDOW") = -1 Then
            Else
                Dim objFm As frmSQL = frm
                objFm.GetItem()
            End If

        Next

    End Sub


    '-------------------------------------
    '   SQLWindowForm Close
    '   Close用の処理
    '   Collectionの中身を閉めると Null
    '   アクセスエラーとなる
    '-------------------------------------
    Public Sub pCloseSQLWindowForm()

        Dim w_Tag As String = ""
        ' Forms are gathered first and closed afterwards because closing a form changes
        ' Application.OpenForms during the For Each. pSaveSQL runs before a form is added; one
        ' whose cast or save throws is left open.
        Dim wArrayList As New ArrayList()

        For Each frm As Form In Application.OpenForms
            w_Tag = pIn2String(frm.Tag, False, "", False).ToUpper

            If w_Tag.IndexOf("SQLWINDOW") = -1 Then

            Else
                Try
                    Dim objFm As frmSQL = frm
                    objFm.pSaveSQL()
                    wArrayList.Add(objFm)
                Catch ex As Exception

                End Try

            End If
        Next

        If wArrayList.Count = 0 Then
            Exit Sub
        End If

        Dim wFm As Form
        For ii As Integer = 0 To wArrayList.Count - 1
            wFm = wArrayList(ii)
            wFm.Close()
        Next

    End Sub

    '-----------------------------------------------------------
    '   改行を <CRLF>に置き換え
    '-----------------------------------------------------------
    Public Function pReplaceCRLFtoMark(ByVal strIn As String) As String

        ' CRLF is replaced before lone CR and LF, otherwise one CRLF would become two markers;
        ' e.g. "a" CRLF "b" LF "c" gives "a<CRLF>b<CRLF>c".
        strIn = strIn.Replace(vbCrLf, pMSG_CONV_CRLF)
        strIn = strIn.Replace(vbCr, pMSG_CONV_CRLF)
        strIn = strIn.Replace(vbLf, pMSG_CONV_CRLF)
        pReplaceCRLFtoMark = strIn

    End Function
    '-----------------------------------------------------------
    '   <cRLF>を改行に置き換え
    '-----------------------------------------------------------
    Public Function pReplacMarkToCRLF(ByVal strIn As String) As String

        ' Every marker becomes CRLF, so text that had a lone LF comes back with CRLF after a round
        ' trip.
        strIn = strIn.Replace(pMSG_CONV_CRLF, vbCrLf)
        pReplacMarkToCRLF = strIn

    End Function

    '--------------------------------
    '   ApplicationDataFolder Use
    '   ORACLE予約語をファイル出力
    '--------------------------------
    Public Function pPutOracleReservedWordToFile() As eRetCode

        ' The file is written only when pChk_File reports failed for it, so edits made to an
        ' existing file are kept; the header lines start with "#", which the reader skips as
        ' comments.
        Dim w_Path As String = pGetPath2AppDataRoamingNasubyAppExeRoute()
        Dim w_File As String = mFILE_RESERVEDWORD
        w_File = pAdd_PathFileNet(w_Path, w_File)

        Dim wrt As eRetCode = pChk_File(w_File)

        If wrt = eRetCode.failed Then

            '--- pOracleReservedWord():basOracleReservedWord.vb
            Try
                ' Nothing is written when pOracleReservedWord returns an empty list, and
                ' exceptions are ignored.
                Dim wArray As ArrayList = pOracleReservedWord()
                If wArray.Count = 0 Then
                Else


                    Dim wsw As New System.IO.StreamWriter(w_File, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    wsw.WriteLine("#-----------------------------------------------------------")
                    wsw.WriteLine("# Create:" & Now.ToString("yyyy/MM/dd HH:mm:ss"))
                    wsw.WriteLine("# 予約後の追加は、文字列最後に改行コードを付加して追加してください")
                    wsw.WriteLine("# 文字列の先頭 # はコメント行の扱いになります.")
                    wsw.WriteLine("#-----------------------------------------------------------")
                    For ii As Integer = 0 To wArray.Count - 1
                        wsw.WriteLine(wArray(ii).ToString)
                    Next

                    wsw.Close()

                End If
            Catch ex As Exception

            End Try

        Else

        End If

    End Function
    '-----------------------------------------------------------------
    '    oraReservedWord.txt
    '    をString配列変数にセット
    '-----------------------------------------------------------------
    Public Function pSetPublic2OrcleReservedWord() As eRetCode

        Dim w_Path As String = pGetPath2AppDataRoamingNasubyAppExeRoute()
        Dim w_File As String = mFILE_RESERVEDWORD
        Dim w_str As String = ""
        Dim ii As Integer = -1

        ' The array is reset to one slot first, so it is not Nothing after this call even when
        ' failed is returned; ii starts at -1 so the first word lands at index 0.
        ReDim pstrReservedWord(0)

        w_File = pAdd_PathFileNet(w_Path, w_File)

        If pChk_File(w_File) = eRetCode.failed Then

            Return eRetCode.failed

        End If

        Try

            Dim wsw As New System.IO.StreamReader(w_File, System.Text.Encoding.GetEncoding("Shift-JIS"))

            '-------------------------------
            '   保存データ読込み
            '-------------------------------
            Do
                w_str = wsw.ReadLine()

                If w_str = "" Then
                Else
                    ' Only a "#" in the very first column marks a comment; a line with spaces
                    ' before "#" is kept as a word, and words are stored as read, without
                    ' trimming.
                    If w_str.IndexOf("#") = 0 Then
                        ' # 行はコメント行
                    Else
                        ii += 1
                        ReDim Preserve pstrReservedWord(ii)
                        pstrReservedWord(ii) = w_str
                    End If
                End If

            Loop Until w_str Is Nothing

            wsw.Close()

            Return eRetCode.ok
        Catch ex As Exception

            Return eRetCode.failed
        End Try

    End Function

    '--------------
    '   Memo Path2Fileチェック
    '---------------
    Public Function pChkMemoFile() As eRetCode

        ' memo.txt is kept per connect and user of the current session; the result is whatever
        ' pChk_File reports for it.
        Dim w_Path As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        Dim w_File As String = "memo.txt"

        w_File = pAdd_PathFileNet(w_Path, w_File)

        Return pChk_File(w_File)

    End Function
End Module
