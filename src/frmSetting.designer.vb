<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.CmdUpDate = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtPathPut = New System.Windows.Forms.TextBox()
        Me.CmdRef = New System.Windows.Forms.Button()
        Me.CmdDeskTop = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtTimeOut = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtMaxRec = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtSampleRowNum = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ChkDDL = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ChkSQLWindowsExcelTime = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ChkPutSQLTrigger = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ChkDDLHistrory2Save = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ChkUpDateData = New System.Windows.Forms.CheckBox()
        Me.CmdClean = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.CmdCreateTableInfo = New System.Windows.Forms.Button()
        Me.CmdImportTableInfo = New System.Windows.Forms.Button()
        Me.CmdOpenTableInfo = New System.Windows.Forms.Button()
        Me.ChkSaveDropSQL = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CmdUpDate
        '
        Me.CmdUpDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdUpDate.Location = New System.Drawing.Point(344, 3)
        Me.CmdUpDate.Name = "CmdUpDate"
        Me.CmdUpDate.Size = New System.Drawing.Size(54, 25)
        Me.CmdUpDate.TabIndex = 0
        Me.CmdUpDate.TabStop = False
        Me.CmdUpDate.Text = "更新"
        Me.CmdUpDate.UseVisualStyleBackColor = False
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(404, 3)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(54, 25)
        Me.CmdClose.TabIndex = 1
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(24, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "・データ出力フォルダ"
        '
        'TxtPathPut
        '
        Me.TxtPathPut.BackColor = System.Drawing.Color.Navy
        Me.TxtPathPut.ForeColor = System.Drawing.Color.White
        Me.TxtPathPut.Location = New System.Drawing.Point(47, 40)
        Me.TxtPathPut.Name = "TxtPathPut"
        Me.TxtPathPut.Size = New System.Drawing.Size(322, 19)
        Me.TxtPathPut.TabIndex = 3
        Me.TxtPathPut.TabStop = False
        '
        'CmdRef
        '
        Me.CmdRef.Location = New System.Drawing.Point(404, 40)
        Me.CmdRef.Name = "CmdRef"
        Me.CmdRef.Size = New System.Drawing.Size(54, 22)
        Me.CmdRef.TabIndex = 4
        Me.CmdRef.TabStop = False
        Me.CmdRef.Text = "参照"
        Me.CmdRef.UseVisualStyleBackColor = True
        '
        'CmdDeskTop
        '
        Me.CmdDeskTop.Location = New System.Drawing.Point(375, 40)
        Me.CmdDeskTop.Name = "CmdDeskTop"
        Me.CmdDeskTop.Size = New System.Drawing.Size(23, 22)
        Me.CmdDeskTop.TabIndex = 5
        Me.CmdDeskTop.TabStop = False
        Me.CmdDeskTop.Text = "D"
        Me.CmdDeskTop.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(24, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(334, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "・SQL文リクエストタイムアウト(0を設定することで、応答があるまで待機)"
        '
        'TxtTimeOut
        '
        Me.TxtTimeOut.Location = New System.Drawing.Point(47, 149)
        Me.TxtTimeOut.Name = "TxtTimeOut"
        Me.TxtTimeOut.Size = New System.Drawing.Size(53, 19)
        Me.TxtTimeOut.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(24, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "・レコード出力制限(SQL Windowで検索を実行したとき、件数)"
        '
        'TxtMaxRec
        '
        Me.TxtMaxRec.Location = New System.Drawing.Point(47, 190)
        Me.TxtMaxRec.Name = "TxtMaxRec"
        Me.TxtMaxRec.Size = New System.Drawing.Size(53, 19)
        Me.TxtMaxRec.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(106, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "件(最大 10,000まで指定可能)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(24, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(283, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "・テーブル情報で出力するサンプルデータ件数(rownum < n)"
        '
        'TxtSampleRowNum
        '
        Me.TxtSampleRowNum.Location = New System.Drawing.Point(47, 86)
        Me.TxtSampleRowNum.Name = "TxtSampleRowNum"
        Me.TxtSampleRowNum.Size = New System.Drawing.Size(53, 19)
        Me.TxtSampleRowNum.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(106, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(353, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "件(最大 99999まで指定可能) SQL実行時に0のとき、この値が有効になる"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(258, 12)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "■SQLWindowの設定 ------------------------"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(24, 217)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(345, 12)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "・Select文のみ実行(INSERT/UpDate/Delete/Truncate)は実行しない"
        '
        'ChkDDL
        '
        Me.ChkDDL.AutoSize = True
        Me.ChkDDL.Location = New System.Drawing.Point(47, 234)
        Me.ChkDDL.Name = "ChkDDL"
        Me.ChkDDL.Size = New System.Drawing.Size(202, 16)
        Me.ChkDDL.TabIndex = 16
        Me.ChkDDL.TabStop = False
        Me.ChkDDL.Text = "DDL/DML(Select以外)は実行しない"
        Me.ChkDDL.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(24, 259)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(263, 12)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "・Excel出力時に、ファイル名に日付、時間を付与する。"
        '
        'ChkSQLWindowsExcelTime
        '
        Me.ChkSQLWindowsExcelTime.AutoSize = True
        Me.ChkSQLWindowsExcelTime.Location = New System.Drawing.Point(47, 276)
        Me.ChkSQLWindowsExcelTime.Name = "ChkSQLWindowsExcelTime"
        Me.ChkSQLWindowsExcelTime.Size = New System.Drawing.Size(195, 16)
        Me.ChkSQLWindowsExcelTime.TabIndex = 18
        Me.ChkSQLWindowsExcelTime.TabStop = False
        Me.ChkSQLWindowsExcelTime.Text = "ファイル名に日付、時間を付与する。"
        Me.ChkSQLWindowsExcelTime.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(24, 300)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(121, 12)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "・TRG_????は出力しない"
        '
        'ChkPutSQLTrigger
        '
        Me.ChkPutSQLTrigger.AutoSize = True
        Me.ChkPutSQLTrigger.Location = New System.Drawing.Point(47, 317)
        Me.ChkPutSQLTrigger.Name = "ChkPutSQLTrigger"
        Me.ChkPutSQLTrigger.Size = New System.Drawing.Size(134, 16)
        Me.ChkPutSQLTrigger.TabIndex = 20
        Me.ChkPutSQLTrigger.TabStop = False
        Me.ChkPutSQLTrigger.Text = "TRG_????は出力しない"
        Me.ChkPutSQLTrigger.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Red
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(-4, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 31)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Label11"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Green
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(-4, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 10)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Label12"
        Me.Label12.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Red
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Location = New System.Drawing.Point(-4, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(22, 31)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Label14"
        Me.Label14.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Green
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(-4, 98)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 10)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Label13"
        Me.Label13.Visible = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Green
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(-4, 207)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 10)
        Me.Label15.TabIndex = 39
        Me.Label15.Text = "Label15"
        Me.Label15.Visible = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Red
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Location = New System.Drawing.Point(-4, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(22, 31)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "Label16"
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Green
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Location = New System.Drawing.Point(-4, 166)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(22, 10)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "Label17"
        Me.Label17.Visible = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Red
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Location = New System.Drawing.Point(-4, 135)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(22, 31)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Label18"
        Me.Label18.Visible = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Green
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Location = New System.Drawing.Point(-4, 289)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(22, 10)
        Me.Label19.TabIndex = 43
        Me.Label19.Text = "Label19"
        Me.Label19.Visible = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Red
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.Location = New System.Drawing.Point(-4, 258)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(22, 31)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Label20"
        Me.Label20.Visible = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Green
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.Location = New System.Drawing.Point(-4, 248)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(22, 10)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Label21"
        Me.Label21.Visible = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Red
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.Location = New System.Drawing.Point(-4, 217)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(22, 31)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "Label22"
        Me.Label22.Visible = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Green
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label23.Location = New System.Drawing.Point(-4, 371)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(22, 10)
        Me.Label23.TabIndex = 47
        Me.Label23.Text = "Label23"
        Me.Label23.Visible = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Red
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label24.Location = New System.Drawing.Point(-4, 340)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(22, 31)
        Me.Label24.TabIndex = 46
        Me.Label24.Text = "Label24"
        Me.Label24.Visible = False
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Green
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label25.Location = New System.Drawing.Point(-4, 330)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(22, 10)
        Me.Label25.TabIndex = 45
        Me.Label25.Text = "Label25"
        Me.Label25.Visible = False
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Red
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label26.Location = New System.Drawing.Point(-4, 299)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(22, 31)
        Me.Label26.TabIndex = 44
        Me.Label26.Text = "Label26"
        Me.Label26.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(179, 300)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(147, 12)
        Me.Label27.TabIndex = 48
        Me.Label27.Text = "・DDL/DMLを履歴に保存する"
        '
        'ChkDDLHistrory2Save
        '
        Me.ChkDDLHistrory2Save.AutoSize = True
        Me.ChkDDLHistrory2Save.Location = New System.Drawing.Point(200, 317)
        Me.ChkDDLHistrory2Save.Name = "ChkDDLHistrory2Save"
        Me.ChkDDLHistrory2Save.Size = New System.Drawing.Size(100, 16)
        Me.ChkDDLHistrory2Save.TabIndex = 49
        Me.ChkDDLHistrory2Save.TabStop = False
        Me.ChkDDLHistrory2Save.Text = "履歴に保存する"
        Me.ChkDDLHistrory2Save.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(24, 341)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(213, 12)
        Me.Label28.TabIndex = 50
        Me.Label28.Text = "・データ変更を許可する(SELECT文→編集)"
        '
        'ChkUpDateData
        '
        Me.ChkUpDateData.AutoSize = True
        Me.ChkUpDateData.Location = New System.Drawing.Point(47, 358)
        Me.ChkUpDateData.Name = "ChkUpDateData"
        Me.ChkUpDateData.Size = New System.Drawing.Size(197, 16)
        Me.ChkUpDateData.TabIndex = 51
        Me.ChkUpDateData.TabStop = False
        Me.ChkUpDateData.Text = "SELECT文の表示結果を変更できる"
        Me.ChkUpDateData.UseVisualStyleBackColor = True
        '
        'CmdClean
        '
        Me.CmdClean.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdClean.Location = New System.Drawing.Point(344, 389)
        Me.CmdClean.Name = "CmdClean"
        Me.CmdClean.Size = New System.Drawing.Size(114, 25)
        Me.CmdClean.TabIndex = 52
        Me.CmdClean.TabStop = False
        Me.CmdClean.Text = "設定フォルダの掃除"
        Me.CmdClean.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Yellow
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(220, 248)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(236, 23)
        Me.lblMessage.TabIndex = 53
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdCreateTableInfo
        '
        Me.CmdCreateTableInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdCreateTableInfo.Location = New System.Drawing.Point(344, 306)
        Me.CmdCreateTableInfo.Name = "CmdCreateTableInfo"
        Me.CmdCreateTableInfo.Size = New System.Drawing.Size(114, 25)
        Me.CmdCreateTableInfo.TabIndex = 54
        Me.CmdCreateTableInfo.TabStop = False
        Me.CmdCreateTableInfo.Text = "管理テーブル作成"
        Me.CmdCreateTableInfo.UseVisualStyleBackColor = False
        '
        'CmdImportTableInfo
        '
        Me.CmdImportTableInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdImportTableInfo.Location = New System.Drawing.Point(344, 331)
        Me.CmdImportTableInfo.Name = "CmdImportTableInfo"
        Me.CmdImportTableInfo.Size = New System.Drawing.Size(114, 25)
        Me.CmdImportTableInfo.TabIndex = 55
        Me.CmdImportTableInfo.TabStop = False
        Me.CmdImportTableInfo.Text = "管理テーブル取込"
        Me.CmdImportTableInfo.UseVisualStyleBackColor = False
        '
        'CmdOpenTableInfo
        '
        Me.CmdOpenTableInfo.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpenTableInfo.Location = New System.Drawing.Point(344, 356)
        Me.CmdOpenTableInfo.Name = "CmdOpenTableInfo"
        Me.CmdOpenTableInfo.Size = New System.Drawing.Size(114, 25)
        Me.CmdOpenTableInfo.TabIndex = 56
        Me.CmdOpenTableInfo.TabStop = False
        Me.CmdOpenTableInfo.Text = "管理テーブル開く"
        Me.CmdOpenTableInfo.UseVisualStyleBackColor = False
        '
        'ChkSaveDropSQL
        '
        Me.ChkSaveDropSQL.AutoSize = True
        Me.ChkSaveDropSQL.Location = New System.Drawing.Point(47, 402)
        Me.ChkSaveDropSQL.Name = "ChkSaveDropSQL"
        Me.ChkSaveDropSQL.Size = New System.Drawing.Size(79, 16)
        Me.ChkSaveDropSQL.TabIndex = 58
        Me.ChkSaveDropSQL.TabStop = False
        Me.ChkSaveDropSQL.Text = "履歴を残す"
        Me.ChkSaveDropSQL.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(24, 385)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(228, 12)
        Me.Label29.TabIndex = 57
        Me.Label29.Text = "・履歴で Drop / Crate [TABLE]の履歴を残す"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Green
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label30.Location = New System.Drawing.Point(-4, 412)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(22, 10)
        Me.Label30.TabIndex = 60
        Me.Label30.Text = "Label30"
        Me.Label30.Visible = False
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Red
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label31.Location = New System.Drawing.Point(-4, 381)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(22, 31)
        Me.Label31.TabIndex = 59
        Me.Label31.Text = "Label31"
        Me.Label31.Visible = False
        '
        'frmSetting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(468, 420)
        Me.Controls.Add(Me.TxtTimeOut)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.ChkSaveDropSQL)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.CmdOpenTableInfo)
        Me.Controls.Add(Me.CmdImportTableInfo)
        Me.Controls.Add(Me.CmdCreateTableInfo)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.CmdClean)
        Me.Controls.Add(Me.ChkUpDateData)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.ChkDDLHistrory2Save)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ChkPutSQLTrigger)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ChkSQLWindowsExcelTime)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ChkDDL)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtSampleRowNum)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtMaxRec)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmdDeskTop)
        Me.Controls.Add(Me.CmdRef)
        Me.Controls.Add(Me.TxtPathPut)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdUpDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmdUpDate As Button
    Friend WithEvents CmdClose As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtPathPut As TextBox
    Friend WithEvents CmdRef As Button
    Friend WithEvents CmdDeskTop As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtTimeOut As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtMaxRec As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TxtSampleRowNum As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents ChkDDL As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ChkSQLWindowsExcelTime As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents ChkPutSQLTrigger As CheckBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents ChkDDLHistrory2Save As CheckBox
    Friend WithEvents Label28 As Label
    Friend WithEvents ChkUpDateData As CheckBox
    Friend WithEvents CmdClean As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents CmdCreateTableInfo As Button
    Friend WithEvents CmdImportTableInfo As Button
    Friend WithEvents CmdOpenTableInfo As Button
    Friend WithEvents ChkSaveDropSQL As CheckBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
End Class
