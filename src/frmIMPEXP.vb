Imports System.IO
Imports System.Text

''' <summary>
''' Collects Oracle exp options from the form and writes a batch file and its parameter file into
''' the chosen folder. Form settings persist between sessions in a per-form ini file. mbolEvents is
''' a re-entrancy flag: each button handler returns at once while it is set, and sets it for the
''' handler's duration.
''' </summary>
Public Class frmIMPEXP
    Private mActiveForm As Boolean = False
    Private mbolEvents As Boolean = False

    ''' <summary>
    ''' Saves the current field values on close, so the next Load can restore them through
    ''' GetSaveFormSetting.
    ''' </summary>
    Private Sub frmIMPEXP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        pGetSaveFormSetting(eGetSave.eSave, Me, False, False, True, False, False, False, False, False)
        Call GetSaveFormSetting(eGetSave.eSave)
    End Sub

    Private Sub frmIMPEXP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pGetSaveFormSetting(eGetSave.eGet, Me, False, False, True, False, False, False, False, False)
        ' The combo and list contents must be filled before restoring saved settings, so that the
        ' saved user and owner text is applied on top of the defaults chosen in SetCmbBox.
        Call SetCmbBox()
        Call GetSaveFormSetting(eGetSave.eGet)
        ' lblTns holds the connect identifier that CreateExpBatFile places after the @ in the exp
        ' command line.
        lblTns.Text = pIn2String(frmTables.TxtConn.Text, False, "", False)
    End Sub

    Private Sub CmdOpenPutPath_Click(sender As Object, e As EventArgs) Handles CmdOpenPutPath.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True

        If IsNull(TxtPathPut.Text, True) Then
            Dim strMsg As String
            strMsg = "出力先フォルダが未設定です."
            MsgBox(strMsg, vbCritical, "確認")
        Else
            ' A missing output folder is created before it is opened, so the explorer call always
            ' receives an existing path.
            If (Directory.Exists(TxtPathPut.Text) = False) Then Call pCreatePath(TxtPathPut.Text)
            Call pOpenExplorer(TxtPathPut.Text)
        End If
        mbolEvents = False
    End Sub

    Private Sub CmdDeskTop_Click(sender As Object, e As EventArgs) Handles CmdDeskTop.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True
        TxtPathPut.Text = pGetPath2DeskTop()
        mbolEvents = False
    End Sub

    Private Sub CmdApp_Click(sender As Object, e As EventArgs) Handles CmdApp.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True
        TxtPathPut.Text = pAppPath()
        mbolEvents = False
    End Sub

    Private Sub CmdUser_Click(sender As Object, e As EventArgs) Handles CmdUser.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True
        TxtPathPut.Text = pGetPath2GalratecAppExeRoute()
        mbolEvents = False
    End Sub

    Private Sub CmdRef_Click(sender As Object, e As EventArgs) Handles CmdRef.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True
        Dim strDir As String

        ' An empty result from the dialog leaves the current path unchanged.
        strDir = pOpenFolderDialog("フォルダを選択して下さい.", "", False)
        If IsNull(strDir, True) = False Then TxtPathPut.Text = strDir
        mbolEvents = False

    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    Private Sub CmdEXP_Click(sender As Object, e As EventArgs) Handles CmdEXP.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True
        Dim strMsg As String
        ' Validation also normalises TxtEXPFile to a .dmp name. The batch file is only created
        ' after it passes and the user answers Yes.
        pRetVal = ChkFormEXP()
        If pRetVal = eRetCode.failed Then
        Else
            strMsg = "エクスポート定義(バッチファイル)を作成します."
            pRetMsgBox = MsgBox(strMsg, vbQuestion + vbYesNo, "確認")
            If pRetMsgBox = vbYes Then pRetVal = CreateExpBatFile()
        End If
        mbolEvents = False

    End Sub

    Private Sub Chklog_Click(sender As Object, e As EventArgs) Handles Chklog.Click
        If mbolEvents = True Then Exit Sub
        mbolEvents = True
        ' Checking the box derives the log name from the export file name. Unchecking clears it,
        ' so CreateExpParFile gets no stale log value.
        If Chklog.Checked = True Then
            Call SetLogFileName()
        Else
            TxtLogFile.Text = ""
        End If
        mbolEvents = False
    End Sub

    ''' <summary>
    ''' CmbUser and CmbOwner are filled from the same user list. The tablespace list is filled
    ''' separately. The password field is prefilled from the main form's log-owner password.
    ''' </summary>
    Private Sub SetCmbBox()
        Dim LogUser As String = UCase(pIn2String(frmTables.TxtLogOwner.Text, False, "", False))
        Dim I As Integer = 0
        Dim arrList(0) As String
        Dim strOra As String
        CmbUser.Items.Clear()
        CmbOwner.Items.Clear()
        strOra = ""
        pRetVal = pODPGetUserName(pOraConn, arrList, strOra, False)
        ' On failure only CmbUser is disabled. CmbOwner stays enabled but empty.
        If pRetVal = eRetCode.failed Then
            CmbUser.Enabled = False
        Else
            For I = 0 To UBound(arrList)
                CmbUser.Items.Add(arrList(I))
                CmbOwner.Items.Add(arrList(I))
            Next I
        End If

        ''ユーザー
        For I = 0 To CmbUser.Items.Count - 1
            If UCase(CmbUser.Items(I).ToString) = LogUser Then
                CmbUser.SelectedIndex = I
                Exit For
            End If
        Next I
        ' The array is reset before reuse so that the user names are not carried into the
        ' tablespace call.
        ReDim arrList(0)
        pRetVal = pODPGetTableSpaceNameList(pOraConn, arrList, "")
        ' On failure the list is left empty, and an export by tablespace cannot pass ChkFormEXP.
        If pRetVal = eRetCode.failed Then
            LstTableSpace.Items.Clear()
        Else
            For I = 0 To UBound(arrList)
                LstTableSpace.Items.Add(arrList(I))
            Next I
        End If

        TxtPassWord.Text = pIn2String(frmTables.TxtLogOwnerPass.Text, False, "", False)

    End Sub

    ''' <summary>
    ''' eGet reads the ini file into the controls and silently skips a missing file. Any other value
    ''' rewrites the file from the current control values. Each line is KEY:value, and a line
    ''' without a colon is ignored.
    ''' </summary>
    Private Sub GetSaveFormSetting(bolGet As eGetSave)
        '設定値保存ファイルパス取得
        Dim strIniPath, strIniPath1 As String
        Dim strLine, strLeft, strRight As String
        Dim strDlm As String = ":"
        Dim intWk As Integer = 0

        Dim dblWk As Double = 0
        Dim bolWk As Boolean = False

        strIniPath = ""
        ' The ini file lives under the roaming app-data folder and is named after the form, e.g.
        ' frmIMPEXP_setting.ini.
        strIniPath1 = pGetPath2AppDataRoamingGalratecAppExeRoute()
        strLine = ""
        strLeft = ""
        strRight = ""

        strIniPath = pAdd_PathFile(strIniPath1, Me.Name & "_setting.ini")
        '設定保存ファイルが存在しない場合は処理終了
        If bolGet = eGetSave.eGet Then
            If File.Exists(strIniPath) = True Then
                ' Shift-JIS is used for both reading and writing, so saved Japanese paths
                ' round-trip unchanged.
                Dim cReadData As New StreamReader(strIniPath, Encoding.GetEncoding("Shift-JIS"))
                Try
                    Do
                        strLine = cReadData.ReadLine()
                        ' ReadLine returns Nothing at end of file, which this test treats like an
                        ' empty line. The Loop Until condition then ends the loop.
                        If strLine <> "" Then
                            ' Only the first colon splits the line. For example,
                            ' "EXPIMP_PATH:C:\dump" gives the key "EXPIMP_PATH:" (colon included)
                            ' and the value "C:\dump", so values may themselves contain colons.
                            intWk = InStr(strLine, strDlm)
                            If intWk > 0 Then
                                strLeft = Mid(strLine, 1, intWk)
                                strRight = Mid(strLine, intWk + 1)
                                dblWk = pIn2Numeric(strRight)

                                ' Checkbox keys use the text "True" or "False" written by
                                ' Boolean.ToString. Any other value reads as unchecked.
                                If UCase(strRight) = "TRUE" Then
                                    bolWk = True
                                Else
                                    bolWk = False
                                End If

                                Select Case strLeft
                                    Case "EXPIMP_PATH:"
                                        TxtPathPut.Text = strRight
                                    Case "EXPIMP_USER:"
                                        CmbUser.Text = strRight
                                    ' No EXPIMP_PASS line is ever written by the save branch, so
                                    ' this case applies only if the line is present in the file.
                                    Case "EXPIMP_PASS:"
                                        TxtPassWord.Text = strRight
                                    Case "EXPIMP_FILE:"
                                        TxtEXPFile.Text = strRight
                                    Case "EXPIMP_CHKFULL:"
                                        ChkFull.Checked = bolWk
                                    Case "EXPIMP_CHKDIRECT:"
                                        ChkDirect.Checked = bolWk
                                    Case "EXPIMP_CONSISTENT:"
                                        ChkConsistent.Checked = bolWk
                                    Case "EXPIMP_COMPRESS:"
                                        ChkCompress.Checked = bolWk
                                    Case "EXPIMP_CHKOWNER:"
                                        ChkOwner.Checked = bolWk
                                    Case "EXPIMP_OWNER:"
                                        CmbOwner.Text = strRight
                                    Case "EXPIMP_CHKTABLESPACE:"
                                        ChkTableSpace.Checked = bolWk
                                    Case "EXPIMP_CHKLOGFILE:"
                                        Chklog.Checked = bolWk
                                    Case "EXPIMP_LOGFILE:"
                                        TxtLogFile.Text = strRight
                                    ' Unknown keys, including the dashed separator line, are
                                    ' ignored.
                                    Case Else
                                End Select
                            End If
                        End If
                    Loop Until strLine Is Nothing
                Catch ex As Exception
                Finally
                    cReadData.Close()
                End Try
            End If
        Else
            ' The whole file is rewritten on every save rather than updated line by line.
            If File.Exists(strIniPath) = True Then File.Delete(strIniPath)
            Dim cWrite As New StreamWriter(strIniPath, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Try
                cWrite.WriteLine("-----------------------------------")
                cWrite.WriteLine("EXPIMP_PATH:" & TxtPathPut.Text.ToString)
                cWrite.WriteLine("EXPIMP_USER:" & CmbUser.Text.ToString)
                cWrite.WriteLine("EXPIMP_FILE:" & TxtEXPFile.Text.ToString)
                cWrite.WriteLine("EXPIMP_CHKFULL:" & ChkFull.Checked.ToString)
                cWrite.WriteLine("EXPIMP_CHKDIRECT:" & ChkDirect.Checked.ToString)
                cWrite.WriteLine("EXPIMP_CONSISTENT:" & ChkConsistent.Checked.ToString)
                cWrite.WriteLine("EXPIMP_COMPRESS:" & ChkCompress.Checked.ToString)
                cWrite.WriteLine("EXPIMP_CHKOWNER:" & ChkOwner.Checked.ToString)
                cWrite.WriteLine("EXPIMP_OWNER:" & CmbOwner.Text.ToString)
                cWrite.WriteLine("EXPIMP_CHKTABLESPACE:" & ChkTableSpace.Checked.ToString)
                cWrite.WriteLine("EXPIMP_CHKLOGFILE:" & Chklog.Checked.ToString)
                cWrite.WriteLine("EXPIMP_LOGFILE:" & TxtLogFile.Text.ToString)
            Catch ex As Exception
            Finally
                cWrite.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Derives the log file name from the export file name and may also append .dmp to the export
    ''' name itself. Examples: "scott" becomes "scott.dmp" with the log "scott.dmp.log"; "scott.dmp"
    ''' stays as is with the log "scott.dmp.log". An empty export name clears the log name.
    ''' </summary>
    Private Sub SetLogFileName()
        Dim strFile As String = ""
        Dim strExtend As String = ""
        If IsNull(TxtEXPFile.Text, True) = True Then
        Else
            strFile = TxtEXPFile.Text
            strExtend = pGetFileName2ExtendName(strFile)
            If LCase(strExtend) = "dmp" Then
                strFile = strFile & ".log"
            Else
                TxtEXPFile.Text = TxtEXPFile.Text & ".dmp"
                strFile = strFile & ".dmp.log"
            End If
        End If
        TxtLogFile.Text = strFile
    End Sub

    ''' <summary>
    ''' Checks the required fields in a fixed order, reports only the first problem, and moves focus
    ''' to that control. On success it makes sure the export file name ends in .dmp.
    ''' </summary>
    Private Function ChkFormEXP() As eRetCode
        ChkFormEXP = eRetCode.ok
        Dim strMsg As String = ""
        Dim strFile As String = ""

        If IsNull(CmbUser.Text, True) = True Then
            strMsg = "エクスポート時のユーザーが未設定です."
            CmbUser.Focus()
        ElseIf IsNull(TxtPassWord.Text, True) = True Then
            strMsg = "エクスポート時のパスワードが未設定です."
            TxtPassWord.Focus()
        ElseIf IsNull(TxtPathPut.Text, True) = True Then
            strMsg = "出力フォルダが未設定です."
            TxtPathPut.Focus()
        ElseIf IsNull(TxtEXPFile.Text, True) = True Then
            strMsg = "エクスポートファイルが未設定です."
            TxtEXPFile.Focus()
        ElseIf pIsNumeric(TxtBuffer.Text) = False And IsNull(TxtBuffer.Text, True) = False Then
            strMsg = "Bufferに数字以外が設定されています."
            TxtBuffer.Focus()
        ElseIf ChkOwner.Checked = True And IsNull(CmbOwner.Text, True) = True Then
            strMsg = "エクスポート指定ユーザーが未設定です."
            CmbOwner.Focus()
        ElseIf ChkTableSpace.Checked = True And LstTableSpace.CheckedItems.Count = 0 Then
            strMsg = "エクスポート指定TableSpaceが未設定です."
            LstTableSpace.Focus()
        End If
        If strMsg <> "" Then
            MsgBox(strMsg, vbOKOnly + vbCritical, "確認")
            ChkFormEXP = eRetCode.failed
            Exit Function
        Else
            strFile = ""
            strMsg = ""
            strFile = Trim(TxtEXPFile.Text)
            ' A name without a dot gets .dmp appended. A name with a different extension keeps it
            ' and gains .dmp as well: "scott" becomes "scott.dmp", and "scott.txt" becomes
            ' "scott.txt.dmp".
            If InStr(strFile, ".") = 0 Then
                TxtEXPFile.Text = Trim(TxtEXPFile.Text) & ".dmp"
            Else
                strMsg = LCase(pGetFileName2ExtendName(strFile))
                If strMsg = "dmp" Then
                Else
                    TxtEXPFile.Text = Trim(TxtEXPFile.Text) & ".dmp"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Both output files are named after the full dump path. For example, folder C:\exp with file
    ''' scott.dmp yields C:\exp\scott.dmp.bat and C:\exp\scott.dmp.txt. bolError stops the later
    ''' steps after the first failure, and strMsg then holds that failure's text for the final
    ''' message.
    ''' </summary>
    Private Function CreateExpBatFile() As eRetCode
        CreateExpBatFile = eRetCode.failed
        Dim strFile As String = ""
        Dim strPathFile As String = pAdd_PathFile(TxtPathPut.Text, TxtEXPFile.Text)
        Dim strBatPathFile As String = ""
        Dim strExpParPathFile As String = ""
        Dim strMsg As String = ""
        Dim bolError As Boolean = False
        Dim strConsole As String = ""
        Dim sWrite As StreamWriter = Nothing

        strBatPathFile = strPathFile & ".bat"
        strExpParPathFile = strPathFile & ".txt"

        '既にBatchFileがある場合消して作る
        If File.Exists(strBatPathFile) = True Then
            strMsg = "バッチファイルが存在します."
            strMsg = strMsg & vbCrLf & "再作成しますか?"
            pRetMsgBox = MsgBox(strMsg, vbQuestion + vbYesNo, "確認")
            ' Declining the overwrite returns failed without showing a further message.
            If pRetMsgBox = vbNo Then Exit Function
            Try
                File.Delete(strBatPathFile)
            Catch ex As Exception
                strMsg = "ファイル削除に失敗しました."
                strMsg = strMsg & " " & strBatPathFile
                strMsg = strMsg & " " & ex.Message
                strMsg = strMsg & "のエラーがありました."
                bolError = True
            End Try
        End If

        ' An old parameter file is replaced without asking, because it is regenerated together
        ' with the batch file.
        If File.Exists(strExpParPathFile) = True Then
            Try
                File.Delete(strExpParPathFile)
            Catch ex As Exception
                strMsg = "ファイル削除に失敗しました."
                strMsg = strMsg & " " & strExpParPathFile
                strMsg = strMsg & " " & ex.Message
                strMsg = strMsg & "のエラーがありました."
                bolError = True
            End Try
        End If

        If bolError = False Then
            Try
                ' Writing the batch file with False overwrites any leftover content, after the
                ' delete above.
                sWrite = New StreamWriter(strBatPathFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                sWrite.WriteLine("REM EXPバッチファイル")
                sWrite.WriteLine("REM ユーザー:" & CmbUser.Text)
                sWrite.WriteLine("REM 接続先  :" & lblTns.Text)
                sWrite.WriteLine("ECHO Oracle Exportを実行します.")

                'exp UserName/Password@TnsName parfile=ParFileName
                strConsole = "exp " & CmbUser.Text & "/" & TxtPassWord.Text & "@" & lblTns.Text & " parfile=""" & strExpParPathFile & """"
                ' The user, password and connect identifier go on the command line. All other
                ' options are read by exp from the parfile, which is quoted so that paths
                ' containing spaces stay one argument.
                sWrite.WriteLine(strConsole)
                sWrite.Close()
            Catch ex As Exception
                strMsg = "Expバッチファイル作成に失敗しました."
                strMsg = strMsg & vbCrLf & " " & ex.Message
                strMsg = strMsg & "のエラーがありました."
                bolError = True
            End Try
        End If

        'パラメータファイル作成
        If bolError = False Then
            Try
                sWrite = New StreamWriter(strExpParPathFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                ' The parameter text is built in memory first and written in one WriteLine call.
                strFile = CreateExpParFile()
                sWrite.WriteLine(strFile)
                sWrite.Close()
            Catch ex As Exception
                strMsg = "Exp定義ファイル作成に失敗しました."
                strMsg = strMsg & vbCrLf & " " & ex.Message
                strMsg = strMsg & "のエラーがありました."
                bolError = True
            End Try
        End If

        If bolError = False Then
            strMsg = "所定の場所にExpバッチファイルを作成しました."
            MsgBox(strMsg, vbOKOnly + vbInformation, "確認")
            CreateExpBatFile = eRetCode.ok
        Else
            MsgBox(strMsg, vbCritical, "確認")
        End If

    End Function

    ''' <summary>
    ''' Builds the exp parameter file text as CRLF-separated key=value lines, starting with file and
    ''' optionally log. Both are joined to the output folder.
    ''' </summary>
    Private Function CreateExpParFile() As String
        Dim strFile As String = ""
        Dim I As Integer = 0

        strFile = "file=" & pAdd_PathFile(TxtPathPut.Text, TxtEXPFile.Text)
        If Chklog.Checked = True Then
            strFile = strFile & vbCrLf & "log=" & pAdd_PathFile(TxtPathPut.Text, TxtLogFile.Text)
        End If
        ' TxtBuffer is taken as megabytes. For example, 4 becomes buffer=4194304 (4 × 1024 ×
        ' 1024). Zero, blank or negative values omit the line.
        If pIn2Number(TxtBuffer.Text) > 0 Then
            strFile = strFile & vbCrLf & "buffer=" & pIn2Number(TxtBuffer.Text) * (1024 * 1024)
        End If

        ' Only one export mode is written, in priority order: FULL, then owner, then tablespaces.
        ' Later ticked modes are ignored when an earlier one is ticked.
        If ChkFull.Checked = True Then
            strFile = strFile & vbCrLf & "FULL=Y"
        ElseIf ChkOwner.Checked = True Then
            strFile = strFile & vbCrLf & "owner=" & CmbOwner.Text
        ElseIf ChkTableSpace.Checked = True Then
            ' Checked tablespaces are comma-joined inside parentheses. For example, USERS and
            ' TOOLS give "tablespaces=(USERS,TOOLS )".
            strFile = strFile & vbCrLf & "tablespaces=("
            For I = 0 To LstTableSpace.CheckedItems.Count - 1
                If I = 0 Then
                    strFile = strFile & LstTableSpace.CheckedItems(I).ToString
                Else
                    strFile = strFile & "," & LstTableSpace.CheckedItems(I).ToString
                End If
            Next I
            strFile = strFile & " )"
        End If

        ' These flags are independent of the mode and are appended after it only when ticked;
        ' unticked flags are not written at all.
        If ChkDirect.Checked = True Then strFile = strFile & vbCrLf & "DIRECT=Y"
        If ChkConsistent.Checked = True Then strFile = strFile & vbCrLf & "CONSISTENT=Y"
        If ChkCompress.Checked = True Then strFile = strFile & vbCrLf & "COMPRESS=Y"

        CreateExpParFile = strFile
    End Function

    ''' <summary>
    ''' Each of these CheckedChanged handlers highlights a ticked option in light green and restores
    ''' the form's background color when it is unticked. They also fire when a checkbox is set while
    ''' the saved settings are restored.
    ''' </summary>
    Private Sub ChkFull_CheckedChanged(sender As Object, e As EventArgs) Handles ChkFull.CheckedChanged
        If ChkFull.Checked = False Then
            ChkFull.BackColor = BackColor
        Else
            ChkFull.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkDirect_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDirect.CheckedChanged
        If ChkDirect.Checked = False Then
            ChkDirect.BackColor = BackColor
        Else
            ChkDirect.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkConsistent_CheckedChanged(sender As Object, e As EventArgs) Handles ChkConsistent.CheckedChanged
        If ChkConsistent.Checked = False Then
            ChkConsistent.BackColor = BackColor
        Else
            ChkConsistent.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkCompress_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCompress.CheckedChanged
        If ChkCompress.Checked = False Then
            ChkCompress.BackColor = BackColor
        Else
            ChkCompress.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkTableSpace_CheckedChanged(sender As Object, e As EventArgs) Handles ChkTableSpace.CheckedChanged
        If ChkTableSpace.Checked = False Then
            ChkTableSpace.BackColor = BackColor
        Else
            ChkTableSpace.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub Chklog_CheckedChanged(sender As Object, e As EventArgs) Handles Chklog.CheckedChanged
        If Chklog.Checked = False Then
            Chklog.BackColor = BackColor
        Else
            Chklog.BackColor = Color.LightGreen
        End If
    End Sub
End Class
