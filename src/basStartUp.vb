' Adds, detects and removes a shortcut to this executable in the current user's Startup folder.
' All three functions build the same path, the Startup folder plus basFile.pGetApp2RouteName plus
' ".lnk", so they agree only while that name stays unchanged. pCreateStatUp writes the shortcut
' through the WScript.Shell COM object using late binding, which needs Option Strict Off.
' pChkStartUp tests whether the file exists, and pDelStartUp removes it.
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Module basStartUp
    '----------------------------------------------------------------------------
    '　機能：スタートアップに起動アイコンのショートカットが登録されているか確認する.
    '　引数：
    '　戻値：basComm.eRetCode.ok     = 登録あり, basComm.eRetCode.failed = 登録なし
    '----------------------------------------------------------------------------
    Public Function pChkStartUp() As basComm.eRetCode
        Dim rPath As String
        Dim sLnkFile As String

        'スタートアップフォルダを取得する
        rPath = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        sLnkFile = basFile.pAdd_PathFile(rPath, basFile.pGetApp2RouteName & ".lnk")

        ' Only the file's existence is checked. Its target and arguments are not inspected.
        If IO.File.Exists(sLnkFile) = True Then
            pChkStartUp = basComm.eRetCode.ok
        Else
            pChkStartUp = basComm.eRetCode.failed
        End If

    End Function

    '----------------------------------------------------------------------------
    '　機能：スタートアップから起動アイコンのショートカットを削除する.
    '　引数：
    '　戻値：basComm.eRetCode.ok     = 削除成功(登録なし), basComm.eRetCode.failed = 削除失敗
    '----------------------------------------------------------------------------
    Public Function pDelStartUp() As basComm.eRetCode
        Dim rPath As String
        Dim sLnkFile As String

        'スタートアップフォルダを取得する
        rPath = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        sLnkFile = basFile.pAdd_PathFile(rPath, basFile.pGetApp2RouteName & ".lnk")

        If IO.File.Exists(sLnkFile) = True Then
            Try
                System.IO.File.Delete(sLnkFile)
                pDelStartUp = basComm.eRetCode.ok
            Catch ex As Exception
                pDelStartUp = basComm.eRetCode.failed
            End Try
        Else
            ' A missing shortcut counts as ok, so callers can treat "not registered" as a
            ' successful delete.
            pDelStartUp = basComm.eRetCode.ok
        End If
    End Function

    '----------------------------------------------------------------------------
    '　機能：起動アイコンのショートカットをスタートアップ登録する.
    '　引数：strCommand - [in] 起動時のコマンドライン引数
    '　戻値：basComm.eRetCode.ok     = 登録成功, basComm.eRetCode.failed = 登録失敗
    '----------------------------------------------------------------------------
    Public Function pCreateStatUp(Optional ByVal strCommand As String = "") As basComm.eRetCode
        Dim objText As Object = Nothing
        Dim objSH As Object = Nothing
        Dim sAppPath As String
        Dim rErMsg As String = ""
        Dim rPath As String
        Dim sLnkFile As String

        'スタートアップフォルダを取得する
        rPath = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        sLnkFile = basFile.pAdd_PathFile(rPath, basFile.pGetApp2RouteName & ".lnk")
        sAppPath = System.Windows.Forms.Application.ExecutablePath

        pCreateStatUp = basComm.eRetCode.failed

        Try
            objSH = CreateObject("WScript.Shell")
            ' CreateShortcut loads an existing .lnk or prepares a new one. Nothing is written
            ' until Save, which overwrites any shortcut with the same name.
            objText = objSH.CreateShortcut(sLnkFile)

            'コマンドラインのプログラムと引数を設定する
            objText.Description = basFile.pGetApp2RouteName '名前
            objText.TargetPath = sAppPath               '実行するプログラム
            objText.Arguments = strCommand              'コマンドの引数

            'ショートカットを作成して保存する
            objText.Save()

            pCreateStatUp = basComm.eRetCode.ok
        Catch ex As Exception
            rErMsg = "スタートアップ登録に失敗しました."
            rErMsg = rErMsg & vbCrLf & " " & ex.Message
            rErMsg = rErMsg & vbCrLf & "のエラーがありました."
            ' The failure is shown directly in a message box, and no message is returned to the
            ' caller.
            MsgBox(rErMsg, vbCritical, "確認")
        Finally
            ' COM references are released in Finally, so they are freed whether or not saving
            ' succeeded.
            If objText IsNot Nothing AndAlso IsComObject(objText) Then ReleaseComObject(objText)
            If objSH IsNot Nothing AndAlso IsComObject(objSH) Then ReleaseComObject(objSH)
        End Try
    End Function

End Module
