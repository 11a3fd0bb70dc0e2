' Exports the DDL of the connected user's Oracle objects as one .sql file per object, into a
' folder chosen on this form. On Load and Shown the form restores its settings, first through
' basCommForm and then from its own ini file via GetSaveFormSetting, and FormClosed saves them the
' same two ways. CmdStart checks the connection and validates the form with ChkForm, then runs
' PutSource on the UI thread. PutSource lists the objects with GetObjectType2tList, fetches each
' object's DDL, writes it with PutSource2File and logs progress to lstLog through AddLog. The busy
' flag mbolEvents blocks re-entry into the button handlers while Application.DoEvents pumps
' messages, and mbolStop lets the Stop button end the loop early.
Imports Oracle.ManagedDataAccess.Client
Imports System.IO


Public Class frmSourcePut

    Private mRetval As Integer = 0
    Private mActiveForm As Boolean = False
    ''' <summary>
    ''' Busy flag shared by the button handlers. Each handler exits at once if it is set, and sets
    ''' it for the duration of its work. Because Application.DoEvents runs during an export, this
    ''' keeps a second click from starting a second action. CmdStop_Click does not check this flag,
    ''' so it still responds during an export.
    ''' </summary>
    Private mbolEvents As Boolean = False

    ''' <summary>
    ''' Cleared by CmdStart_Click before each run and set by CmdStop_Click. PutSource checks it once
    ''' per object at the top of its loop, so the object already in progress is finished before the
    ''' stop takes effect.
    ''' </summary>
    Private mbolStop As Boolean = False

    'エラーメッセージprefix用
    Private Const mERR_MSG_HEADER As String = "  ×:"


    ''' <summary>
    ''' Object情報用構造体
    '''     ・object名
    '''     ・type
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure minfObject
        ''' <summary>
        ''' Filled from USER_OBJECTS by GetObjectType2tList, with OBJECT_NAME in Name and
        ''' OBJECT_TYPE in Type. PutSource uses Type as the file-name prefix and as the per-type
        ''' folder name, so a type such as PACKAGE BODY keeps its space in both.
        ''' </summary>
        Dim Name As String
        Dim Type As String
    End Structure

    ''' <summary>
    ''' Form クロース
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSourcePut_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Settings are saved only here, when the form closes. The general save through basCommForm
        ' runs first, then this form's own ini file is written. Load and Shown read them back in
        ' the same two stages.
        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, True, False, True, False, False, False, False, False)

        '画面１０１項目
        Call GetSaveFormSetting(basComm.eGetSave.eSave)

    End Sub

    ''' <summary>
    ''' Form Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSourcePut_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '画面項目取得
        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, False, False, True, False, False, False, False, False)

        ' The message label stays visible from Load until the end of Shown, covering the time the
        ' ini settings are being read.
        Me.lblMessage.Visible = True

        ' The Stop button is hidden and placed exactly over the Start button. When a run begins it
        ' is shown on top, so the same spot on the form acts as Stop until PutSource hides it
        ' again.
        Me.CmdStop.Visible = False
        Me.CmdStop.Left = Me.CmdStart.Left
        Me.CmdStop.Top = Me.CmdStart.Top
        Me.CmdStop.BringToFront()


    End Sub

    ''' <summary>
    '''出力先フォルダ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdDeskTop_Click(sender As Object, e As EventArgs) Handles CmdDeskTop.Click
        ' Same re-entry guard as every other button handler; the flag is cleared again at the end
        ' of the handler.
        If Me.mbolEvents Then Exit Sub

        '処理中
        Me.mbolEvents = True

        '出力先フォルダ選択
        Me.TxtPathPut.Text = basFile.pAdd_PathFile(basFile.pGetPath2DeskTop, My.Forms.frmTables.TxtUser.Text)

        '処理中
        Me.mbolEvents = False
    End Sub


    ''' <summary>
    ''' 出力先フォルダ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdApp_Click(sender As Object, e As EventArgs) Handles CmdApp.Click
        If Me.mbolEvents Then Exit Sub

        '処理中
        Me.mbolEvents = True

        ' The desktop, application and user buttons all build the path as a base folder plus a
        ' subfolder named after the user text on frmTables. Only the base differs, and none of
        ' them creates the folder, so ChkForm rejects the path until the folder exists.
        Me.TxtPathPut.Text = basFile.pAdd_PathFile(basFile.pAppPath, My.Forms.frmTables.TxtUser.Text)

        '処理中
        Me.mbolEvents = False
    End Sub

    ''' <summary>
    ''' 出力先フォルダ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdUser_Click(sender As Object, e As EventArgs) Handles CmdUser.Click
        If Me.mbolEvents Then Exit Sub

        '処理中
        Me.mbolEvents = True

        ' Same base-plus-user-name pattern as the other two path buttons, using a different base
        ' folder.
        Me.TxtPathPut.Text = basFile.pAdd_PathFile(basFile.pGetPath2GalratecAppExeRoute, My.Forms.frmTables.TxtUser.Text)

        '処理中
        Me.mbolEvents = False
    End Sub

    ''' <summary>
    ''' 出力先フォルダ選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdRef_Click(sender As Object, e As EventArgs) Handles CmdRef.Click
        Dim strPath As String

        If Me.mbolEvents Then Exit Sub

        '処理中
        Me.mbolEvents = True

        ' An empty or null result, such as a cancelled dialog, leaves the current path unchanged.
        strPath = basFileForm.pOpenFolderDialog("フォルダを選択して下さい.", "", False)
        If basComm.IsNull(strPath, True) Then
        Else
            Me.TxtPathPut.Text = strPath
        End If

        '処理中
        Me.mbolEvents = False
    End Sub

    ''' <summary>
    '''閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click

        ' Closing raises FormClosed, which saves the settings.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Form Show
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    '''<remarks></remarks>
    Private Sub frmSourcePut_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Lets the form finish painting before the wait cursor is shown and the ini file is read.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        '画面１０１項目
        Call GetSaveFormSetting(basComm.eGetSave.eGet)

        ' The settings are now restored, so the loading message is hidden.
        Me.lblMessage.Visible = False

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' 出力処理スタート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdStart_Click(sender As Object, e As EventArgs) Handles CmdStart.Click

        ' The connection is checked before the busy flag is taken, so an early exit here never
        ' leaves mbolEvents set.
        If basOracleTool.pbolOraConn = basComm.eRetCode.failed Then
            Exit Sub
        End If

        If Me.mbolEvents Then
            Exit Sub
        End If
        Me.mbolEvents = True

        ' ChkForm shows its own message box on failure, so nothing more is needed here in that
        ' case.
        basComm.pRetVal = ChkForm()
        If basComm.pRetVal = basComm.eRetCode.failed Then
        Else
            ' Clears any Stop click left over from an earlier run so the new run is not cancelled
            ' at its first object.
            mbolStop = False

            Me.CmdStop.Visible = True
            Me.CmdStop.BringToFront()

            ' Runs synchronously on the UI thread. mbolEvents stays True throughout, so only
            ' CmdStop reacts to clicks made during the export.
            PutSource()
        End If
        Me.mbolEvents = False
    End Sub

    ''' <summary>
    ''' 出力フォルダを開く
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdOpenPutPath_Click(sender As Object, e As EventArgs) Handles CmdOpenPutPath.Click
        Dim strMSG As String

        If Me.mbolEvents Then Exit Sub
        Me.mbolEvents = True

        ' An empty path only shows a message. A path that does not exist yet is created before
        ' Explorer opens it, whereas ChkForm refuses a missing folder instead of creating it.
        If basComm.IsNull(Me.TxtPathPut.Text, True) Then
            strMSG = "出力先フォルダが未設定です."
            Call MsgBox(strMSG, MsgBoxStyle.Critical, "確認")
        Else
            If IO.Directory.Exists(Me.TxtPathPut.Text) = False Then
                Call basFile.pCreatePath(Me.TxtPathPut.Text)
            End If

            Call basFile.pOpenExplorer(Me.TxtPathPut.Text)

        End If

        Me.mbolEvents = False
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkForm() As basComm.eRetCode
        ' The checks run in order and stop at the first failure, so at most one message is shown.
        ' An empty strMSG means every check passed.
        Dim strMSG As String = ""
        Dim RtnObject As basComm.eRetCode = basComm.eRetCode.ok

        '項目風ンチェック
        If basComm.IsNull(Me.TxtPathPut.Text, True) Then
            strMSG = "出力先パス名が未設定です."
        ElseIf IO.Directory.Exists(Me.TxtPathPut.Text) = False Then
            ' PutSource creates only its date or time subfolder, so the base output folder must
            ' already exist here.
            strMSG = "出力先パスが存在しません."
        ElseIf Me.ChkObjectTable.Checked = False And _
            Me.ChkObjectIndex.Checked = False And _
            Me.ChkObjectView.Checked = False And _
            Me.ChkObjectProcedure.Checked = False And _
            Me.ChkObjectFunction.Checked = False And _
            Me.ChkObjectPakage.Checked = False And _
            Me.ChkObjectPakageBody.Checked = False And _
            Me.ChkObjectTrigger.Checked = False And _
            Me.ChkObjectSequence.Checked = False And _
            Me.ChkObjectSynonym.Checked = False And _
            Me.ChkObjectConstraint.Checked = False And _
            Me.ChkObjectDataBaseLink.Checked = False Then
            ' At least one object-type box must be ticked, because GetObjectType2tList builds its
            ' WHERE clause only from these boxes. The folder and file-prefix options do not count
            ' toward this check.
            strMSG = "出力オブジェクトが未設定です."
        End If

        ' Any message set above turns the result into failed after the user has seen it.
        If Not basComm.IsNull(strMSG, True) Then
            Call MsgBox(strMSG, MsgBoxStyle.Critical, "確認")
            RtnObject = basComm.eRetCode.failed
        End If

        Return RtnObject

    End Function

    ''' <summary>
    ''' foramの項目を設定項目ファイル()に保存
    ''' </summary>
    ''' <param name="bolGet"></param>
    ''' <remarks></remarks>
    Private Sub GetSaveFormSetting(bolGet As basComm.eGetSave)
        ' The ini file lives in the roaming app-data folder and is named from the form's Name plus
        ' "_setting.ini". Get reads each "KEY:value" line back onto the controls, and Save
        ' rewrites the whole file.
        Dim strFile As String = ""
        Dim strPathDir As String = ""
        Dim str As String = ""
        Dim strItem As String = ""
        Dim Pos As Integer = 0
        Dim strData As String = ""

        Dim dblData As Double = 0
        Dim vntData As Boolean = False

        '----------------------------------------------
        '処理区分
        '----------------------------------------------
        'データファイルPATHの生成
        strPathDir = basFile.pGetPath2AppDataRoamingGalratecAppExeRoute()

        'データファイル名の生成
        strFile = basFile.pAdd_PathFile(strPathDir, Me.Name & "_setting.ini")

        ' eGet with no file yet does nothing, so the controls keep their designer values on first
        ' use.
        If bolGet = basComm.eGetSave.eGet Then
            If System.IO.File.Exists(strFile) = False Then
            Else
                ' Read and write both use Shift-JIS, and they must match for a non-ASCII path to
                ' survive the round trip.
                Dim objFile As New System.IO.StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-JIS"))

                Try
                    '全行をファイル終端まで繰り返しメモリに読み込む
                    Do
                        ' ReadLine returns Nothing at end of file. In VB, Nothing = "" is True, so
                        ' that last pass falls into the empty branch, and the Loop While test then
                        ' ends the loop.
                        str = objFile.ReadLine()
                        If str = "" Then
                        Else
                            ' The split is at the first colon, and the key keeps that colon. For
                            ' "PATH_SOURCE:C:\out", Pos is 12, strItem is "PATH_SOURCE:" and
                            ' strData is "C:\out", so a drive colon stays in the value.
                            Pos = InStr(str, ":")
                            If Pos > 0 Then
                                strItem = Mid(str, 1, Pos)
                                strData = Mid(str, Pos + 1)
                                dblData = basComm.pIn2Numeric(strData)
                                ' Boolean.ToString writes "True" or "False". Any value other than
                                ' a case-insensitive TRUE reads as False.
                                If UCase(strData) = "TRUE" Then
                                    vntData = True
                                Else
                                    vntData = False
                                End If

                                ' Keys must match the Save branch exactly, colon included. Unknown
                                ' keys are ignored, and so are the dash separator lines, since
                                ' they have no colon and fail the Pos > 0 test.
                                Select Case strItem
                                    Case "PATH_SOURCE:"
                                        Me.TxtPathPut.Text = strData
                                    Case "WHEREPUTNONE:"
                                        ' These three are option buttons, so checking one unchecks
                                        ' the others in the same container. The final state
                                        ' depends on the values read in file order.
                                        Me.OptPathNONE.Checked = vntData
                                    Case "WHEREPUTDAY:"
                                        Me.OptPathYMD.Checked = vntData
                                    Case "WHEREPUTDAYTIME:"
                                        Me.OptPathYMDTIME.Checked = vntData
                                    Case "CHK_TABLE:"
                                        Me.ChkObjectTable.Checked = vntData
                                    Case "CHK_INDEX:"
                                        Me.ChkObjectIndex.Checked = vntData
                                    Case "CHK_VIEW:"
                                        Me.ChkObjectView.Checked = vntData
                                    Case "CHK_PROC:"
                                        Me.ChkObjectProcedure.Checked = vntData
                                    Case "CHK_FUNC:"
                                        Me.ChkObjectFunction.Checked = vntData
                                    Case "CHK_PACK:"
                                        Me.ChkObjectPakage.Checked = vntData
                                    Case "CHK_PACKBODY:"
                                        Me.ChkObjectPakageBody.Checked = vntData
                                    Case "CHK_TRIGGER:"
                                        Me.ChkObjectTrigger.Checked = vntData
                                    Case "CHK_SEQUENCE:"
                                        Me.ChkObjectSequence.Checked = vntData
                                    Case "CHK_SYNONYM:"
                                        Me.ChkObjectSynonym.Checked = vntData
                                    Case "CHK_CONSTRAINT:"
                                        Me.ChkObjectConstraint.Checked = vntData
                                    Case "CHK_DATABASELINK:"
                                        Me.ChkObjectDataBaseLink.Checked = vntData
                                    Case "CHK_PATHOBJECT:"
                                        Me.ChkObectPath.Checked = vntData
                                    Case "CHK_FILEHEADER:"
                                        ' Setting Checked here raises each box's CheckedChanged
                                        ' handler when the value changes, so the restored state
                                        ' also gets its highlight color.
                                        Me.ChkFileHader.Checked = vntData
                                End Select
                            End If
                        End If
                    Loop While str IsNot Nothing

                Catch ex As Exception
                Finally
                    '開いたファイルをクローズします
                    objFile.Close()

                End Try

            End If
        Else
            ' Save branch: the file is rebuilt from scratch with the current control values.
            Dim objFile As System.IO.StreamWriter

            '古いファイルが存在する場合、ファイル削除
            If System.IO.File.Exists(strFile) Then
                System.IO.File.Delete(strFile)
            End If

            ' A missing folder is not created here, so this assumes the folder returned by basFile
            ' already exists.
            objFile = New System.IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            Try
                ' The dash lines contain no colon, so the reader skips them.
                objFile.WriteLine("-----------------------------------")
                objFile.WriteLine("PATH_SOURCE:" & Me.TxtPathPut.Text.ToString)
                objFile.WriteLine("WHEREPUTNONE:" & Me.OptPathNONE.Checked.ToString)
                objFile.WriteLine("WHEREPUTDAY:" & Me.OptPathYMD.Checked.ToString)
                objFile.WriteLine("WHEREPUTDAYTIME:" & Me.OptPathYMDTIME.Checked.ToString)
                objFile.WriteLine("CHK_TABLE:" & Me.ChkObjectTable.Checked.ToString)
                objFile.WriteLine("CHK_INDEX:" & Me.ChkObjectIndex.Checked.ToString)
                objFile.WriteLine("CHK_VIEW:" & Me.ChkObjectView.Checked.ToString)
                objFile.WriteLine("CHK_PROC:" & Me.ChkObjectProcedure.Checked.ToString)
                objFile.WriteLine("CHK_FUNC:" & Me.ChkObjectFunction.Checked.ToString)
                objFile.WriteLine("CHK_PACK:" & Me.ChkObjectPakage.Checked.ToString)
                objFile.WriteLine("CHK_PACKBODY:" & Me.ChkObjectPakageBody.Checked.ToString)
                objFile.WriteLine("CHK_TRIGGER:" & Me.ChkObjectTrigger.Checked.ToString)
                objFile.WriteLine("CHK_SEQUENCE:" & Me.ChkObjectSequence.Checked.ToString)
                objFile.WriteLine("CHK_SYNONYM:" & Me.ChkObjectSynonym.Checked.ToString)
                objFile.WriteLine("CHK_CONSTRAINT:" & Me.ChkObjectConstraint.Checked.ToString)
                objFile.WriteLine("CHK_DATABASELINK:" & Me.ChkObjectDataBaseLink.Checked.ToString)
                objFile.WriteLine("CHK_PATHOBJECT:" & Me.ChkObectPath.Checked.ToString)
                objFile.WriteLine("CHK_FILEHEADER:" & Me.ChkFileHader.Checked.ToString)
                objFile.WriteLine("-----------------------------------")
            Catch ex As Exception
            Finally
                '開いたファイルをクローズします
                objFile.Close()

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Souce出力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PutSource()
        Dim i As Integer = 0
        Dim strSource As String = ""
        ' The base path is read once, so edits made to the text box during the run have no effect
        ' on it.
        Dim strPathPut As String = Me.TxtPathPut.Text
        Dim strPathObject As String = ""
        Dim rList() As minfObject
        Dim strObject As String = ""
        Dim strFileName As String = ""
        Dim bolErr As Boolean = False
        Dim strObjectOld As String = ""
        Dim iCount As Integer = 0
        ' lngCount counts every object across all types, while iCount counts objects within the
        ' current type only. Both count objects visited, not files written.
        Dim lngCount As Integer = 0

        Cursor.Current = Cursors.WaitCursor

        ' Start with a one-element array; GetObjectType2tList resets and refills it anyway.
        ReDim rList(0)

        '一覧クリア
        Me.lstLog.Items.Clear()

        '画面活性化前に実施
        Call basCommForm.pEnabledCommandBoutton(Me, False, False, True)

        '出力先フォルダ
        If Me.OptPathYMD.Checked Then
            ' Optional subfolder under the base path: yyyyMMdd gives 8 digits and yyyyMMddHHmm
            ' gives 12. Two runs in the same minute with the time option write into the same
            ' folder.
            strPathPut = basFile.pAdd_PathFile(strPathPut, Format(Now, "yyyyMMdd"))
        ElseIf Me.OptPathYMDTIME.Checked Then
            strPathPut = basFile.pAdd_PathFile(strPathPut, Format(Now, "yyyyMMddHHmm"))
        End If
        ' Unlike ChkForm's check of the base folder, the dated subfolder is created here when
        ' missing.
        If System.IO.Directory.Exists(strPathPut) = False Then
            Call basFile.pCreatePath(strPathPut)
        End If

        '出力開始
        Call AddLog("---処理開始---")

        ' Shows the progress label and enables the Stop button. DoEvents makes both visible before
        ' the object query runs.
        Me.lblMessage.Text = "出力処理中です..."
        Me.lblMessage.Visible = True
        Me.CmdStop.Enabled = True
        Me.CmdStop.Visible = True
        Application.DoEvents()


        'Object一覧取得
        Me.lblStatus.Text = "Object情報取得中です..."
        Application.DoEvents()
        ' A failed result covers both "no rows" and "query error", because rMsg is not passed in,
        ' and both cases produce the same log line.
        basComm.pRetVal = GetObjectType2tList(rList)
        If basComm.pRetVal = basComm.eRetCode.failed Then
            Call AddLog("Objectが存在しませんでした.")
        Else
            ' The element count is UBound + 1, as noted on GetObjectType2tList.
            Call AddLog("対象が " & Format(UBound(rList) + 1, "#,##0") & " 件あります.")

            For i = 0 To UBound(rList)
                iCount = iCount + 1
                lngCount = lngCount + 1

                Application.DoEvents()
                ' Polled after DoEvents so that a pending Stop click has already run and set the
                ' flag.
                If mbolStop Then
                    Call AddLog("中止しました.")
                    Exit For
                End If

                'pathの設定
                bolErr = False
                ' This relies on the ORDER BY OBJECT_TYPE in the query, so each type forms one
                ' unbroken run. For TABLE, TABLE, VIEW: at the VIEW row iCount is 3, the log
                ' reports 2 for TABLE, and iCount restarts at 1.
                If strObjectOld <> rList(i).Type Then
                    If Not basComm.IsNull(strObjectOld, True) Then
                        ' The count is iCount - 1 because iCount has already been increased for
                        ' the first object of the new type.
                        Call AddLog("     " & (iCount - 1) & " 件出力しました.")
                        iCount = 1
                    End If
                    Call AddLog(" " & rList(i).Type & " を出力中です...")
                    strObjectOld = rList(i).Type
                End If
                Me.lblStatus.Text = rList(i).Type & " " & rList(i).Name & " 出力中です..."
                Application.DoEvents()

                'sql取得
                strSource = basOracleODP.pODPGetObjectDDL(basOracleTool.pOraConn, rList(i).Name)
                ' An empty DDL result is logged as a failure and no file is written for that
                ' object.
                If basComm.IsNull(strSource, True) Then
                    Call AddLog(mERR_MSG_HEADER & rList(i).Type & rList(i).Name & "取得失敗しました.")
                Else
                    'pathの設定
                    If Me.ChkFileHader.Checked Then
                        ' With the prefix option, TABLE and EMP become "TABLE_EMP.sql"; without
                        ' it, the file is "EMP.sql". Without the prefix, objects of different
                        ' types that share a name also share a file in the flat layout.
                        strFileName = rList(i).Type & "_" & rList(i).Name & ".sql"
                    Else
                        strFileName = rList(i).Name & ".sql"
                    End If
                    ' The flat layout puts every file directly in the output folder. The per-type
                    ' layout adds one subfolder per OBJECT_TYPE.
                    If Not Me.ChkObectPath.Checked Then
                        strFileName = basFile.pAdd_PathFile(strPathPut, strFileName)
                    Else
                        strPathObject = basFile.pAdd_PathFile(strPathPut, rList(i).Type)
                        If System.IO.Directory.Exists(strPathObject) = False Then
                            ' A folder-creation failure skips only this object's file. bolErr is
                            ' reset at the top of the next pass, so the loop continues with the
                            ' next object.
                            Try
                                System.IO.Directory.CreateDirectory(strPathObject)
                            Catch ex As Exception
                                Call AddLog("  ×:フォルダ作成に失敗しました." & strPathObject)
                                bolErr = True
                            End Try
                        End If

                        strFileName = basFile.pAdd_PathFile(strPathObject, strFileName)
                    End If

                    '出力
                    If Not bolErr Then
                        ' The result of PutSource2File is not checked here, because it already
                        ' logs its own failure.
                        Call PutSource2File(rList(i).Type, strFileName, rList(i).Name, strSource)
                    End If

                End If
            Next

            '出力完了
            Call AddLog("     " & iCount & " 件出力しました.")

            ' A blank line separates the per-type counts from the grand total.
            Call AddLog("")
            ' lngCount includes objects whose DDL fetch failed, and the object that was current
            ' when Stop was clicked.
            Call AddLog(" 合計" & lngCount & " 件出力しました.")

        End If

        ' Returns the form to its idle state. The Stop button is hidden again so the Start button
        ' beneath it is reachable.
        Me.lblMessage.Visible = False
        Me.CmdStop.Visible = False
        Application.DoEvents()

        Cursor.Current = Cursors.Default

        ' Clears the per-object status text left over from the loop.
        Me.lblStatus.Text = ""

        '画面活性化
        Call basCommForm.pEnabledCommandBoutton(Me, True, False, True)

    End Sub

    ''' <summary>
    ''' Log表示
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <remarks></remarks>
    Private Sub AddLog(strMsg As String)
        ' Selecting the last item scrolls the list so the newest line is visible. DoEvents
        ' repaints the list and also lets queued clicks such as Stop run, so every log line is a
        ' point where mbolStop can change.
        Me.lstLog.Items.Add(strMsg)
        Me.lstLog.SelectedIndex = Me.lstLog.Items.Count - 1
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Souce出力
    ''' </summary>
    ''' <param name="strType"></param>
    ''' <param name="strFile"></param>
    ''' <param name="strObjectName"></param>
    ''' <param name="strSoruce"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PutSource2File(ByVal strType As String, ByVal strFile As String, strObjectName As String, _
                                                                    strSoruce As String) As basComm.eRetCode
        ' Deletes any existing file and then writes the DDL. If the delete fails, the function
        ' logs and returns failed without writing. Errors raised while writing are caught, so the
        ' result reflects only the delete step.
        Dim RtnObject As basComm.eRetCode = basComm.eRetCode.ok
        Dim objFile As System.IO.StreamWriter

        If System.IO.File.Exists(strFile) Then
            Try
                '古いファイルが存在する場合、ファイル削除
                System.IO.File.Delete(strFile)
            Catch ex As Exception
                Call AddLog(mERR_MSG_HEADER & strType & "_" & strObjectName & "ファイル作成しました.")
                Return basComm.eRetCode.failed
            End Try
        End If

        ' The same Shift-JIS encoding as the settings file. With append set to False, any file
        ' left in place would be overwritten.
        objFile = New System.IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

        Try
            ' WriteLine adds a line break after the DDL text.
            objFile.WriteLine(strSoruce)
        Catch ex As Exception
        Finally
            '開いたファイルをクローズします
            objFile.Close()
        End Try

        Return RtnObject
    End Function

    ''' <summary>
    ''' ユーザーテーブル一覧を取得する
    ''' </summary>
    ''' <param name="rList"></param>
    ''' <param name="rMsg"></param>
    ''' <returns>eRet.OK:処理成功,
    ''' eRet.failed:</returns>
    ''' <remarks>件数 = UBound(rList) + 1</remarks>
    Private Function GetObjectType2tList(ByRef rList() As minfObject, Optional ByRef rMsg As String = "") As basComm.eRetCode
        ' Stays failed unless at least one row is read. A query error therefore also returns
        ' failed, with the details in rMsg.
        Dim RtnObject As basComm.eRetCode = basComm.eRetCode.failed
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        ' A value of -1 means no rows yet. Each row increases it, so the final value equals
        ' UBound(rList).
        Dim FileIndex As Integer = -1

        'コマンド
        Dim cmdSec As New OracleCommand
        Dim dr As OracleDataReader = Nothing

        ' Resets the array so no rows from a previous run remain. On failure the caller gets one
        ' empty element, which PutSource never reads.
        ReDim rList(0)

        '初期化
        If Me.ChkObjectTable.Checked Then
            ' Each ticked box adds one condition joined by a line break and OR. With Table and
            ' View ticked, this gives "OBJECT_TYPE = 'TABLE'" then " OR OBJECT_TYPE = 'VIEW'". The
            ' clause is never empty because ChkForm requires at least one box.
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'TABLE'"
        End If

        If Me.ChkObjectIndex.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'INDEX'"
        End If

        If Me.ChkObjectView.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'VIEW'"
        End If

        If Me.ChkObjectProcedure.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'PROCEDURE'"
        End If

        If Me.ChkObjectFunction.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'FUNCTION'"
        End If

        If Me.ChkObjectPakage.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'PACKAGE'"
        End If

        If Me.ChkObjectPakageBody.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'PACKAGE BODY'"
        End If

        If Me.ChkObjectTrigger.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'TRIGGER'"
        End If

        If Me.ChkObjectSequence.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'SEQUENCE'"
        End If

        If Me.ChkObjectSynonym.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'SYNONYM'"
        End If

        If Me.ChkObjectConstraint.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'CONSTRAINT'"
        End If

        If Me.ChkObjectDataBaseLink.Checked Then
            If strWhere <> "" Then strWhere = strWhere & vbNewLine & " OR "
            strWhere = strWhere & "OBJECT_TYPE = 'DATABASE LINK'"
        End If

        ' USER_OBJECTS lists only objects owned by the connected user, so no other schema is
        ' exported.
        strSQL = "Select OBJECT_NAME,OBJECT_TYPE From USER_OBJECTS"
        strSQL = strSQL & " Where " & strWhere
        ' The ordering is required by PutSource, which groups its log output and counts by
        ' consecutive runs of the same type.
        strSQL = strSQL & " Order by OBJECT_TYPE"

        ' Uses the shared connection that CmdStart_Click checked before starting.
        cmdSec.Connection = basOracleTool.pOraConn
        cmdSec.CommandText = strSQL

        Try
            '表の取得
            dr = cmdSec.ExecuteReader()

            ' ReDim Preserve grows the array one element per row. The first row overwrites element
            ' 0, which was left empty by the initial ReDim.
            While dr.Read()
                FileIndex = FileIndex + 1
                ReDim Preserve rList(FileIndex)
                rList(FileIndex).Name = dr("OBJECT_NAME").ToString
                rList(FileIndex).Type = dr("OBJECT_TYPE").ToString
            End While

            dr.Close()

            ' Only a non-empty result counts as success.
            If FileIndex > -1 Then
                RtnObject = basComm.eRetCode.ok
            End If

        Catch ex As Exception
            ' The message collects the driver's error text. PutSource does not pass rMsg in, so it
            ' stays local there.
            rMsg = "オブジェクト一覧の取得に失敗しました."
            rMsg = rMsg & vbNewLine & " " & ex.Message
            rMsg = rMsg & vbNewLine & "のエラーがありました."
        Finally
            ' Disposes the command in every path.
            cmdSec.Dispose()
        End Try

        Return RtnObject
    End Function

    ''' <summary>
    ''' This handler does not check mbolEvents, so it runs while PutSource holds the busy flag and
    ''' pumps messages. It only sets the flag, and PutSource sees it at its next object.
    ''' </summary>
    Private Sub CmdStop_Click(sender As Object, e As EventArgs) Handles CmdStop.Click

        mbolStop = True
        ' The button stays visible here; PutSource hides it once its loop has ended.
        Me.CmdStop.Visible = True

    End Sub



    ''' <summary>
    ''' All object-type checkbox handlers follow this pattern: a ticked box turns light green and an
    ''' unticked one returns to the form's background color. They also run when settings are
    ''' restored, so saved choices are highlighted on open.
    ''' </summary>
    Private Sub ChkObjectTable_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectTable.CheckedChanged
        If Me.ChkObjectTable.Checked = False Then
            Me.ChkObjectTable.BackColor = Me.BackColor
        Else
            Me.ChkObjectTable.BackColor = Color.LightGreen
        End If

    End Sub

    Private Sub ChkObjectIndex_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectIndex.CheckedChanged
        If Me.ChkObjectIndex.Checked = False Then
            Me.ChkObjectIndex.BackColor = Me.BackColor
        Else
            Me.ChkObjectIndex.BackColor = Color.LightGreen
        End If
    End Sub


    Private Sub ChkObjectView_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectView.CheckedChanged
        If Me.ChkObjectView.Checked = False Then
            Me.ChkObjectView.BackColor = Me.BackColor
        Else
            Me.ChkObjectView.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectProcedure_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectProcedure.CheckedChanged
        If Me.ChkObjectProcedure.Checked = False Then
            Me.ChkObjectProcedure.BackColor = Me.BackColor
        Else
            Me.ChkObjectProcedure.BackColor = Color.LightGreen
        End If
    End Sub


    Private Sub ChkObjectFunction_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectFunction.CheckedChanged
        If Me.ChkObjectFunction.Checked = False Then
            Me.ChkObjectFunction.BackColor = Me.BackColor
        Else
            Me.ChkObjectFunction.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectPakage_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectPakage.CheckedChanged
        If Me.ChkObjectPakage.Checked = False Then
            Me.ChkObjectPakage.BackColor = Me.BackColor
        Else
            Me.ChkObjectPakage.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectPakageBody_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectPakageBody.CheckedChanged
        If Me.ChkObjectPakageBody.Checked = False Then
            Me.ChkObjectPakageBody.BackColor = Me.BackColor
        Else
            Me.ChkObjectPakageBody.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectTrigger_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectTrigger.CheckedChanged
        If Me.ChkObjectTrigger.Checked = False Then
            Me.ChkObjectTrigger.BackColor = Me.BackColor
        Else
            Me.ChkObjectTrigger.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectSequence_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectSequence.CheckedChanged
        If Me.ChkObjectSequence.Checked = False Then
            Me.ChkObjectSequence.BackColor = Me.BackColor
        Else
            Me.ChkObjectSequence.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectSynonym_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectSynonym.CheckedChanged
        If Me.ChkObjectSynonym.Checked = False Then
            Me.ChkObjectSynonym.BackColor = Me.BackColor
        Else
            Me.ChkObjectSynonym.BackColor = Color.LightGreen
        End If
    End Sub


    Private Sub ChkObjectConstraint_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectConstraint.CheckedChanged
        If Me.ChkObjectConstraint.Checked = False Then
            Me.ChkObjectConstraint.BackColor = Me.BackColor
        Else
            Me.ChkObjectConstraint.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub ChkObjectDataBaseLink_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObjectDataBaseLink.CheckedChanged
        If Me.ChkObjectDataBaseLink.Checked = False Then
            Me.ChkObjectDataBaseLink.BackColor = Me.BackColor
        Else
            Me.ChkObjectDataBaseLink.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Same highlighting for the file-prefix option, which PutSource reads to decide whether the
    ''' object type goes in front of each file name.
    ''' </summary>
    Private Sub ChkFileHader_CheckedChanged(sender As Object, e As EventArgs) Handles ChkFileHader.CheckedChanged
        If Me.ChkFileHader.Checked = False Then
            Me.ChkFileHader.BackColor = Me.BackColor
        Else
            Me.ChkFileHader.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Same highlighting for the per-type folder option, which PutSource reads to decide between
    ''' one flat folder and one subfolder per object type.
    ''' </summary>
    Private Sub ChkObectPath_CheckedChanged(sender As Object, e As EventArgs) Handles ChkObectPath.CheckedChanged
        If Me.ChkObectPath.Checked = False Then
            Me.ChkObectPath.BackColor = Me.BackColor
        Else
            Me.ChkObectPath.BackColor = Color.LightGreen
        End If
    End Sub
End Class
