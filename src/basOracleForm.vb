' Runs a SQL text on an already open DbConnection and shows the result in a DataGridView.
' pExecSelectSql2Spread first resets the grid through SpreadIni. It then reads the result row by
' row, building the column headers from the first row and writing every value as text.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Oracle.ManagedDataAccess.Client
Imports System.Data.Common
Imports Oracle.ManagedDataAccess.Types

Module basOracleForm


    ''' <summary>
    ''' 汎用SELECT実行関数
    ''' </summary>
    ''' <param name="objConn">接続済のコネクション.</param>
    ''' <param name="objSpread">出力先のスプレッド</param>
    ''' <param name="intMaxRowNo">最大出力レコード数</param>
    Public Function pExecSelectSql2Spread(ByVal Sql As String, ByVal objConn As DbConnection, _
                                  ByVal objSpread As DataGridView, _
                                  Optional ByVal intMaxRowNo As Integer = 50) As basComm.eRetCode

        ' Becomes ok once reading stops normally, even when no row comes back, in which case the
        ' grid has no columns. Any error shows a message box and returns failed, keeping the rows
        ' already written.
        pExecSelectSql2Spread = basComm.eRetCode.failed

        Dim Cmd As DbCommand = Nothing
        Dim DR As DbDataReader = Nothing
        Dim strMsg As String = ""
        Dim intCols As Integer = 0
        Dim intRows As Integer = 0

        'スプレッドの初期設定
        Call SpreadIni(objSpread)
        Try
            ''コマンドオブジェクトの生成
            Cmd = objConn.CreateCommand()
            Cmd.Connection = objConn
            Cmd.CommandText = Sql

            strMsg = ""
            'データリーダーを作成
            DR = Cmd.ExecuteReader()
            '結果を取得
            While DR.Read()
                intRows = intRows + 1
                ' The grid grows by one row per record. Setting RowCount above zero on a grid with
                ' no columns makes DataGridView add one text column by itself. That is why column
                ' 0 only gets its header, while columns 1 and up are added as COL_1, COL_2 and so
                ' on.
                objSpread.RowCount = intRows
                For intCols = 0 To DR.FieldCount - 1
                    '1行目の時はヘッダーを作成
                    If intRows = 1 Then
                        If intCols = 0 Then
                            objSpread.Columns.Item(0).HeaderText = DR.GetName(intCols).ToString
                        Else
                            objSpread.Columns.Add("COL_" & intCols.ToString, DR.GetName(intCols).ToString)
                        End If
                    End If
                    '値の取得
                    If DR.IsDBNull(intCols) Then
                        ' Database nulls are shown as the text "(null)" so that they can be told
                        ' apart from empty strings.
                        objSpread.Item(intCols, intRows - 1).Value = "(null)"
                    Else
                        objSpread.Item(intCols, intRows - 1).Value = DR.Item(intCols).ToString
                    End If
                Next

                ' An intMaxRowNo of 0 means no limit; with the default of 50, the loop stops after
                ' the 50th row even if more remain.
                If intMaxRowNo = 0 Then
                ElseIf intRows >= intMaxRowNo Then
                    strMsg = "出力を制限しました."
                    Exit While
                End If
            End While

            pExecSelectSql2Spread = basComm.eRetCode.ok

            DR.Close()
        Catch ex As Exception
            strMsg = "SQL実行に失敗しました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
        Finally
            If DR IsNot Nothing Then
                DR.Close()
            End If
            If Cmd IsNot Nothing Then
                Cmd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Makes the grid read-only to the user and removes the extra new-row line, so RowCount equals
    ''' the number of data rows. It also clears all rows and columns; any error is ignored.
    ''' </summary>
    Private Sub SpreadIni(ByVal objSpread As DataGridView)
        Try
            objSpread.AllowUserToAddRows = False
            objSpread.EditMode = DataGridViewEditMode.EditProgrammatically
            objSpread.RowTemplate.Height = 15
            objSpread.RowTemplate.MinimumHeight = 13
            objSpread.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            objSpread.ColumnHeadersHeight = 25
            objSpread.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            objSpread.RowCount = 0
            objSpread.ColumnCount = 0
        Catch ex As Exception
        End Try
    End Sub
End Module
