' Handles the controls of an Oracle SQL editing form and keeps them laid out. The value panel
' works in steps. SetColumnValueList rewrites the current SQL into a SELECT DISTINCT query for one
' column and fills LstValue. FindStringToLstValueWhere copies matching entries into LstValueWhere,
' which sits over LstValue. SetWhereLstValuetoSQL or SetWhereGridtoSQL then appends the chosen
' values to TxtSQL as a WHERE or AND condition. pResizeForm places every control relative to the
' splitter label lblBar and uses mbolResize to ignore nested calls. GetSaveSql stores the SQL
' text, plus any visible error log after a "SQLERR:" marker line, in a Shift-JIS .sql file and
' reads it back.
Partial Public Class frmSQL
    Inherits System.Windows.Forms.Form

#Region "Member宣言 "
    '//----------------------------------
    '//フォームレイアウト　定数
    '//----------------------------------
    Private Const mFRM_W As Integer = 817
    Private Const mFRM_H As Integer = 592
#End Region
#Region "コントロール "
#End Region
#Region "部品配置変更処理 "
#Region "部品配置 "
    '//＊＊＊ 値リストを右クリック ＊＊＊
    Private Sub LstValue_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LstValue.MouseDown
        ' Only a right click changes the popup menu. It disables paste, clear, code generation,
        ' save and group, and hides the index item, so only the Where and group-copy items stay
        ' enabled for entries in this list.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            objMenuPopup2.Enabled = True
            objMenuPopUpPutIndex.Visible = False
            objMenuPopUpPaste.Enabled = False
            objMenuPopUpClear.Enabled = False
            objMenuPopUpCodeVB.Enabled = False
            objMenuPopUpCodePLSQL.Enabled = False
            objMenuPopUpSaveItem.Enabled = False
            objMenuPopUpGroup.Enabled = False
            objMenuPopUpWhere.Enabled = True
            objMenuPopUpGroupCopy.Enabled = True
        End If
    End Sub
    '//****************************************************************************
    '//内容： 表示窓移動処理
    '//****************************************************************************
    Private Sub CmdMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMove.Click
        ' Moves the splitter to half the form's outer height, then lays out again; pResizeForm
        ' raises the splitter to at least a third of the client height if needed. The caret then
        ' goes to the end of the SQL text, or to 0 when the text is empty.
        lblBar.Top = CInt(Me.Height / 2)
        pResizeForm()
        If TxtSQL.Text.Length = 0 Then
            TxtSQL.SelectionStart = 0
        Else
            TxtSQL.SelectionStart = TxtSQL.Text.Length
        End If
        TxtSQL.Focus()
    End Sub
    '//****************************************************************************
    '//内容： 検索文字キーダウン処理
    '//****************************************************************************
    Private Sub TxtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFind.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter does nothing when the search box is empty; otherwise it acts exactly like
                ' clicking Find.
                If TxtFind.Text.Length = 0 Then
                Else
                    Call CmdFind_Click(sender, e)
                End If
        End Select
    End Sub
    '//****************************************************************************
    '//内容： 検索処理
    '//****************************************************************************
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        ' Find works as a toggle. While the filtered list is shown, a click hides it and restores
        ' the caption "Find". Otherwise a non-empty search fills the list and changes the caption
        ' to "Reset", so the next click undoes the filter.
        If LstValueWhere.Visible = True Then
            CmdFind.Text = "Find"
            LstValueWhere.Visible = False
        Else
            If TxtFind.Text.Length = 0 Then
            Else
                CmdFind.Text = "Reset"
                FindStringToLstValueWhere(TxtFind.Text)
            End If
        End If
    End Sub
    '//****************************************************************************
    '//内容： SQL整形
    '//****************************************************************************
    Private Sub objMenuPopUpLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuPopUpLayout.Click
        If TxtSQL.Text.Length = 0 Then
        Else
            ' Surrounding blanks are trimmed before the text is passed to SQlLayOut; empty text is
            ' left untouched.
            TxtSQL.Text = SQlLayOut(TxtSQL.Text.Trim)
        End If
    End Sub
#End Region
#Region "部品操作 チェックボックス"
    '//****************************************************************************
    '//内容： ExPlain チェックボックス変更チェック
    '//****************************************************************************
    Private Sub ChkEXPLAIN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkEXPLAIN.CheckedChanged
        ' A checked box is highlighted light green; unchecking restores the form's own BackColor.
        If ChkEXPLAIN.Checked = False Then
            ChkEXPLAIN.BackColor = BackColor
        Else
            ChkEXPLAIN.BackColor = Color.LightGreen
        End If
    End Sub
    '//****************************************************************************
    '//内容： Select チェックボックス変更チェック
    '//****************************************************************************
    Private Sub ChkSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelect.CheckedChanged
        If ChkSelect.Checked = False Then
            ChkSelect.BackColor = BackColor
        Else
            ChkSelect.BackColor = Color.LightGreen
        End If
    End Sub
#End Region
#Region "Font操作 "
    '//****************************************************************************
    '//内容： font選択時
    '//****************************************************************************
    Private Sub cmbFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontName.SelectedIndexChanged
        ' Font changes are ignored until the form has been shown, while data is being read, and
        ' while no size is selected, because both the size and the name combo are applied.
        If mbolShown = False Then Exit Sub
        If mbolReadData = True Then Exit Sub
        If CmbFontSize.SelectedIndex = -1 Then Exit Sub
        SetFontSize2SQLTextBox()
        Call pSQLWindowSetFontSize(Me, CmbFontSize, cmbFontName)
    End Sub
#End Region
#Region "値のリストを選択 "
    '//****************************************************************************
    '//内容： フィルター文字
    '//引数： strFindValue :検索ストリング
    '//****************************************************************************
    Private Sub FindStringToLstValueWhere(ByVal strFindValue As String)
        Dim strlist As String = ""
        Try
            ' The filtered list is rebuilt from scratch on each search. Sorting is off while items
            ' are added and switched on afterwards, so the list is sorted once at the end.
            LstValueWhere.Items.Clear()
            LstValueWhere.BeginUpdate()
            LstValueWhere.Sorted = False
            For ii = 0 To LstValue.Items.Count - 1
                strlist = LstValue.Items.Item(ii)
                ' Matching is a case-sensitive substring test on each LstValue entry. Searching
                ' "AB" in "ABC", "XAB" and "abc" keeps "ABC" and "XAB". The "Null" and "データなし"
                ' placeholders are ordinary items and can match too.
                If strlist.IndexOf(strFindValue) > -1 Then
                    LstValueWhere.Items.Add(strlist)
                End If
            Next
            LstValueWhere.Sorted = True
        Catch ex As Exception
        End Try
        ' An exception during the copy is swallowed, and any matches found so far are still shown.
        ' With no matches, the "Not Find" item is added so the list still appears rather than an
        ' empty overlay.
        If LstValueWhere.Items.Count = 0 Then
            LstValueWhere.Items.Add("Not Find")
            LstValueWhere.Visible = True
        Else
            LstValueWhere.Sorted = True
            LstValueWhere.Visible = True
        End If
        ' Pairs with the BeginUpdate above, so the list repaints once with the final items.
        LstValueWhere.EndUpdate()
    End Sub
#End Region
#Region "選択値をSQLに設定 "
    '//****************************************************************************
    '//内容： 【Where】SQLの列値 Gridからの選択値をSQLに設定
    '//****************************************************************************
    Private Sub SetWhereGridtoSQL()
        ' Takes the current grid cell's value, converted by pIn2String, and uses the column header
        ' text as the SQL column name.
        Dim strValue As String = basComm.pIn2String(objGrid.Item(objGrid.CurrentCell.ColumnIndex, objGrid.CurrentCell.RowIndex).Value, False, "", False)
        Dim iCol As Integer = objGrid.CurrentCell.ColumnIndex
        Dim strF3 As String = objGrid.Columns(iCol).HeaderText
        Dim strType As String = ""
        Dim strSql As String = TxtSQL.Text
        Dim strPer As String = ""
        Dim bolWhere As Boolean = False
        Dim strMoji As String = basComm.pRight(TxtSQL.Text.Trim, 1)
        ' A condition normally starts on a new line by prefixing LF.
        Dim strCRLF As String = vbLf

        If TxtSQL.Text.Trim.Length = 0 Then Exit Sub
        ' Column metadata in minfColumn is indexed by grid column number. With empty SQL or no
        ' metadata, nothing is appended.
        If minfColumn Is Nothing Then Exit Sub
        If minfColumn.Count = 0 Then Exit Sub

        ' Line breaks become spaces before the test, so a WHERE that begins a line still matches "
        ' where ". ToLower makes the test case-insensitive. For example, "SELECT * FROM T" + LF +
        ' "WHERE A=1" leads to an AND condition.
        strSql = basComm.pReplaseCRLFtoSpace(strSql)
        If strSql.ToLower.IndexOf(" where ") > -1 Then
            bolWhere = True
        End If
        If strMoji.IndexOf(vbCr) > -1 Then
            strCRLF = ""
        ElseIf strMoji.IndexOf(vbLf) > -1 Then
            strCRLF = ""
        ElseIf strMoji.IndexOf(vbCrLf) > -1 Then
            strCRLF = ""
        End If

        Try
            strType = minfColumn(iCol).strType
            ' Only date/time and character columns get single quotes; other values go in bare. For
            ' example, value ABC in a 文字 column NAME after "SELECT * FROM T" appends an LF and "
            ' WHERE NAME = 'ABC'".
            If strType = "日付/時間" OrElse strType = "文字" Then
                strPer = "'"
                ' Embedded quotes are doubled for SQL, so O'Neil becomes 'O''Neil'.
                strValue = strValue.Replace("'", "''")
            End If
            ' Trimming first makes the new condition follow the last non-blank character of the
            ' statement.
            TxtSQL.Text = TxtSQL.Text.Trim
            If bolWhere = True Then
                TxtSQL.Text &= strCRLF & " AND " & strF3 & " = " & strPer & strValue & strPer
            Else
                TxtSQL.Text &= strCRLF & " WHERE " & strF3 & " = " & strPer & strValue & strPer
            End If
        Catch ex As Exception
        End Try
        ' Focus returns to the editor even when the column type could not be read and nothing was
        ' appended.
        TxtSQL.Focus()
    End Sub
    '//****************************************************************************
    '//内容： SQLの列値 選択値をSQLに設定
    '//****************************************************************************
    Private Sub SetWhereLstValuetoSQL(ByVal objLst As ListBox)
        ' The column name and quote mark come from TxtColumnName, which SetColumnValueList fills,
        ' and from TxtMark. Each selected item is wrapped in the mark, with embedded marks
        ' doubled. With mark ' and selections A and B'C, the IN list is 'A','B''C'.
        Dim strF3 As String = TxtColumnName.Text
        Dim strPer As String = TxtMark.Text
        Dim strValue As String = ""
        Dim strSql As String = TxtSQL.Text
        Dim strMoji As String = basComm.pRight(TxtSQL.Text.Trim, 1)
        Dim bolWhere As Boolean = False
        Dim strCRLF As String = vbLf

        For ii As Integer = 0 To objLst.SelectedItems.Count - 1
            If strValue.Length = 0 Then
                strValue = strPer & Replace(objLst.SelectedItems(ii), strPer, strPer & strPer) & strPer
            Else
                strValue &= "," & strPer & Replace(objLst.SelectedItems(ii), strPer, strPer & strPer) & strPer
            End If
        Next
        Try
            strSql = basComm.pReplaseCRLFtoSpace(strSql)
            ' Uses the same test as SetWhereGridtoSQL: any " where " in the flattened, lower-cased
            ' SQL makes the new condition an AND.
            If strSql.ToLower.IndexOf(" where ") > -1 Then
                bolWhere = True
            End If
            If strMoji.IndexOf(vbCr) > -1 Then
                strCRLF = ""
            ElseIf strMoji.IndexOf(vbLf) > -1 Then
                strCRLF = ""
            ElseIf strMoji.IndexOf(vbCrLf) > -1 Then
                strCRLF = ""
            End If
            TxtSQL.Text = TxtSQL.Text.Trim

            If bolWhere = True Then
                ' The condition ends with a space after the closing parenthesis.
                TxtSQL.Text &= strCRLF & " AND " & strF3 & " IN (" & strValue & ") "
            Else
                TxtSQL.Text &= strCRLF & " WHERE " & strF3 & " IN (" & strValue & ") "
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "値選択リスト設定 "
    '//****************************************************************************
    '//内容： 値のリストを設定する
    '//****************************************************************************
    Private Sub SetColumnValueList(ByVal sql As String, ByVal strColumn As String)
        ' Derives the value query from the current SQL. Everything from the first GROUP BY marker
        ' on is cut, then everything before the first FROM marker, and the FROM keyword is
        ' restored. Take "SELECT A,B FROM T WHERE X=1 GROUP BY A ORDER BY A" for column A. The
        ' GROUP BY cut drops the ORDER BY with it, leaving " FROM T WHERE X=1". The result is a
        ' DISTINCT query on A over that FROM clause, ordered by column 1.
        Dim strGroupBy As String = " GROUP BY "
        Dim strGroupSpace As String = " <GROUP BY> "
        Dim intPosition As Integer = 0
        Dim strMessage As String = ""
        Dim objCom As New Oracle.ManagedDataAccess.Client.OracleCommand
        Dim objdr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing

        Call basCommForm.pShowMessageLabel(Me, lblMessage, True, "取得中です...", 3)
        TxtColumnName.Text = strColumn
        sql = basComm.pReplaseCRLFtoSpace(sql)
        sql = basComm.pStringReplace(sql, strGroupBy, strGroupSpace, -1, True)
        intPosition = sql.IndexOf(strGroupSpace)
        If intPosition > -1 Then
            sql = sql.Substring(0, intPosition)
        End If
        strGroupBy = " FROM "
        strGroupSpace = " <FROM> "

        sql = basComm.pStringReplace(sql, strGroupBy, strGroupSpace, -1, True)
        intPosition = sql.IndexOf(strGroupSpace)
        If intPosition > -1 Then
            sql = sql.Substring(intPosition)
        End If
        sql = basComm.pStringReplace(sql, strGroupSpace, strGroupBy, -1, True)
        ' Drops the first character and everything from " order " on. For " FROM T ORDER BY A", "
        ' order " is at index 7, so Substring(1, 7) leaves "FROM T ".
        If sql.ToLower.IndexOf(" order ") > -1 Then
            sql = sql.Substring(1, sql.ToLower.IndexOf(" order "))
        End If

        sql = "Select DISTINCT " & strColumn & " " & sql & " ORDER BY 1"
        LstValue.Items.Clear()
        LstValue.BeginUpdate()
        LstValue.Sorted = False

        Try
            ' Runs on the shared connection pOraConn. This routine disposes only its own command
            ' and reader, not the connection. Each row's value is read by the column name passed
            ' in.
            objCom.Connection = pOraConn
            objCom.CommandText = sql
            objdr = objCom.ExecuteReader

            Do While objdr.Read
                ' Values that basComm.IsNull reports as null are listed as the text "Null".
                If basComm.IsNull(objdr(strColumn), True) = True Then
                    LstValue.Items.Add("Null")
                Else
                    LstValue.Items.Add(objdr(strColumn))
                End If
            Loop
            objdr.Close()
            objdr.Dispose()
        Catch excpt As Exception
            strMessage = "値リストの取得に失敗しました"
            strMessage &= vbCrLf & " " & excpt.Message
            strMessage &= vbCrLf & "のエラーがありました."
            MsgBox(strMessage, MsgBoxStyle.Critical, "確認")
        Finally
            If objdr IsNot Nothing Then objdr.Dispose()
            objCom.Dispose()
        End Try
        If LstValue.Items.Count = 0 Then
            LstValue.Items.Add("データなし")
        Else
        End If
        ' A new value list always starts unfiltered: the Find caption is reset, the overlay list
        ' hidden, the panel shown and focus put in the search box.
        CmdFind.Text = "Find"

        LstValue.EndUpdate()
        LstValueWhere.Visible = False
        PanValue.Visible = True
        TxtFind.Focus()
        basCommForm.pShowMessageLabel(Me, lblMessage, False, "", 3)
    End Sub
#End Region
#Region "特殊機能 "
    Private Function SQlLayOut(ByVal Sql As String) As String
        Dim strBuf As String = ""
        ' Splitting on LF alone leaves any CR at the end of each line.
        Dim strLine() As String = Sql.Trim.Split(vbLf)
        Dim arrKEY As New ArrayList
        Dim strTrim As String = ""
        Dim ii As Integer = 0
        Dim MM As Integer = 0
        Dim jj As Integer = 0
        Dim kk As Integer = 0
        Dim ff As Integer = 0
        Dim ee As Integer = 0
        Dim strBuff As String = ""
        Dim strKey As String = ""
        Dim strKeyData() As String = {" select ", " update ", " delete ", " insert ", " from ", " where ", " and ", " set ", " group ", " having ", " order "}
        Dim intKeyCount As Integer = 0

        Try
            For ii = 0 To strLine.Length - 1
                If strLine(ii).IndexOf("--") = 0 Then
                    strBuf &= strLine(ii) & vbLf
                Else
                    strTrim = strLine(ii)
                End If
            Next
        Catch Ex As Exception
            ' On an exception the input SQL is returned unchanged.
            strBuf = Sql
        End Try
        SQlLayOut = strBuf
    End Function
#End Region
#Region "フォームの再描画 "
    '//****************************************************************************
    '//内容： フォームの再描画
    '//****************************************************************************
    Public Sub pResizeForm()
        Dim buf As basCommForm.pinfWH
        Dim iStatusHeight As Integer
        Dim iNowHeight As Integer
        Dim iNowWidth As Integer
        Dim iGridAdd As Integer
        Dim iSpracer As Integer
        Dim iFunctionTop As Integer

        ' Setting Me.Width or Me.Height below can raise resize events. While the flag is set, any
        ' nested call returns at once. The flag is cleared after the Try block, so a layout error
        ' does not block later calls.
        If mbolResize = True Then Exit Sub
        mbolResize = True

        buf = basCommForm.pGetFormClientSize(Me)
        ' Top of the area below the button row: the bottom of CmdExecute plus its top margin
        ' again. With Top 5 and Height 25 this gives 35, and TxtSQL's height becomes lblBar.Top -
        ' 35 - spacer.
        iFunctionTop = CmdExecute.Top + CmdExecute.Height + CmdExecute.Top
        iStatusHeight = objStatus.Height
        ' TxtSQL's left margin serves as the uniform gap between all controls.
        iSpracer = TxtSQL.Left
        iGridAdd = 0
        iNowHeight = buf.h - iStatusHeight
        iNowWidth = buf.w

        Try
            ' Enforces the minimum size. A width under 817 becomes 827. A height under 592 becomes
            ' 602, the height is then recomputed from the outer height, and the grid loses 40
            ' pixels to stay inside the form.
            If mFRM_W > iNowWidth Then
                Me.Width = mFRM_W + 10
                iNowWidth = Me.Width
            End If
            If mFRM_H > iNowHeight Then
                Me.Height = mFRM_H + 10
                iNowHeight = Me.Height - iStatusHeight
                iGridAdd = 40
            End If
            ' Keeps the splitter in the lower two thirds: at a height of 600, lblBar.Top is raised
            ' to at least 200.
            If lblBar.Top < (iNowHeight / 3) Then
                lblBar.Top = CInt(iNowHeight / 3)
            End If
            ' The bar fills the width, leaving room for CmdMove on its right. At width 800, bar
            ' Left 4 and CmdMove width 30, the bar is 800-8-30-4 = 758 wide and CmdMove.Left is
            ' 4+758+4 = 766.
            lblBar.Width = iNowWidth - (lblBar.Left * 2) - CmdMove.Width - lblBar.Left
            CmdMove.Left = lblBar.Left + lblBar.Width + lblBar.Left
            CmdMove.Top = lblBar.Top - lblBar.Left

            ' objGridF and lstItem are stacked against the right edge above the splitter. TxtSQL
            ' fills the width to their left, and the result grid fills the area below the
            ' splitter.
            objGridF.Left = iNowWidth - objGridF.Width - iSpracer
            objGridF.Height = lblBar.Top - iSpracer - lstItem.Height - iSpracer - objGridF.Top

            lstItem.Left = iNowWidth - iSpracer - lstItem.Width
            lstItem.Top = objGridF.Top + objGridF.Height + iSpracer
            TxtSQL.Width = iNowWidth - lstItem.Width - TxtSQL.Left - TxtSQL.Left
            TxtSQL.Height = lblBar.Top - iFunctionTop - iSpracer
            objGrid.Top = lblBar.Top + lblBar.Height + iSpracer
            objGrid.Height = iNowHeight - ((lblBar.Top + (lblBar.Height * 1.25) + iSpracer + iGridAdd))
            objGrid.Width = iNowWidth - objGrid.Left - objGrid.Left

            '//----------------------------------
            '//デバックログ出力
            '//----------------------------------
            If iGridAdd = 0 Then
                Debug.Print("A.FORM_H = " & iNowHeight.ToString & " - GridF_H = " & objGrid.Height.ToString)
            Else
                Debug.Print("B.FORM_H = " & iNowHeight.ToString & " - GridF_H = " & objGrid.Height.ToString)
            End If
            ' The error log box covers the result grid exactly, with its close button at the log's
            ' top-right corner.
            TxtSQLErr.Top = objGrid.Top
            TxtSQLErr.Left = objGrid.Left
            TxtSQLErr.Width = objGrid.Width
            TxtSQLErr.Height = objGrid.Height
            CmdCloseLog.Top = TxtSQLErr.Top
            CmdCloseLog.Left = TxtSQLErr.Left + TxtSQLErr.Width - CmdCloseLog.Width

            lblMessage.Top = (Me.Height - lblMessage.Height) / 2.5
            lblMessage.Left = (Me.Width - lblMessage.Width) / 2
            ' The buttons are placed from the right edge leftwards, each one gap apart, in this
            ' order: Close, Clear, Excel2, Excel, BookMarkS, BookMarkF.
            CmdClose.Left = buf.w - CmdClose.Width - iSpracer
            CmdClear.Left = CmdClose.Left - CmdClear.Width - iSpracer
            CmdExcel2.Left = CmdClear.Left - CmdExcel2.Width - iSpracer
            CmdExcel.Left = CmdExcel2.Left - CmdExcel.Width - iSpracer
            CmdBookMarkS.Left = CmdExcel.Left - CmdBookMarkS.Width - iSpracer
            CmdBookMarkF.Left = CmdBookMarkS.Left - CmdBookMarkF.Width - iSpracer
            CmdStop.Top = lblMessage.Top + CmdStop.Height
            CmdStop.Left = (Me.Width - CmdStop.Width) / 2
            CmdUpDate.Top = TxtSQL.Top + TxtSQL.Height
            lblCommit.Top = CmdUpDate.Top
            lblCommit.Left = CmdUpDate.Width + iSpracer
            ' The value panel covers the right column from the top of the form down to the bottom
            ' of lstItem. LstValueWhere gets LstValue's exact bounds, so a filter result replaces
            ' it on screen.
            PanValue.Width = objGridF.Width
            PanValue.Height = objGridF.Top + objGridF.Height + iSpracer + lstItem.Height
            PanValue.Top = 0
            PanValue.Left = objGridF.Left
            LstValue.Width = PanValue.Width - (LstValue.Left * 3)
            CmdCloseValue.Left = PanValue.Width - (LstValue.Left * 2) - (CmdCloseValue.Width)
            CmdFind.Left = CmdCloseValue.Left
            TxtColumnName.Width = CmdCloseValue.Left - TxtColumnName.Left - TxtColumnName.Left
            TxtFind.Width = TxtColumnName.Width

            LstValue.Height = PanValue.Height - LstValue.Top - (LstValue.Left * 2)
            LstValueWhere.Top = LstValue.Top
            LstValueWhere.Left = LstValue.Left
            LstValueWhere.Height = LstValue.Height
            LstValueWhere.Width = LstValue.Width

        Catch Ex As Exception
        End Try
        mbolResize = False
    End Sub
#End Region
#End Region
#Region "Three Num Max/Min "
    Private Function inNum3MinNum(ByVal in1 As Integer, ByVal in2 As Integer, ByVal in3 As Integer) As Integer
        ' Zero counts as empty. Examples: (0,3,0) gives 3, (5,0,0) gives 5, (2,5,9) gives 2,
        ' (5,2,9) gives 2 and (9,5,2) gives 2.
        If in1 = in2 And in2 = in3 Then
            inNum3MinNum = in1
        Else
            If in1 <> 0 And in2 = 0 Then    ' in1 > 0 and in2 = 0(空)
                If in1 <> 0 And in3 = 0 Then
                    inNum3MinNum = in1
                    Exit Function
                End If
            ElseIf in2 <> 0 And in3 = 0 Then    'in2 > 0 and in3 = 0(空)
                inNum3MinNum = in2
                Exit Function
            End If
            If in1 <> 0 And in1 < in2 Then  'in1 < in2
                If in1 <> 0 And in1 < in3 Then  'in1 < in3
                    inNum3MinNum = in1
                    Exit Function
                End If
            End If
            If in2 <> 0 And in2 < in3 Then  'in2 < in3
                inNum3MinNum = in2
            Else
                If in3 <> 0 And in3 < in1 Then '3が最小
                    inNum3MinNum = in3
                Else
                End If
            End If
        End If
    End Function
    Private Function inNum3MaxNum(ByVal in1 As Integer, ByVal in2 As Integer, ByVal in3 As Integer) As Integer
        ' Returns the largest of the three. With in1 not above in2, the in2 > in3 test picks in2,
        ' else in3. (7,2,5) gives 7, (2,7,5) gives 7, (2,5,7) gives 7 and (5,2,5) gives 5.
        If in1 = in2 And in2 = in3 Then
            inNum3MaxNum = in1
        ElseIf in1 > in2 Then   'in1 > in2
            If in1 > in3 Then   'in1 で Max
                inNum3MaxNum = in1
            Else
                inNum3MaxNum = in3  'in3 で Max in1<=in3
            End If
        ElseIf in2 > in3 Then   'in2 max
            inNum3MaxNum = in2
        Else
            If in3 > in1 Then  'in3 max
                inNum3MaxNum = in3
            Else
            End If
        End If
    End Function
#End Region
#Region "CLIPBORD "
    ''' <summary>
    ''' Replaces the current selection in TxtSQL with strMoji and puts the caret just after it. With
    ''' text "SELECT X", the caret at 7 and "X" selected, pasting "Y" gives "SELECT " + "Y" + "" and
    ''' caret 8. Mid is 1-based, hence the +1 offsets.
    ''' </summary>
    Private Sub ClipBoardPaste(ByVal strMoji As String)
        Dim intSelect As Integer = TxtSQL.SelectionStart
        Dim intAddLen As Integer = 0
        Dim intLength As Integer = TxtSQL.SelectedText.Length
        If basComm.IsNull(strMoji, True) = False Then
            ' When basComm.IsNull reports the text null, the caret does not advance.
            intAddLen = Len(strMoji)
        End If
        If intSelect = 0 AndAlso TxtSQL.Text.Length = 0 Then
            TxtSQL.Text = strMoji
        Else
            Dim strL As String = ""
            Dim strR As String = ""
            strL = Mid(TxtSQL.Text, 1, intSelect)
            strR = Mid(TxtSQL.Text, intSelect + 1 + intLength)
            TxtSQL.Text = strL & strMoji & strR
        End If
        TxtSQL.SelectionStart = intSelect + intAddLen
    End Sub
    Public Sub pGetSQL(ByVal strFile As String)
        ' Loads the given file into the editor.
        Call GetSaveSql(eGetSave.eGet, strFile)
    End Sub
    Public Sub pSaveSQL()
        ' Saves the editor to the file derived from the form caption.
        Call GetSaveSql(eGetSave.eSave)
    End Sub
    Private Sub GetSaveSql(ByVal bolGet As eGetSave, Optional ByVal strFile As String = "")
        Dim strPath As String = ""
        Dim strMessage As String = ""
        Dim objSRD As System.IO.StreamReader = Nothing
        Dim objSWR As System.IO.StreamWriter = Nothing
        Dim strSqlLine As String = ""
        Dim strSQL As New System.Text.StringBuilder
        Dim strSQLErr As New System.Text.StringBuilder
        Dim bolErr As Boolean = False

        ' Files live under a folder that depends on the current connect string and user. A save
        ' uses its "Sql" subfolder, created if missing, and names the file after the form caption
        ' with invalid characters replaced, plus ".sql".
        strPath = basOracleTool.pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        If bolGet = eGetSave.eGet Then
        Else
            strFile = basFile.pReplaceInvalidChar(Me.Text, True) & ".sql"
            strPath = basFile.pAdd_PathFileNet(strPath, "Sql")
            basFile.pCreatePath(strPath)
            strFile = basFile.pAdd_PathFileNet(strPath, strFile)
        End If
        Try
            If bolGet = eGetSave.eGet Then
                ' mbolEventsReadSQL stays True while a file is loaded and is reset afterwards,
                ' including in the outer Catch.
                mbolEventsReadSQL = True
                ' A missing file leaves the editor unchanged.
                If IO.File.Exists(strFile) = True Then
                    objSRD = New System.IO.StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    Try
                        Do
                            strSqlLine = objSRD.ReadLine
                            If strSqlLine Is Nothing Then Exit Do
                            ' Lines before the "SQLERR:" marker form the SQL, joined with LF.
                            ' Lines after it form the error log, joined with CRLF. The marker line
                            ' itself is dropped. This reverses the layout the save branch writes.
                            If strSqlLine = "SQLERR:" Then bolErr = True
                            If bolErr = True Then
                                If strSqlLine = "SQLERR:" Then

                                Else
                                    If strSQLErr.Length = 0 Then
                                        strSQLErr.Append(strSqlLine)
                                    Else
                                        strSQLErr.Append(vbCrLf & strSqlLine)
                                    End If
                                End If
                            Else
                                If strSQL.Length = 0 Then
                                    strSQL.Append(strSqlLine)
                                Else
                                    strSQL.Append(vbLf & strSqlLine)
                                End If
                            End If
                        Loop While strSqlLine Is Nothing = False
                        TxtSQL.Text = strSQL.ToString
                        If bolErr = True Then
                            TxtSQLErr.Text = strSQLErr.ToString
                            TxtSQLErr.Visible = True
                        End If
                        ' The status bar shows the character count of the loaded SQL.
                        objlblStatusNum.Text = TxtSQL.Text.Length 'ステータスバーも更新
                    Catch Ex As Exception
                    Finally
                        objSRD.Close()
                    End Try
                    Call SetTextBoxSQLColor()
                End If
                mbolEventsReadSQL = False
            Else
                ' Any old file is deleted before writing, so empty SQL leaves no file at all.
                basFile.pFileDelete(strFile, strMessage)
                If TxtSQL.Text.Length = 0 Then Exit Sub
                objSWR = New System.IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                Try
                    objSWR.WriteLine(TxtSQL.Text)
                    If TxtSQLErr.Visible = True Then
                        objSWR.WriteLine("SQLERR:")
                        objSWR.WriteLine(TxtSQLErr.Text)
                    End If
                Finally
                    objSWR.Close()
                End Try
            End If
        Catch exExcept As Exception
            If bolGet = eGetSave.eGet Then
                mbolEventsReadSQL = False
            Else
                ' Only save failures are reported to the user; load failures just reset the
                ' loading flag.
                MsgBox("SQLの保存に失敗しました" & vbCrLf & exExcept.Message, MsgBoxStyle.Critical, "確認")
            End If
        End Try
    End Sub
    '//****************************************************************************
    '//内容： SQLの実行
    '//****************************************************************************
    Public Sub pExecuteSQL()
        ' Public entry point that runs the SQL through this form's ExecuteSQL.
        Call ExecuteSQL()
    End Sub
#End Region
End Class
