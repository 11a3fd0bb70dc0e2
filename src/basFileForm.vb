' Wraps the Windows Forms file and folder pickers and manages shortcut (.lnk) files for the
' running executable. Both dialog functions return the chosen path, or an empty string when the
' user cancels. pCreateApp2SendTo, pDelApp2SendTo and pChkApp2SendTo all build the same path in
' the user's SendTo folder from pGetApp2RouteExecuteName() plus an optional suffix. A shortcut
' created with a given suffix must therefore be checked or deleted with that same suffix.
' pCreatorShortcut places a separate shortcut on the desktop.
Option Strict Off
Option Explicit On
Module basFileForm

    Private mRetVal As basComm.eRetCode = basComm.eRetCode.failed

    ''' <summary>
    ''' ダイアログから選択しパスファイルを返す.
    ''' </summary>
    Public Function pOpenFileDialog(Optional ByVal strFileDefault As String = "", _
                                    Optional ByVal strFileExtend As String = "", _
                                    Optional ByVal strFolder As String = "") As String
        Dim Dlg As OpenFileDialog
        Dlg = New OpenFileDialog()

        Dim strExtend As String = ""
        ' Split runs even when strFileExtend is empty, which gives one empty element, but that
        ' case is caught by the strFileExtend = "" test before aryString is read.
        Dim aryString() As String = strFileExtend.Split(","c)
        Dim Ind As Integer = 0
        pOpenFileDialog = ""
        If pIn2String(strFileDefault, False, "", False) = "" Then
        Else
            Dlg.FileName = strFileDefault
        End If

        ' An empty folder argument opens the dialog on the path from pGetPath2DeskTop.
        If strFolder.Length = 0 Then
            Dlg.InitialDirectory = (pGetPath2DeskTop())
        Else
            Dlg.InitialDirectory = strFolder
        End If
        '[ファイルの種類]に表示される選択肢を指定する
        If strFileExtend = "" Then
            Dlg.Filter = "すべてのファイル(*.*)|*.*"
        Else
            ' Extensions are given without the dot and used exactly as passed, with no trimming,
            ' so "csv" gives the filter "指定の拡張子(*.csv)|*.csv".
            If aryString.Length = 1 Then
                Dlg.Filter = "指定の拡張子(*." & strFileExtend & ")|*." & strFileExtend
            Else
                ' Several comma-separated extensions are joined with semicolons into one filter
                ' entry, so "csv,txt" gives the pattern "*.csv;*.txt", used both in the label and
                ' as the filter.
                For Ind = 0 To aryString.Length - 1 Step 1
                    If Ind = 0 Then
                        strExtend = "*." & aryString(Ind)
                    Else
                        strExtend = strExtend & ";*." & aryString(Ind)
                    End If

                Next
                Dlg.Filter = "指定の拡張子(" & strExtend & ")|" & strExtend
            End If
        End If


        '[ファイルの種類]ではじめに選択されるものを指定する
        Dlg.FilterIndex = 2
        '[ダイアログボックスのタイトル]を指定する
        Dlg.Title = "ファイルを選択してください"
        'ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
        Dlg.RestoreDirectory = True
        '存在しないファイルの名前が指定されたとき警告を表示する
        'デフォルトでTrueなので指定する必要はない
        Dlg.CheckFileExists = True
        '存在しないパスが指定されたとき警告を表示する
        'デフォルトでTrueなので指定する必要はない
        Dlg.CheckPathExists = True

        'ダイアログを表示する
        If Dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたファイル名を返す
            pOpenFileDialog = Dlg.FileName
        End If
    End Function
    Public Function pOpenFolderDialog(Optional ByVal strTitle As String = "フォルダを選択して下さい.", _
                                      Optional ByVal strDefPath As String = "", _
                                      Optional ByVal bolNewFolder As Boolean = False) As String
        ' Starts as an empty string so that a cancelled dialog returns "".
        pOpenFolderDialog = ""
        Dim dialog As New FolderBrowserDialog()
        dialog.Description = strTitle

        If strDefPath = "" Then
            strDefPath = ""
        End If
        dialog.SelectedPath = strDefPath
        ' フォルダを作成するボタンを表示する（デフォルトTrue）
        dialog.ShowNewFolderButton = bolNewFolder
        ' ボタンを押してもらう
        If dialog.ShowDialog() = DialogResult.OK Then
            ' 選ばれたフォルダ
            pOpenFolderDialog = dialog.SelectedPath
        End If

        ' Disposed only after SelectedPath has been copied into the return value.
        dialog.Dispose()
    End Function

    ''' <summary>
    ''' Writes the SendTo shortcut pointing at Application.ExecutablePath, with strCommand as its
    ''' arguments when given. Returns ok only after Save succeeds; otherwise it shows the error in a
    ''' message box and returns failed.
    ''' </summary>
    Public Function pCreateApp2SendTo(Optional ByVal strLinkAdd As String = "", Optional ByVal strCommand As String = "") As basComm.eRetCode

        pCreateApp2SendTo = basComm.eRetCode.failed

        Dim strMsg As String = ""

        Dim pw As String = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
        Dim shell As Object = Nothing
        Dim wBAT As Object = Nothing
        Dim targetPath As String = Application.ExecutablePath
        Dim sendToPath As String = pAdd_PathFile(pw, (pGetApp2RouteExecuteName() & ".lnk"))
        Dim filename As IntPtr = 0


        ' A suffix such as "_csv" gives the file name <exe name>_csv.lnk, so several SendTo
        ' entries with different arguments can coexist.
        If IsNull(strLinkAdd, True) = False Then
            sendToPath = pAdd_PathFile(pw, (pGetApp2RouteExecuteName() & strLinkAdd & ".lnk"))
        End If

        ' WScript.Shell is created late-bound through CreateObject, and the property calls on the
        ' returned objects rely on Option Strict Off.
        Try
            ''Shell オブジェクト作成
            shell = CreateObject("WScript.Shell")
            ''ショートカットオブジェクト作成
            wBAT = shell.CreateShortcut(sendToPath)
            ''プロパティ設定
            wBAT.Description = pGetApp2RouteExecuteName()
            wBAT.TargetPath = targetPath
            If IsNull(strCommand, True) = False Then
                wBAT.Arguments = strCommand
            End If
            ''ショートカットファイル作成
            wBAT.Save()
            pCreateApp2SendTo = basComm.eRetCode.ok
        Catch ex As Exception
            strMsg = "スタートアップ登録に失敗しました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
        End Try
    End Function

    ''' <summary>
    ''' Returns ok both when the shortcut was deleted and when it was not there. Only an exception
    ''' from File.Delete gives failed, and no message is shown.
    ''' </summary>
    Public Function pDelApp2SendTo(Optional ByVal strLinkAdd As String = "") As basComm.eRetCode
        Dim pw As String = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
        Dim sendToPath As String = pAdd_PathFile(pw, (pGetApp2RouteExecuteName() & ".lnk"))
        If IsNull(strLinkAdd, True) = False Then
            sendToPath = pAdd_PathFile(pw, (pGetApp2RouteExecuteName() & strLinkAdd & ".lnk"))
        End If
        If System.IO.File.Exists(sendToPath) = True Then
            Try
                IO.File.Delete(sendToPath)
                pDelApp2SendTo = basComm.eRetCode.ok
            Catch ex As Exception
                pDelApp2SendTo = basComm.eRetCode.failed
            End Try
        Else
            pDelApp2SendTo = basComm.eRetCode.ok
        End If
    End Function

    ''' <summary>
    ''' Reports ok when the shortcut file exists and failed otherwise, using the same name rule as
    ''' pCreateApp2SendTo.
    ''' </summary>
    Public Function pChkApp2SendTo(Optional ByVal strLinkAdd As String = "") As basComm.eRetCode
        Dim pw As String = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
        Dim sendToPath As String = pAdd_PathFile(pw, (pGetApp2RouteExecuteName() & ".lnk"))
        If IsNull(strLinkAdd, True) = False Then
            sendToPath = pAdd_PathFile(pw, (pGetApp2RouteExecuteName() & strLinkAdd & ".lnk"))
        End If
        If System.IO.File.Exists(sendToPath) = True Then
            Return basComm.eRetCode.ok
        Else
            Return basComm.eRetCode.failed
        End If
    End Function

    ''' <summary>
    ''' Writes &lt;strShotCutNameJPN&gt;.lnk on the desktop, targeting the executable and also using
    ''' it as the icon, with the working directory taken from the directory part of pGetAppPath().
    ''' Any COM or file error is swallowed and leaves rv at failed.
    ''' </summary>
    Public Function pCreatorShortcut(ByVal strShotCutNameJPN As String) As String
        Dim rv As basComm.eRetCode = basComm.eRetCode.failed
        Dim strPath As String = basFile.pGetPath2DeskTop()

        Try
            Dim ws As New IWshRuntimeLibrary.WshShell()
            Dim file As String = IO.Path.Combine(strPath, (strShotCutNameJPN & ".lnk"))
            Dim sc As IWshRuntimeLibrary.WshShortcut = DirectCast(ws.CreateShortcut(file), IWshRuntimeLibrary.WshShortcut)

            sc.TargetPath = pGetAppExeNameFull()
            sc.WorkingDirectory = IO.Path.GetDirectoryName(pGetAppPath())
            sc.IconLocation = pGetAppExeNameFull()
            sc.Save()
            rv = basComm.eRetCode.ok
        Catch ex As Exception

        End Try

        Return (rv)

    End Function


End Module
