Imports Microsoft.Office.Interop

''' <summary>
''' Excel 連携
''' </summary>
Module basExcel

    '--------------------------------------------
    ' 機能: タブ区切りテキスト(Shift-JIS)をExcelで開く
    ' 引数: xlApp      Excel
    '       strFile    ファイル
    '       bolVisible True: Excelを表示する
    ' 戻値: eRetCode (開けなかった時 failed)
    '--------------------------------------------
    Public Function pOpenExcelToText(ByVal xlApp As Excel.Application, ByVal strFile As String, ByVal bolVisible As Boolean) As eRetCode
        Try
            xlApp.Workbooks.OpenText(strFile, 932, Tab:=True)
            xlApp.Visible = bolVisible
            Return eRetCode.ok
        Catch ex As Exception
            MsgBox("Excelで開けませんでした." & vbCrLf & " " & ex.Message & vbCrLf & "のエラーがありました.", MsgBoxStyle.Critical, "確認")
            Return eRetCode.failed
        End Try
    End Function

End Module
