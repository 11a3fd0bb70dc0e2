''' <summary>
''' Form helpers: client size, saved window bounds, list box items, button enabling, the busy
''' message label, redraw suspension and grid column fitting.
''' </summary>
Public Module basCommForm

    ''' <summary>
    ''' Width and height pair returned by pGetFormClientSize.
    ''' </summary>
    Public Structure pinfWH
        Public w As Integer
        Public h As Integer
    End Structure

    ''' <summary>
    ''' ClientSize leaves out the borders and the title bar.
    ''' </summary>
    Public Function pGetFormClientSize(frm As Form) As pinfWH
        Return New pinfWH With {.w = frm.ClientSize.Width, .h = frm.ClientSize.Height}
    End Function

    '----------------------------------------------------------------------------
    '　機能：フォームの位置・サイズを保存/復元する(ユーザー単位の設定フォルダの <フォーム名>_form.ini).
    '　　　　保存は常に全項目, 復元は指定の項目のみ.
    '　引数：bolSize   - [in] 幅と高さ
    '　　　　bolPos    - [in] 左と上
    '　　　　bolHeight - [in] 高さのみ
    '　　　　bolLeft   - [in] 左のみ
    '　　　　bol2, bol6〜bol8 - 予備
    '　戻値：ok, failed = 保存データが無い/読めない
    '----------------------------------------------------------------------------
    Public Function pGetSaveFormSetting(eMode As eGetSave, frm As Form, Optional bolSize As Boolean = True,
                                        Optional bol2 As Boolean = False, Optional bolPos As Boolean = True,
                                        Optional bolHeight As Boolean = False, Optional bolLeft As Boolean = False,
                                        Optional bol6 As Boolean = False, Optional bol7 As Boolean = False,
                                        Optional bol8 As Boolean = False) As eRetCode
        ' There is one file per form Name, in the per-user roaming settings folder, and the path
        ' helper creates that folder when it is missing. Two forms with the same Name share one
        ' file.
        Dim strFile As String = basFile.pAdd_PathFile(basFile.pGetPath2AppDataRoamingGalratecAppExeRoute(), frm.Name & "_form.ini")
        Try
            If eMode = eGetSave.eSave Then
                ' When the form is minimized or maximized, RestoreBounds gives its normal-state
                ' rectangle, so the saved values are the ones the form returns to.
                Dim r As Rectangle = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
                ' Each line has the form Key:value, such as Left:120. The whole file is rewritten
                ' on every save.
                IO.File.WriteAllLines(strFile, {"Left:" & r.Left, "Top:" & r.Top, "Width:" & r.Width, "Height:" & r.Height})
                Return eRetCode.ok
            End If
            If Not IO.File.Exists(strFile) Then Return eRetCode.failed
            ' Lines without a colon are skipped. The key is the text before the first colon, and
            ' the value goes through pIn2Number and CInt, so a non-numeric value becomes 0. A
            ' repeated key makes ToDictionary throw, and a key that is missing throws on lookup.
            ' Both cases reach the Catch and return failed, but any assignments made before the
            ' throw stay applied.
            Dim v As Dictionary(Of String, Integer) = IO.File.ReadAllLines(strFile).Where(Function(x) x.Contains(":")).
                ToDictionary(Function(x) x.Split(":"c)(0), Function(x) CInt(basComm.pIn2Number(x.Split(":"c)(1))))
            If bolSize Then frm.Size = New Size(v("Width"), v("Height"))
            If bolHeight Then frm.Height = v("Height")
            ' Without Manual, the form's StartPosition decides where it appears and the restored
            ' Location is not used.
            If bolPos OrElse bolLeft Then frm.StartPosition = FormStartPosition.Manual
            If bolPos Then frm.Location = New Point(v("Left"), v("Top"))
            If bolLeft Then frm.Left = v("Left")
            Return eRetCode.ok
        Catch ex As Exception
            Return eRetCode.failed
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：リストボックスに項目を追加する. Nothing は追加しない.
    '　引数：bolNoDuplicate - [in] 既にある項目は追加しない
    '　　　　bolSelect      - [in] 追加した項目を選択する
    '　　　　bolShow        - [in] 追加した項目が見えるようにスクロールする
    '　　　　bolSplitLine   - [in] 改行を含む文字列は行ごとの項目にする
    '　　　　bolSkipEmpty   - [in] "" は追加しない
    '　　　　bol2, bol4     - 予備
    '----------------------------------------------------------------------------
    Public Sub pAddListBoxItem(strItem As String, objLst As ListBox, bolNoDuplicate As Boolean, bol2 As Boolean,
                               bolSelect As Boolean, bol4 As Boolean, bolShow As Boolean, bolSplitLine As Boolean,
                               bolSkipEmpty As Boolean)
        If strItem Is Nothing Then Exit Sub
        ' CRLF is first reduced to LF so that both styles split the same way; a lone CR does not
        ' separate lines.
        Dim strLines() As String = If(bolSplitLine, strItem.Replace(vbCrLf, vbLf).Split(CChar(vbLf)), {strItem})
        For Each s As String In strLines
            ' The duplicate test also sees items added earlier in this loop, so a line repeated in
            ' one input is added only once when bolNoDuplicate is True.
            If (bolSkipEmpty AndAlso s.Length = 0) OrElse (bolNoDuplicate AndAlso objLst.Items.Contains(s)) Then Continue For
            Dim i As Integer = objLst.Items.Add(s)
            ' Setting SelectedIndex on a list whose SelectionMode is None throws, hence this
            ' guard.
            If bolSelect AndAlso objLst.SelectionMode <> SelectionMode.None Then objLst.SelectedIndex = i
            ' TopIndex scrolls the new item to the top of the visible area.
            If bolShow Then objLst.TopIndex = i
        Next
    End Sub

    '----------------------------------------------------------------------------
    '　機能：フォームのボタンを使用可/不可にする.
    '　引数：bolKeepEE  - [in] Tag が "EE" のボタンは変更しない
    '　　　　bolChild   - [in] パネルなどの中のボタンも対象にする
    '----------------------------------------------------------------------------
    Public Sub pEnabledCommandBoutton(objParent As Control, bolEnabled As Boolean, bolKeepEE As Boolean, bolChild As Boolean)
        For Each c As Control In objParent.Controls
            ' The Tag is read through pIn2String, so a Nothing Tag compares as "" and never
            ' matches "EE".
            If TypeOf c Is Button AndAlso Not (bolKeepEE AndAlso basComm.pIn2String(c.Tag) = "EE") Then c.Enabled = bolEnabled
            ' Recursion reaches panels, group boxes and other containers only when bolChild is
            ' True.
            If bolChild AndAlso c.HasChildren Then pEnabledCommandBoutton(c, bolEnabled, bolKeepEE, bolChild)
        Next
    End Sub

    '----------------------------------------------------------------------------
    '　機能：処理中メッセージのラベルを中央(上下は 1/intDiv の位置)に表示する, または隠す.
    '----------------------------------------------------------------------------
    Public Sub pShowMessageLabel(frm As Form, objLbl As Label, bolShow As Boolean, strMsg As String, intDiv As Integer)
        If bolShow Then
            ' The label is placed within its parent's client area, or within the form's when it
            ' has no parent.
            Dim objArea As Size = If(objLbl.Parent, frm).ClientSize
            objLbl.Text = strMsg
            objLbl.Left = (objArea.Width - objLbl.Width) \ 2
            ' Top is the free height divided by intDiv, and values below 1 count as 1. For a
            ' 600-high area and a 40-high label, intDiv 2 gives 280 and intDiv 3 gives 186.
            objLbl.Top = (objArea.Height - objLbl.Height) \ Math.Max(intDiv, 1)
            objLbl.BringToFront()
        End If
        objLbl.Visible = bolShow
        ' Refresh paints at once, so the label shows even when the caller goes straight into a
        ' long task on the UI thread.
        objLbl.Refresh()
    End Sub

    ''' <summary>大量更新の間、再描画を止める(pControlRedrawOn と対で使う).</summary>
    Public Sub pControlRedrawOff(objCtl As Control)
        ' BeginUpdate stops a ListBox from painting, while other controls only have their layout
        ' suspended. Each call needs a matching pControlRedrawOn.
        If TypeOf objCtl Is ListBox Then CType(objCtl, ListBox).BeginUpdate() Else objCtl.SuspendLayout()
    End Sub

    Public Sub pControlRedrawOn(objCtl As Control)
        If TypeOf objCtl Is ListBox Then CType(objCtl, ListBox).EndUpdate() Else objCtl.ResumeLayout()
        ' Invalidate queues a repaint so that changes made while suspended appear.
        objCtl.Invalidate()
    End Sub

    '----------------------------------------------------------------------------
    '　機能：bolOn = True で列幅を表示中のセルに合わせる, False で自動調整を止める(データ投入前).
    '----------------------------------------------------------------------------
    Public Sub pDataGridViewAutoFit(objGrid As DataGridView, bolOn As Boolean)
        If bolOn Then
            ' This is a one-time resize to the rows on screen; columns do not follow later
            ' changes.
            objGrid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Else
            ' None stops automatic sizing, so filling rows does not recompute the column widths
            ' each time.
            objGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End If
    End Sub

End Module
