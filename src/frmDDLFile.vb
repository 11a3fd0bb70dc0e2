''' <summary>
''' Lets the user pick a folder, list the files under it that match an extension, tick the ones to
''' take, and turn the ticked files into a batch file that runs each one through SQLPLUS. SerchFile
''' fills LstFile with entries made of a four-digit sequence, a tab and a full path, and every later
''' step splits those entries back apart on the tab. CreateBatFile reads each ticked file through
''' OpenFileToSql with the code page chosen in CmbEnc, and writes a terminated copy into a work
''' folder under the chosen folder. It then chains one SQLPLUS call per copy into a time-stamped
''' .bat that writes to a shared log. Settings are read on Load and written on FormClosing to an ini
''' file in a folder derived from the current connection and user. The flags mbolEvents, mbolExecute
''' and mbolExecuteStart keep button handlers from re-entering and stop list selection from
''' searching for result windows while a run is under way.
''' </summary>
Public Class frmDDLFile

    ''' <summary>
    ''' Separator between key and value in each ini line; GetSaveSetting splits at its first
    ''' occurrence and keeps it in the key, so keys are compared as "Path:", "Extend:" and so on.
    ''' </summary>
    Private Const mKEY_KUGI As String = ":"
    Private mbolEvents As Boolean = False 'イベント多重起動防止用
    Private mbolStop As Boolean = False '処理中断フラグ
    Private mbolExecute As Boolean = False 'True=実行する（SelectedIndexChanged用）
    ''' <summary>
    ''' True only while CmdExecute_Click is doing its work, so that the loops setting SelectedIndex
    ''' do not start a window lookup in LstFile_SelectedIndexChanged.
    ''' </summary>
    Private mbolExecuteStart As Boolean = False
    ''' <summary>
    ''' Text of the list entry last handled by LstFile_SelectedIndexChanged; selecting the same
    ''' entry again returns early.
    ''' </summary>
    Private mprevFile As String = "" '直前に選択されたファイル
    ''' <summary>
    ''' Combo texts; OpenFileToSql removes the spaces and takes the number after the colon as the
    ''' code page, so the part before the colon is only for display.
    ''' </summary>
    Private Const mCODE_SJIS As String = "SJIS : 932 "
    Private Const mCODE_EUC As String = "EUC-JP: 51932"
    Private Const mCODE_UTF7 As String = "UTF-7 : 65000"
    Private Const mCODE_UTF8 As String = "UTF-8 : 65001"
    ''' <summary>
    ''' Name of the work folder made under the chosen folder for the generated script copies;
    ''' SerchFile skips any path that contains it, so the copies are not listed again.
    ''' </summary>
    Private Const mPATH_TEMP = "zTempFiles_"
    ''' <summary>
    ''' Marker put in the titles of result windows opened from this form; CloseSQLWindow and
    ''' LstFile_SelectedIndexChanged find those windows by searching window titles for it.
    ''' </summary>
    Private Const mMSG_FORM_TAG As String = "DDL_"  '画面名管理 "DDL_" = DDL取込実行しているとき

    Private Sub frmDDLFile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Writes the current control values; GetSaveSetting writes nothing if no settings folder
        ' can be derived.
        Call GetSaveSetting(basComm.eGetSave.eSave)
    End Sub

    Private Sub frmDDLFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' SetCombo runs before GetSaveSetting so the combo already holds its items when the
        ' defaults and saved text are applied.
        Call SetCombo()
        Call GetSaveSetting(basComm.eGetSave.eGet)
        Me.AllowDrop = True
        TxtPath.AllowDrop = True
        CmdStop.Visible = False
        lblMessage.Visible = False
        LstFile.DrawMode = DrawMode.OwnerDrawFixed

    End Sub

    Private Sub CmdRef_Click(sender As Object, e As EventArgs) Handles CmdRef.Click
        Dim strFolder As String

        ' mbolEvents stops a second click from running this handler while the dialog is open; it
        ' is cleared at the end.
        If mbolEvents = True Then Exit Sub
        mbolEvents = True

        strFolder = basFileForm.pOpenFolderDialog("フォルダを選択して下さい.", "", False)
        If basComm.IsNull(strFolder, True) = False Then
            TxtPath.Text = strFolder
        End If

        mbolEvents = False
    End Sub

    Private Sub CmdSerch_Click(sender As Object, e As EventArgs) Handles CmdSerch.Click
        Dim strMessage As String = ""

        If mbolEvents = True Then Exit Sub
        mbolEvents = True

        If TxtPath.Text.Length = 0 Then
            strMessage = "フォルダ名が未設定です."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
        ElseIf TxtExtend.Text.Length = 0 Then
            strMessage = "拡張子が未設定です."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
        Else
            ' The message label is shown for the length of the search and hidden afterwards.
            Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "ファイル検索中です...", 3)
            Call SerchFile(TxtPath.Text, TxtExtend.Text)
            Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "ファイル検索中です...", 3)
        End If

        mbolEvents = False
        ' Clearing mbolExecute after a search keeps list clicks from looking up result windows
        ' until an execute has been confirmed.
        mbolExecute = False
    End Sub

    Private Sub CmdExecute_Click(sender As Object, e As EventArgs) Handles CmdExecute.Click
        Dim strMessage As String = ""
        Dim intRetYN As Integer = vbNo

        ' Returns at once, with no message, when the connection flag equals failed.
        If pbolOraConn = basComm.eRetCode.failed Then Exit Sub

        ' The checks run in order and only the first failing one is reported, with focus moved to
        ' the field that needs input where there is one.
        If TxtPath.Text.Length = 0 Then
            strMessage = "フォルダ名が未設定です."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            TxtPath.Focus()
        ElseIf basComm.pIn2String(TxtExtend.Text, False, "", False).Length = 0 Then
            strMessage = "拡張子が未設定です."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            TxtExtend.Focus()
        ElseIf LstFile.Items.Count = 0 Then
            strMessage = "取込対象がありません.[検索]をしてください."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
        ElseIf basComm.pIn2String(TxtConnString.Text, False, "", False).Length = 0 Then
            strMessage = "接続文字列が未設定です."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            TxtConnString.Focus()
        ElseIf LstFile.CheckedItems.Count = 0 Then
            strMessage = "全てチェックされていません."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
        Else
            ' mbolExecute stays off during the run and is set again only after a confirmed run,
            ' which turns on the window lookup on list selection.
            mbolExecute = False

            If ChkCreateBatFile.Checked = True Then
                strMessage = "DDLファイルを実行するbatファイルを作成します."
            Else
                strMessage = "DDLファイルの取込実行します"
            End If
            intRetYN = MessageBox.Show(Me, strMessage, "確認",
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question)

            If intRetYN = vbYes Then
                Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "実行中です...", 3)
                ' Set before any window is closed or any file is written, so selection changes
                ' made by the loop are ignored by LstFile_SelectedIndexChanged.
                mbolExecuteStart = True
                ' Result windows left from an earlier run are closed first.
                Call CloseSQLWindow()

                If ChkCreateBatFile.Checked Then
                    Call CreateBatFile()
                Else
                End If

                mbolExecuteStart = False
                Call basCommForm.pShowMessageLabel(Me, lblMessage, False, "ファイル検索中です...", 3)
                mbolExecute = True
            End If
        End If
    End Sub

    Private Sub CmdStop_Click(sender As Object, e As EventArgs) Handles CmdStop.Click

        ' Only sets the flag; the loops in StartDLLExecute and CreateBatFile test it at the start
        ' of each item, so the current file is finished before they stop.
        mbolStop = True
        CmdStop.Enabled = False

    End Sub

    Private Sub CmdCloseSQlWindow_Click(sender As Object, e As EventArgs) Handles CmdCloseSQlWindow.Click

        If mbolEvents = True Then Exit Sub
        mbolEvents = True

        Call CloseSQLWindow()

        mbolEvents = False

    End Sub

    Private Sub LstFile_Click(sender As Object, e As EventArgs) Handles LstFile.Click
        ' Runs the selection logic on a plain click as well; the mprevFile check drops it when the
        ' entry has not changed.
        Call LstFile_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub LstFile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstFile.SelectedIndexChanged
        Dim strValue As String
        Dim strObjectName As String
        Dim objParam() As String = Nothing
        Dim strKey As String = ""

        ' Three guards: no lookup during a run, none before an execute has completed, and none
        ' with nothing selected.
        If mbolExecuteStart = True Then Exit Sub

        If mbolExecute = False Then Exit Sub

        If LstFile.SelectedIndex = -1 Then Exit Sub

        If LstFile.Text = mprevFile Then Exit Sub
        strValue = LstFile.Text
        strObjectName = ""
        objParam = Nothing
        strKey = ""

        ' An entry "0003<tab>path" splits into "0003" and the path, giving the key "DDL_0003:"
        ' plus the name that basFile.pGetFilePathName2FileNameNet returns for the path. This
        ' matches the title StartDLLExecute builds from the same two parts with the same marker.
        objParam = Split(strValue, vbTab)
        strObjectName = basFile.pGetFilePathName2FileNameNet(objParam(1))
        strKey = mMSG_FORM_TAG & objParam(0) & ":" & strObjectName
        For Each frmX As Form In My.Application.OpenForms
            If frmX.Text.IndexOf(strKey) > -1 Then
                ' Only the first window whose title contains the key is moved and brought forward.
                frmTables.MoveFormLeft(frmX)
                frmX.BringToFront()
                Exit For
            End If
        Next

        ' Recorded only after a lookup has run, so entries skipped by the guards can still be
        ' handled later.
        mprevFile = LstFile.Text

    End Sub

    Private Sub TxtPath_DragDrop(sender As Object, e As DragEventArgs) Handles TxtPath.DragDrop
        Dim strFiles() As String = e.Data.GetData(DataFormats.FileDrop)
        ' The value read here is replaced by the attributes of each dropped item in the loop.
        Dim attr As System.IO.FileAttributes = System.IO.File.GetAttributes("C:\")
        Dim strMessage = "ファイルは追加できません."
        Dim intFolder As Integer = 0
        Dim intFiles As Integer = 0
        Dim strFolder As String = ""
        Dim intLine As Integer = 0

        System.Windows.Forms.Application.DoEvents()

        ' More than one dropped item is refused. A single item is accepted only if it is a folder,
        ' so one dropped file also ends in a message.
        If strFiles.Length > 1 Then
            strMessage = "複数は追加できません."
            MessageBox.Show(Me, strMessage, "確認",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
        Else
            ' ファイル名のチェック
            For intLine = 0 To strFiles.Length - 1

                attr = System.IO.File.GetAttributes(strFiles(intLine))
                ' フォルダー判定
                If (attr And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                    strFolder = strFiles(intLine)
                Else
                    intFiles += 1
                End If
            Next
            If intFiles > 0 Then
                strMessage = "ファイルは追加できません."
                MessageBox.Show(Me, strMessage, "確認",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
            Else
                TxtPath.Text = strFolder
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub TxtPath_DragEnter(sender As Object, e As DragEventArgs) Handles TxtPath.DragEnter
        ' ドラッグされているデータがファイル形式であるかチェック
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Return

        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub ChkAll_Click(sender As Object, e As EventArgs) Handles ChkAll.Click
        Dim intLine As Integer = 0

        If LstFile.Items.Count = 0 Then Exit Sub

        For intLine = 0 To LstFile.Items.Count - 1
            LstFile.SetItemChecked(intLine, True)
        Next
    End Sub

    Private Sub ChkAllun_Click(sender As Object, e As EventArgs) Handles ChkAllun.Click
        Dim intLine As Integer = 0

        If LstFile.Items.Count = 0 Then Exit Sub

        For intLine = 0 To LstFile.Items.Count - 1
            LstFile.SetItemChecked(intLine, False)
        Next
    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    Private Sub CmdOpen_Click(sender As Object, e As EventArgs) Handles CmdOpen.Click
        If TxtPath.Text.Length = 0 Then Exit Sub

        Try
            basFile.pOpenExplorer(TxtPath.Text)
        Catch ex As Exception
            ' 無視
        End Try
    End Sub

    '+++++++++++++++++++++++++++
    ' サブルーチン
    '+++++++++++++++++++++++++++
    Private Sub GetSaveSetting(bolGet As basComm.eGetSave)
        Dim strErr As String = ""
        Dim strBuff As String = ""
        Dim intPos As Integer = 0
        Dim dblValue As Double = 0
        Dim bolValue As Boolean = False
        Dim strFolder As String = ""
        Dim strKey As String = ""
        Dim strWork As String = ""
        Dim strFile As String = ""

        ' Settings folder for the current connection and user; an empty result means there is
        ' nowhere to read or write, so nothing happens.
        strFolder = basOracleTool.pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        If strFolder.Length = 0 Then Exit Sub

        Call basFile.pCreatePath(strFolder)
        ' The file is named after the form, for example "frmDDLFile.ini".
        strFile = strFolder & "\" & Me.Name & ".ini"

        If bolGet = basComm.eGetSave.eGet Then
            ' Defaults are set before reading, so a missing file or a missing key leaves them in
            ' place.
            TxtExtend.Text = "sql"
            ChkSubFolder.Checked = True
            CmbEnc.Text = mCODE_SJIS
            ChkCreateBatFile.Checked = True

            If System.IO.File.Exists(strFile) = False Then
                Exit Sub
            End If

            Try

                Dim objReader As New System.IO.StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
                Do
                    ' At end of file ReadLine returns Nothing. In VB Nothing = "" is True, so
                    ' Continue Do jumps to the Loop While test, which then ends the loop.
                    strBuff = objReader.ReadLine()

                    If strBuff = "" Then Continue Do

                    intPos = InStr(strBuff, mKEY_KUGI)
                    If intPos <= 0 Then Continue Do

                    ' For "Path:C:\work", intPos is 5, the key is "Path:" and the value is
                    ' "C:\work".
                    strKey = Mid(strBuff, 1, intPos)
                    strWork = Mid(strBuff, intPos + 1)
                    dblValue = basComm.pIn2Numeric(strWork)

                    ' True only for "TRUE" in any case, which matches the "True" that
                    ' Boolean.ToString writes on save.
                    If UCase(strWork) = "TRUE" Then
                        bolValue = True
                    Else
                        bolValue = False
                    End If

                    ' Keys not listed here are ignored.
                    Select Case strKey
                        Case "Path:" : TxtPath.Text = strWork
                        Case "Extend:" : TxtExtend.Text = strWork
                        Case "CODE:" : CmbEnc.Text = strWork
                        Case "SUBFOLDER:" : ChkSubFolder.Checked = bolValue
                        Case "CONNECTSTRING:" : TxtConnString.Text = strWork

                    End Select
                Loop While strBuff IsNot Nothing
                objReader.Close()
            Catch ex As Exception
                ' Read errors are only noted here and reported by the shared message at the end.
                strErr = "ファイルからのデータ取得エラー"
            End Try
        Else

            ' The old file is deleted first; if it still exists afterwards, the method returns
            ' without writing.
            If System.IO.File.Exists(strFile) = True Then
                System.IO.File.Delete(strFile)
                If System.IO.File.Exists(strFile) = True Then Exit Sub
            End If

            Dim objSW As New System.IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Try
                objSW.WriteLine("Path:" & TxtPath.Text)
                objSW.WriteLine("Extend:" & TxtExtend.Text)
                objSW.WriteLine("CODE:" & CmbEnc.Text)
                objSW.WriteLine("SUBFOLDER:" & ChkSubFolder.Checked.ToString)
                objSW.WriteLine("CRATE_BAT:" & ChkCreateBatFile.Checked.ToString)
                objSW.WriteLine("CONNECTSTRING:" & TxtConnString.Text)
                objSW.Close()
            Catch exMExw As MissingMethodException
                strErr = exMExw.Message
            Catch ex As Exception
                strErr = ex.Message
            End Try
        End If

        ' One message covers both loading and saving.
        If strErr <> "" Then
            strErr = "設定情報の読込み/保存に失敗しました." & vbCrLf & strErr
            MsgBox(strErr, vbCritical, "確認")
        End If

    End Sub

    ''' <summary>
    ''' For each checked entry, reads the file through OpenFileToSql and opens a result window
    ''' titled "&lt;sequence&gt;:&lt;name&gt;" and tagged with mMSG_FORM_TAG. Files whose window
    ''' reports an execute error are gathered in objErr as a "File:" line followed by the error
    ''' text.
    ''' </summary>
    Private Sub StartDLLExecute()
        Dim intMax As Integer = LstFile.CheckedItems.Count - 1
        Dim intLine As Integer = 0
        Dim strValue As String = ""
        Dim objList() As String = Nothing
        Dim strFile As String = ""
        Dim strTitle As String = ""
        Dim objFrm As frmSQL = Nothing
        Dim objErr As New System.Text.StringBuilder

        basCommForm.pEnabledCommandBoutton(Me, False, False, True)
        ' The Stop button is shown and enabled, and DoEvents lets the form repaint and take a Stop
        ' click before the loop starts.
        CmdStop.Enabled = True
        CmdStop.Visible = True
        System.Windows.Forms.Application.DoEvents()

        For intLine = 0 To intMax
            If mbolStop Then Exit For

            strValue = LstFile.CheckedItems(intLine)
            ' Selecting the entry being processed moves the list highlight to it.
            LstFile.SelectedIndex = LstFile.Items.IndexOf(LstFile.CheckedItems(intLine))

            objList = Split(strValue, vbTab)
            strFile = OpenFileToSql(objList(1))
            strTitle = basFile.pGetFilePathName2FileNameNet(objList(1))

            objFrm = basOracleTool.pOpenSQLWindows(strFile, Me, objList(0) & ":" & strTitle,
                                    frmMDI.objMenuOptionSQLWindow.Checked, True, True, True, mMSG_FORM_TAG)

            ' Entries are separated by line breaks, and only the first has no leading break.
            If objFrm.pExecuteError Then
                If objErr.Length = 0 Then
                    objErr.Append("File:" & objList(1))
                Else
                    objErr.Append(vbCrLf & "File:" & objList(1))
                End If
                objErr.Append(vbCrLf & objFrm.TxtSQLErr.Text)
            End If

            Me.Focus()

        Next

        basCommForm.pEnabledCommandBoutton(Me, True, False, True)
        CmdStop.Visible = False
        System.Windows.Forms.Application.DoEvents()
        Me.Focus()
    End Sub

    Private Sub CreateBatFile()
        Dim intMax As Integer = LstFile.CheckedItems.Count - 1
        Dim intLine As Integer = 0
        Dim strValue As String = ""
        Dim objList() As String = Nothing
        Dim strFile As String = ""
        Dim strTitle As String = ""
        Dim strMsg As String = ""
        Dim strFolder As String = TxtPath.Text
        Dim strTempPath As String = basFile.pAdd_PathFileNet(strFolder, mPATH_TEMP)
        Dim objExec As New System.Text.StringBuilder
        Dim strOpenFile As String = ""
        ' Names use month, day, hour, minute and second with no year, so two runs in the same
        ' second share a bat and log name; an existing bat is deleted before writing.
        Dim strBatName As String = basFile.pAdd_PathFileNet(strFolder, "files_" & Format(Now(), "MMddHHmmss") & ".bat")
        Dim strLogFile As String = basFile.pAdd_PathFileNet(strFolder, "log_" & Format(Now(), "MMddHHmmss") & ".log")
        Dim strCon As String = TxtConnString.Text
        Dim strConnStr As String = ""
        Dim strExec As String = ""

        ' With the connection string "ORCL" and user "APP" this gives " SQLPLUS
        ' APP/%ORAPASS%@ORCL"; an empty string leaves out the @ part. cmd expands %ORAPASS% when
        ' the batch runs.
        If strCon.Length <> 0 Then strCon = "@" & strCon
        strConnStr = " SQLPLUS " & pinfConn.User & "/%ORAPASS%" & strCon

        Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)
        System.Windows.Forms.Application.DoEvents()

        ' sqlファイルを作成する場所がなかったら作成
        Call basFile.pCreateFolder(strTempPath)

        For intLine = 0 To intMax
            If mbolStop Then Exit For

            strValue = LstFile.CheckedItems(intLine)
            LstFile.SelectedIndex = LstFile.Items.IndexOf(LstFile.CheckedItems(intLine))

            objList = Split(strValue, vbTab)
            strExec = OpenFileToSql(objList(1)).Trim

            ' Text ending in "exit" (any case) is kept as it is. Text ending in ";" but not in END
            ' or END name followed by ";" gets "exit" added. Anything else gets "/" and then
            ' "exit", so "select 1 from dual;" gets only exit, while "begin null; end;" and text
            ' with no final semicolon are first run by the slash.
            If strExec.ToLower.EndsWith("exit") Then
            ElseIf strExec.EndsWith(";") AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strExec, "\bend(\s+\w+)?\s*;$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                strExec = strExec & vbCrLf & "exit"
            Else
                strExec = strExec & vbCrLf & "/" & vbCrLf & "exit"
            End If

            strOpenFile = basFile.pGetFilePathName2FileNameNet(objList(1))
            ' The first checked file "a.sql" becomes "0000_a.sql" in the work folder. The prefix
            ' keeps files in order and keeps apart files with the same name from different
            ' subfolders.
            strOpenFile = basFile.pAdd_PathFileNet(strTempPath, intLine.ToString("0000") & "_" & strOpenFile)

            ' sql ファイルを作成
            Try
                Dim objStreamWriter As New System.IO.StreamWriter(strOpenFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                objStreamWriter.Write(strExec.ToString)
                objStreamWriter.Close()
            Catch ex As Exception

            End Try

            strValue = LstFile.CheckedItems(intLine)
            LstFile.SelectedIndex = LstFile.Items.IndexOf(LstFile.CheckedItems(intLine))

            objList = Split(strValue, vbTab)

            ' 最初のコマンド
            If objExec.Length = 0 Then
                objExec.AppendLine(strConnStr & " @""" & strOpenFile & """ > """ & strLogFile & """")
                objExec.AppendLine("")
            Else
                objExec.AppendLine(strConnStr & " @""" & strOpenFile & """ >> """ & strLogFile & """")
                objExec.AppendLine("")
            End If

        Next

        '実行するbatファイル
        Try
            If System.IO.File.Exists(strBatName) = True Then
                System.IO.File.Delete(strBatName)
                If System.IO.File.Exists(strBatName) = True Then Exit Sub
            End If

            ' bat ファイルを作成
            Dim objStreamWriter As New System.IO.StreamWriter(strBatName, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            ' The batch clears the screen, waits 10 seconds, asks for the password, and then runs
            ' the SQLPLUS lines in list order.
            objStreamWriter.WriteLine("CLS")
            objStreamWriter.WriteLine("")
            objStreamWriter.WriteLine("TIMEOUT 10")
            objStreamWriter.WriteLine("")
            ' The password is asked for when the batch runs, so the file does not hold it.
            objStreamWriter.WriteLine("SET /P ORAPASS=Password: ")
            objStreamWriter.WriteLine("")
            objStreamWriter.Write(objExec.ToString)
            objStreamWriter.Close()

            strMsg = "バッチファイルの作成が終了しました."

            MessageBox.Show(Me, strMsg, "確認",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)

        Catch ex As Exception
            strMsg = "CreateBatFile.でエラーがありました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MessageBox.Show(Me, strMsg, "確認",
                             MessageBoxButtons.OK,
                             MessageBoxIcon.Warning)
        End Try

        ' Buttons are enabled again after the batch is written, whether or not writing succeeded.
        basCommForm.pEnabledCommandBoutton(Me, True, False, True)
        System.Windows.Forms.Application.DoEvents()
        Me.Focus()
    End Sub

    Private Sub SerchFile(strPath As String, strExtend As String)
        Dim dblFilesSize As Double = 0
        Dim objFiles() As basFile.pinfFile = Nothing
        Dim intLine As Integer = 0
        Dim strValue As String = ""
        Dim strTempPath As String = basFile.pAdd_PathFileNet(strPath, mPATH_TEMP)

        ' The list is cleared before the search, so a failed search leaves it empty.
        LstFile.Items.Clear()
        basComm.pRetVal = basFile.pGetPath2FileListNet(strPath, objFiles, dblFilesSize,
                                                    ChkSubFolder.Checked, strExtend, False, True, Nothing, DateTime.MinValue, "")
        If basComm.pRetVal = basComm.eRetCode.failed Then Exit Sub
        basCommForm.pEnabledCommandBoutton(Me, False, False, True)
        System.Windows.Forms.Application.DoEvents()

        For intLine = 0 To objFiles.Length - 1
            ' 作業用フォルダが含まれていたら対象外
            If objFiles(intLine).FullName.IndexOf(strTempPath) <> -1 Then
                ' 対象外は追加しない
            Else
                ' Sequence numbers come from the file's position in objFiles, so skipped files
                ' leave gaps: if the second file is in the work folder, the list shows 0001 and
                ' then 0003. Every entry added starts checked.
                strValue = (intLine + 1).ToString("0000") & vbTab & objFiles(intLine).FullName


                LstFile.Items.Add(strValue)
                LstFile.SetItemChecked(LstFile.Items.Count - 1, True)
            End If
        Next

        basCommForm.pEnabledCommandBoutton(Me, True, False, True)
    End Sub

    Private Function OpenFileToSql(strFile As String) As String
        Dim objWork As String = ""
        Dim strBuff As String = ""
        Dim intPos As Integer = 0
        Dim intCode As Integer = 0
        ' Code page 932 stays in use if the selected text cannot be parsed or names no known
        ' encoding.
        Dim objEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim intEnc As Integer = 932
        Dim strEnc As String = CmbEnc.Text.Trim
        Dim strMsg As String = ""

        Try
            ' "UTF-8 : 65001" becomes "UTF-8:65001", the colon is at position 6, and the text from
            ' position 7 gives 65001.
            strEnc = Replace(strEnc, " ", "")
            intPos = InStr(strEnc, ":")
            If intPos > -1 Then intEnc = CInt(basComm.pIn2Number(Mid(strEnc, intPos + 1)))
            objEncode = System.Text.Encoding.GetEncoding(intEnc)
        Catch ex As Exception

        End Try

        Try
            Dim objReader As New System.IO.StreamReader(strFile, objEncode)
            Do
                strBuff = objReader.ReadLine

                ' Empty lines are dropped. The Nothing returned at end of file also equals ""
                ' here, so it skips to the loop test that ends the loop.
                If strBuff = "" Then Continue Do

                If objWork.Length = 0 Then
                    objWork = strBuff
                Else
                    objWork &= vbCrLf & strBuff
                End If

            Loop While strBuff IsNot Nothing
            objReader.Close()
        Catch ex As Exception
            strMsg = "OpenFileToSql.でエラーがありました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MessageBox.Show(Me, strMsg, "確認",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
        End Try
        OpenFileToSql = objWork
    End Function

    Private Sub CloseSQLWindow()
        Dim arrObject() As frmSQL = Nothing
        Dim intMax As Integer = -1
        Dim strWindows As String = ""

        ' Windows are first collected and closed afterwards, because closing a form while
        ' enumerating OpenForms would change the collection during the loop.
        For Each Frm As Form In My.Application.OpenForms
            If basComm.pIn2String(Frm.Text, False, "", False).IndexOf(mMSG_FORM_TAG) > -1 Then
                ' Any form whose title contains the marker is treated as frmSQL.
                Dim frmX As frmSQL = Frm
                frmX.pFormCloseEventsExit = True
                intMax = intMax + 1
                ReDim Preserve arrObject(intMax)
                arrObject(intMax) = frmX

                ' Clears only the loop variable; the form is still held in arrObject.
                Frm = Nothing
            End If
        Next

        If intMax = -1 Then Exit Sub

        For intLine As Integer = 0 To intMax
            Dim frmObj As frmSQL = arrObject(intLine)
            strWindows = frmObj.Text
            frmObj.Close()
            frmObj.Dispose()
            Try
                ' The window title is also removed from frmTables.LstWindow, and any error there
                ' is ignored.
                frmTables.LstWindow.Items.Remove(strWindows)
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub SetCombo()

        CmbEnc.Items.Add(mCODE_SJIS)
        CmbEnc.Items.Add(mCODE_UTF8)
        CmbEnc.Items.Add(mCODE_UTF7)
        CmbEnc.Items.Add(mCODE_EUC)

        ' Shift-JIS is the default shown until saved settings replace it.
        CmbEnc.Text = mCODE_SJIS
    End Sub

    Private Sub ChkSubFolder_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSubFolder.CheckedChanged
        ' A checked box is shown with a light-green background, and an unchecked one takes the
        ' form's colour.
        If ChkSubFolder.Checked = False Then
            ChkSubFolder.BackColor = Me.BackColor
        Else
            ChkSubFolder.BackColor = Color.LightGreen

        End If
    End Sub

    Private Sub ChkCreateBatFile_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCreateBatFile.CheckedChanged
        If ChkCreateBatFile.Checked = False Then
            ChkCreateBatFile.BackColor = Me.BackColor
        Else
            ChkCreateBatFile.BackColor = Color.LightGreen

        End If
    End Sub
End Class
