Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

Partial Public Class frmTables

	''' <summary>
	''' Placeholder row put into LstTables when the table query fails.
	''' LstObject_SelectedIndexChanged compares the selected text to it and ignores it, so it never
	''' opens a table window.
	''' </summary>
	Private Const mMSG_NOTABLE As String = "<テーブルなし>"
	''' <summary>
	''' Labels for the three CmbWhere search modes. ORAGetTableList2LstObject matches CmbWhere.Text
	''' against them to decide where the % wildcard goes in the LIKE clause: on both sides, at the
	''' end, or at the start.
	''' </summary>
	Private Const mMSG_含む As String = "含む"
	Private Const mMSG_始まる As String = "始まる"
	Private Const mMSG_終わる As String = "終わる"

	''' <summary>
	''' Set by frmDbInfo_KeyDown after it handles CTRL+C or CTRL+S on LstTables. frmDbInfo_KeyPress
	''' then swallows the KeyPress raised by the same keystroke and clears the flag, so the key does
	''' not reach the list as a typed character.
	''' </summary>
	Private mbolListBoxKeyDownCTRL_C As Boolean = False
	Private mbolListBoxKeyDownCTRL_S As Boolean = False

	''' <summary>
	''' Always saves this form's window settings. The bookmark reset, SQL history, per-user
	''' exclusion list and connection setting are saved only when a login is active.
	''' </summary>
	Public Sub pFormClose()
		Dim intType As Integer
		Dim objlstBox As ListBox
		pGetSaveFormSetting(eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
		' CmdLogin is disabled exactly while logged in, because EnabledControl2Login sets it to
		' Not bolLogInOk. This test therefore stands for "a session is open".
		If CmdLogin.Enabled = False Then

			'BookMark情報の再設定
			'再表示用にクリアーする.
			intType = frmMDI.eGetSaveBookMark.eNONE
			' The bookmark list is passed through a local variable, and whatever pGetSaveBookMark
			' leaves in that variable is assigned back to frmMDI.LstBookMark.
			objlstBox = frmMDI.LstBookMark
			pGetSaveBookMark(intType, objlstBox)
			frmMDI.LstBookMark = objlstBox

			frmSQLHistory.pSaveSqlHistory()

			'終了時のDB情報の保存
			Call GetSaveFormSettingConnectLogInUser(eGetSave.eSave)
			'ログイン情報ファイル出力
			pinfConn.Connect = TxtConn.Text
			' The saved user and password come from the hidden owner textboxes, which LoginAction
			' filled from the values used at login, rather than from TxtUser and TxtPass.
			Dim infLogOwner As pinfConnectSetting = pinfConn
			infLogOwner.User = TxtLogOwner.Text.ToString
			infLogOwner.Password = TxtLogOwnerPass.Text.ToString
			' The connection setting is stored under the connect string and user currently in the
			' login textboxes.
			pGetSaveConnectSetting(eGetSave.eSave, _
								   pIn2String(TxtConn.Text, False, "", False), _
								   pIn2String(TxtUser.Text, False, "", False), _
								   infLogOwner)

		End If

	End Sub

	''' <summary>
	''' Stays False from Load until Shown sets it. While it is False, Resize does no layout and the
	''' lstDb and LstUser selection handlers return at once, so list filling during Load does not
	''' overwrite the login textboxes.
	''' </summary>
	Private mActiveForm As Boolean = False		'初期処理用

	''' <summary>
	''' Removes a window title from LstWindow with redraw suspended, and ignores any exception from
	''' the removal. When the list ends up empty, pfrmActiveSQLWindow is cleared so no window stays
	''' referenced as the active SQL window.
	''' </summary>
	Public Sub pLstWindows2Remove(ByVal strName As String)
		Try
			Call pControlRedrawOff(Me.LstWindow)
			Me.LstWindow.Items.Remove(strName)
			Call pControlRedrawOn(Me.LstWindow)
		Catch ex As Exception
		End Try

		' This check runs even if the removal failed, so an already empty list still clears the
		' active SQL window reference.
		If Me.LstWindow.Items.Count = 0 Then
			pfrmActiveSQLWindow = Nothing
		End If

	End Sub

	''' <summary>
	''' Adds a window title through pAddListBoxItem. bolSelect is passed through, so a caller can
	''' also select the new entry, which activates that window through
	''' LstWindow_SelectedIndexChanged.
	''' </summary>
	Public Sub pLstWindowListAdd(ByVal strName As String, Optional ByVal bolSelect As Boolean = False)
		Call pAddListBoxItem(strName, Me.LstWindow, True, False, bolSelect, False, False, False, True)
	End Sub

	''' <summary>
	''' A plain removal. Unlike pLstWindows2Remove it neither suspends redraw nor clears
	''' pfrmActiveSQLWindow when the list empties.
	''' </summary>
	Public Sub pLstWindowListDel(ByVal strName As String)
		'Oracle情報画面...
		Try
			Me.LstWindow.Items.Remove(strName)
		Catch ex As Exception
		End Try

	End Sub

	''' <summary>
	''' pFormClose runs for every close reason except Application.Exit, so settings and history are
	''' saved when the form is closed in other ways.
	''' </summary>
	Private Sub frmDbInfo_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		If eventArgs.CloseReason = CloseReason.ApplicationExitCall Then

		Else
			Call pFormClose()
		End If

	End Sub

	''' <summary>
	''' A user close is cancelled, so this form stays open for the whole session. Load also removes
	''' its title-bar close button, and any other close reason is let through.
	''' </summary>
	Private Sub frmDbInfo_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If eventArgs.CloseReason = CloseReason.UserClosing Then
			eventArgs.Cancel = True
		Else

		End If
	End Sub

	''' <summary>
	''' Restores the window layout, the last login values and checkbox states, and the saved
	''' connection list. It then puts every login-dependent control into the logged-off state, hides
	''' the helper controls until they are needed, and sets up the lstDb overlay and the CmbWhere
	''' choices.
	''' </summary>
	Private Sub frmDbInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call pGetSaveFormSetting(eGetSave.eGet, Me, False, False, False, True, True, False, False, False)

		Call GetSaveFormSetting(eGetSave.eGet)

		Call GetSaveConnectDbList(eGetSave.eGet)

		Call EnabledControl2Login(False)

		Call pRemoveTitleBarCloseButtom(Me)

		TxtLogOwner.Visible = False
		TxtLogOwnerPass.Visible = False
		LstUser.Visible = False
		CmdMemo.Enabled = False
		CmdExclusion.Enabled = False

		CmdSQL.Visible = False
		CmdStop.Visible = False

		TxtConnSelect.Visible = False
		TxtExclusion.Visible = False

		' KeyPreview lets frmDbInfo_KeyDown and frmDbInfo_KeyPress see keys before the focused
		' control does. Without it, the CTRL shortcuts and Enter-to-login would only work while
		' the form itself has focus.
		Me.KeyPreview = True
		'DB選択一覧
		With lstDb
			' lstDb is laid over LstTables at the same position and width, with a fixed height of
			' 166. It stays hidden until CmdLoginList toggles it.
			.Left = LstTables.Left
			.Top = LstTables.Top
			.Width = LstTables.Width
			.Height = 166
			.Visible = False
		End With

		'SQL WHERE の　検索区分
		With CmbWhere
			' The order matters: index 0, "starts with", is the default. EnabledControl2Login also
			' resets the combo to index 0 on every login state change.
			.Items.Add(mMSG_始まる)
			.Items.Add(mMSG_終わる)
			.Items.Add(mMSG_含む)
			.SelectedIndex = 0
		End With

		'システム設定情報の再設定
		Call pGetSaveSystemSetting(pIn2String(pinfConn.Connect, False, "", False), pIn2String(pinfConn.User, False, "", False), eGetSave.eGet, pinfSys)

		'初期処理完了.
		mActiveForm = False

	End Sub

    ''' <summary>
    ''' With CTRL held, Z toggles login and logoff, S and C act on the selected LstTables row, and W
    ''' jumps to the window list. Without CTRL, Enter in a login textbox or in lstDb starts a login.
    ''' </summary>
    Private Sub frmDbInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		'SHIFT,CTRL,ALTキーで既定値を変更した場合,問題が発生する.
		If e.Control Then

			Select Case e.KeyCode

 				' CTRL+Z logs in while the login button is enabled (logged off) and logs off
 				' otherwise. After a login, focus moves to the table list.
 				Case Keys.Z	'CTRL ＋ Z  (元に戻す)
					'LOGIN状態なら LOGIN.
					'LOGIN状態でないなら　LOGOFF
					If CmdLogin.Enabled Then
						e.Handled = True
						Call CmdLogin_Click(sender, e)
						LstTables.Focus()
					Else
						e.Handled = True
						Call CmdLogOff_Click(sender, e)
					End If

				Case Keys.S	'CTRL ＋ S  (テーブル定義書作成)
					e.Handled = True
					' TypeName returns the control's class name. Only a ListBox whose name is
					' LstTables reacts; any other focused control leaves CTRL+S without effect
					' apart from e.Handled.
					If TypeName(Me.ActiveControl).ToLower = "listbox" Then
						With CType(Me.ActiveControl, System.Windows.Forms.ListBox)

							Select Case .Name.ToLower
								Case "lsttables"
									If Me.LstTables.SelectedIndex = -1 Then
									Else
										' Delegates to objMenuTableSelect_Click, which runs
										' frmTableInfo.CmdSQL_Click for the object loaded in the
										' shared table form. The flag then suppresses the KeyPress
										' that follows.
										Call objMenuTableSelect_Click(sender, e)
										mbolListBoxKeyDownCTRL_S = True
									End If
							End Select

						End With

					End If

				Case Keys.C	'CTRL ＋ C  (クリップボードにコピー)
					If TypeName(Me.ActiveControl).ToLower = "listbox" Then
						With CType(Me.ActiveControl, System.Windows.Forms.ListBox)

							Select Case .Name.ToLower
								Case "lsttables"
									If Me.LstTables.SelectedIndex = -1 Then
									Else
										Dim strItem() As String
										' List rows are "name<TAB>type". The name part is passed
										' through pGetTableName, and Trim removes the right
										' padding added by pAddRightSpace. For example, "EMP"
										' padded to 32 characters, then a tab and "TABLE", puts
										' just "EMP" on the clipboard.
										strItem = Split(Me.LstTables.SelectedItem.ToString, vbTab)
										strItem(0) = pGetTableName(strItem(0))
										' The True argument keeps the copied text on the clipboard
										' after the application exits.
										System.Windows.Forms.Clipboard.SetDataObject(Trim(strItem(0)), True)
										mbolListBoxKeyDownCTRL_C = True

									End If

							End Select

						End With

					End If

				' CTRL+Q is matched here but has no action.
				Case Keys.Q	'CTRL ＋ Q	SQL窓を開く.

				' Focuses the window list and selects the first entry if none is selected. Setting
				' SelectedIndex raises LstWindow_SelectedIndexChanged, which activates that
				' window.
				Case Keys.W	'CTRL ＋ W	ウィンドウリスト
					Me.LstWindow.Focus()
					If Me.LstWindow.Items.Count = 0 Then
					Else
						If Me.LstWindow.SelectedIndex = -1 Then
							Me.LstWindow.SelectedIndex = 0
						Else
						End If
					End If

			End Select

		Else

			Select Case e.KeyCode

				Case Keys.Enter

					Select Case Me.ActiveControl.Name.ToLower

						' Login runs only after ChkDbConnectInf finds all three fields filled.
						' Otherwise focus moves to the first empty one.
						Case "txtconn", "txtuser", "txtpass"
							If ChkDbConnectInf() = eRetCode.failed Then
							Else
								Call CmdLogin_Click(sender, e)
							End If

						' Enter in lstDb first copies the highlighted entry into the login
						' textboxes, then logs in with those values.
						Case "lstdb"
							Call lstDb_DoubleClick(sender, e)
							Call CmdLogin_Click(sender, e)

					End Select

			End Select
		End If

	End Sub

	''' <summary>
	''' Checks the connect string, user and password in that order. It returns failed and focuses
	''' the first empty field, and returns ok only when all three are non-empty.
	''' </summary>
	Private Function ChkDbConnectInf() As eRetCode
		ChkDbConnectInf = eRetCode.ok
		If Me.TxtConn.Text.Length = 0 Then
			ChkDbConnectInf = eRetCode.failed
			TxtConn.Focus()
		ElseIf Me.TxtUser.Text.Length = 0 Then
			ChkDbConnectInf = eRetCode.failed
			TxtUser.Focus()
		ElseIf Me.TxtPass.Text.Length = 0 Then
			ChkDbConnectInf = eRetCode.failed
			TxtPass.Focus()
		End If

	End Function

	''' <summary>
	''' Swallows exactly one KeyPress after a handled CTRL+C or CTRL+S. When both flags are set,
	''' CTRL+C is cleared first.
	''' </summary>
	Private Sub frmDbInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		If mbolListBoxKeyDownCTRL_C Then
			e.Handled = True
			mbolListBoxKeyDownCTRL_C = False
		ElseIf mbolListBoxKeyDownCTRL_S Then
			e.Handled = True
			mbolListBoxKeyDownCTRL_S = False
		Else

		End If

	End Sub

	'コントロール配置
	Private Sub frmDbInfo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		' Layout runs only after Shown. LstTables.Location.X serves as the margin on every side.
		If mActiveForm Then
			Dim objFormWH As pinfWH
			objFormWH = pGetFormClientSize(Me)


			' For example, with a client width of 300 and X=8, LstTables becomes 300-16=284 wide.
			Me.LstTables.Width = objFormWH.w - Me.LstTables.Location.X * 2

			' The height leaves room for LstWindow below plus two margins. For example, client
			' height 600, Y=100, LstWindow height 150 and X=8 give 600-100-150-16=334.
			Me.LstTables.Height = objFormWH.h - Me.LstTables.Location.Y - Me.LstWindow.Height - Me.LstTables.Location.X * 2

			Me.LstWindow.Width = Me.LstTables.Width
			Me.LstWindow.Top = Me.LstTables.Location.Y + Me.LstTables.Height
			Me.lstDb.Width = Me.LstTables.Width

			' LstUser overlays LstWindow in the same way lstDb overlays LstTables. The two are
			' shown and hidden together.
			Me.LstUser.Top = Me.LstWindow.Top
			Me.LstUser.Left = Me.LstWindow.Left
			Me.LstUser.Width = Me.LstWindow.Width
			Me.LstUser.Height = Me.LstWindow.Height

			' CmdLoginList is pinned to the right edge, and TxtConn shrinks so the button fits
			' beside it. TxtUser and TxtPass have no button next to them, so they get the extra
			' width.
			Me.CmdLoginList.Left = objFormWH.w - Me.CmdLoginList.Width
			Me.TxtConn.Width = objFormWH.w - Me.TxtConn.Left - Me.CmdLoginList.Width - Me.LstTables.Left * 2

			Me.TxtUser.Width = objFormWH.w - Me.TxtConn.Left - Me.LstTables.Left * 2
			Me.TxtPass.Width = objFormWH.w - Me.TxtConn.Left - Me.LstTables.Left * 2

			' The exclusion editor covers LstTables exactly and is toggled by CmdExclusion.
			Me.TxtExclusion.Top = Me.LstTables.Top
			Me.TxtExclusion.Left = Me.LstTables.Left
			Me.TxtExclusion.Height = Me.LstTables.Height
			Me.TxtExclusion.Width = Me.LstTables.Width

			Me.CmdSort.Top = Me.LstWindow.Top
			Me.CmdSort.Left = Me.LstWindow.Left + Me.LstWindow.Width - Me.CmdSort.Width

			'Stopボタン
			Me.CmdStop.Left = CmdFind.Left + CmdFind.Width + LstTables.Left
			Me.CmdStop.Top = CmdFind.Top

		End If

	End Sub

	''' <summary>
	''' Enables layout, runs Resize once for the real client size, then clears any selection in
	''' TxtConn. TxtConn_GotFocus selects all of its text when it gets focus.
	''' </summary>
	Private Sub frmDbInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		mActiveForm = True

		Call frmDbInfo_Resize(sender, e)

		Me.TxtConn.SelectionStart = 0
		Me.TxtConn.SelectionLength = 0

	End Sub

	''' <summary>
	''' Re-entrancy guard shared by login, the login-list toggle, refresh and the table info export.
	''' Handlers that start those actions exit while it is set. This also stops the refill of
	''' CmbWhereMoji during a reload from starting another refresh through
	''' CmbWhereMoji_SelectedIndexChanged.
	''' </summary>
	Private mbolEvents As Boolean = False

	''' <summary>
	''' Hides the connection and user overlays, then checks user, password and connect string in
	''' that order. Each missing field gets its own message and focus. Only when all three are
	''' present does LoginAction run.
	''' </summary>
	Private Sub CmdLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLogin.Click
		' DBへLoginする
		'メニュー処理中はログイン処理を行わない.
		If mbolEvents Then Exit Sub

		Dim strParams() As String = New String(0) {}
		Dim strWk As String = ""

		' Closes the connection list if it is open, so the table list it covers becomes visible
		' again.
		If lstDb.Visible Then
			lstDb.Visible = False
		End If
		LstUser.Visible = lstDb.Visible

		TxtUser.Focus()

		' IsNull is called with True on each field. A failing field shows a message and takes
		' focus, so at most one message appears per click.
		If IsNull(Me.TxtUser.Text, True) Then
			strWk = "ユーザー名が未設定です."
			MsgBox(strWk, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
			Me.TxtUser.Focus()
		ElseIf IsNull(Me.TxtPass.Text, True) Then
			strWk = "パスワードが未設定です."
			MsgBox(strWk, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
			Me.TxtPass.Focus()
		ElseIf IsNull(Me.TxtConn.Text, True) Then
			strWk = "接続先が未設定です."
			MsgBox(strWk, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
			Me.TxtConn.Focus()
		Else
			' The result of LoginAction is kept in pbolOraConn for use elsewhere.
			pbolOraConn = LoginAction(sender, e)

		End If

	End Sub

	''' <summary>
	''' The table list fetch inside ORAGetTableList2LstObject opens the Oracle connection, so it
	''' must succeed first. Every later step uses pOraConn. On failure the code jumps to Get_end,
	''' which still sets the controls for the outcome and saves the form settings.
	''' </summary>
	Private Function LoginAction(ByVal sender As System.Object, ByVal e As System.EventArgs) As eRetCode
		Dim bolLogin As Boolean = False
		Try

			' The guard is raised before DoEvents, so a second login click processed during this
			' call exits at once.
			mbolEvents = True
			pLogOut = False

			' Lets pending messages run, for example the repaint after lstDb was hidden, before
			' the slow connection work begins.
			Application.DoEvents()
			'ログオン情報
			pinfConn.Connect = Me.TxtConn.Text
			' pinfConn then holds the login values. Many per-user paths and settings below are
			' derived from pinfConn.Connect and pinfConn.User.
			pinfConn.User = Me.TxtUser.Text
			pinfConn.Password = Me.TxtPass.Text

			'ログオン情報　ログオン先
			Me.TxtLogOwner.Text = pIn2String(pinfConn.User, False, "", False)
			' The hidden owner textboxes keep the login user and password. pFormClose saves them
			' from there.
			Me.TxtLogOwnerPass.Text = pIn2String(pinfConn.Password, False, "", False)

			'表一覧情報取得表示処理
			pRetVal = ORAGetTableList2LstObject(True)
			' A failed table fetch means the connection could not be made. The steps below are
			' skipped and the form stays in the logged-off state.
			If pRetVal = eRetCode.failed Then
				bolLogin = False
				GoTo Get_end
			End If

			'各情報表示
			frmMDI.pPutStatusMessage("初期化中です...", True, True, False)

			' Clearing mstrConnect makes the next lstDb selection reload LstUser, even for the
			' same connect string.
			mstrConnect = ""

			'画面等表示をログインDB毎に毎に設定し直し
			Call pGetSaveConnectSetting(eGetSave.eSave, _
										pIn2String(Me.TxtConn.Text, False, "", False), _
										pIn2String(Me.TxtUser.Text, False, "", False), _
										pinfConn)
			' Settings are saved per connect string and user first, then pGetSystemSetting reloads
			' the system settings for this login.
			Call frmSetting.pGetSystemSetting()

			Dim bolRet As Boolean

			' The Oracle info form is shown only when pPutOracleInfo reports True.
			bolRet = frmOracleInfo.pPutOracleInfo()
			frmOracleInfo.Visible = bolRet

			Me.CmdMemo.Enabled = True
			Me.CmdExclusion.Enabled = True
			bolLogin = True

			'OracleでReservedWordの一覧を取得して、ファイル出力します。
			'接続時にOracleに接続できるのが前提です。
			Call pPutOracleReservedWordToFile()
			' Loads the reserved words just written to file into shared state, so the file write
			' must come first.
			Call pSetPublic2OrcleReservedWord()
			'Bookmark情報の取得
			Dim intType As Integer = frmMDI.eGetSaveBookMark.eOraConnect
			Call pGetSaveBookMark(intType, frmMDI.LstBookMark)

			'sqlHistoryの取得
			Call frmSQLHistory.pGetSqlHistory()

			'接続DB情報リストの保存
			Call GetSaveConnectDbList(eGetSave.eSave)

			' The existing comment below says a SQL window always opens. OpenSqlWindow reopens the
			' SQL saved per user. When it returns failed (no saved files), pCmdSQL_Click opens one
			' empty window instead.
			Call pOpensSQLWindowSetItem()

			Dim retCode As eRetCode

			'Open_SQL_WINDOWSがチェックあり、なしに関係なく、必ずSQL窓は開かれます。
			retCode = OpenSqlWindow()
			' OpenSqlWindow returns failed when the folder check fails, no .sql files exist or an
			' exception occurs. All of these lead to a blank window.
			If retCode = eRetCode.failed Then
				Call pCmdSQL_Click(sender, e)
			End If

			'TITLE設定
			frmMDI.Text = pGetAppTitleConnUser()

			'LstWindowの並び替え
			objMenuWindowSort_Click(sender, e)

			' The memo button turns red when pChkMemoFile returns ok; otherwise it takes the login
			' button's colour.
			retCode = pChkMemoFile()
			If retCode = eRetCode.ok Then
				Me.CmdMemo.BackColor = System.Drawing.Color.Red
			Else
				Me.CmdMemo.BackColor = CmdLogin.BackColor
			End If

			'DDLの作成のため、未取得なら取得
			If pstrOracleDicWord Is Nothing Then
				' The dictionary word list is fetched only while pstrOracleDicWord is still
				' Nothing.
				Call pODPOraGetDicList(pOraConn)
			End If
			'ZZ テーブル ユーザーに乗っているか確認
			If pbolZZTableInfo = False Then
				' ORAGetTableList2LstObject runs the same check, so this call only happens when
				' that check did not set the flag.
				pRetVal = pODPOraChkZZTableInfo(pOraConn)
				If pRetVal = eRetCode.ok Then
					pbolZZTableInfo = True
				Else
					pbolZZTableInfo = False
				End If

			End If
			'日本語項目名
			frmTableInfo.TxtJPNName.Visible = pbolZZTableInfo  '情報がなくても処理自体が行われないので問題なし
			' These controls are shown only when the ZZ table check succeeded.
			frmTableInfo.CmdUpdateJPN.Visible = pbolZZTableInfo  '情報がなくても処理自体が行われないので問題なし
			Me.CmdSaveTableInfo.Visible = pbolZZTableInfo  '情報がなくても処理自体が行われないので問題なし

			' The shared table form goes back to the configured sample row count. TableDataPut
			' also restores this value when it finishes.
			frmTableInfo.pintPutDataRow = pinfSys.intSampleRecNum

			'Window情報クリアー
			frmMDI.pPutStatusMessage("", True, True, False)

		' Reached both after a successful login and directly from the failed table fetch. bolLogin
		' tells the two apart.
		Get_end:

			' Sets every login-dependent control on this form, frmMDI and frmTableInfo in one
			' place.
			Call EnabledControl2Login(bolLogin)

			'最後にフォーム情報設定
			Call GetSaveFormSetting(eGetSave.eSave)
			mbolEvents = False
			' ok is returned only when the steps after the table fetch have run.
			If bolLogin Then LoginAction = eRetCode.ok Else LoginAction = eRetCode.failed
		Catch ex As Exception
			' An exception returns failed and releases the guard, so the login button works again.
			LoginAction = eRetCode.failed
			mbolEvents = False
			MsgBox(ex.Message, MsgBoxStyle.Critical, "確認")

		End Try
	End Function

	''' <summary>
	''' pLogOut stays True during teardown. Controls are disabled first, then logon settings are
	''' saved, SQL windows closed and the info forms reset, lists cleared, the per-user exclusion
	''' list saved, and finally the connection closed.
	''' </summary>
	Private Sub CmdLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLogOff.Click
		Dim strMsg As String = ""
		pLogOut = True

		' DBから ログオフする


		'コントロールの初期化
		Call EnabledControl2Login(False)

		'ログオフ前の保存とフォームのクリア
		Call frmMDI.pSaveLogonSetting()

		'接続中のテーブル情報のクリア
		Call pCloseSQLWindowForm()
		' Resets both info forms so no data from the closed session remains in them.
		Call frmTableInfo.pFormIni(True)
		Call frmOracleInfo.pFormIni()

		LstTables.Items.Clear()

		' Clearing this makes the first table selection after the next login count as new, so the
		' shared table form reloads.
		mPrevSelectTable = ""

		Me.TxtLogOwner.Text = ""
		Me.TxtLogOwnerPass.Text = ""
		Me.CmdMemo.Enabled = False
		Me.CmdMemo.BackColor = CmdLogin.BackColor

		Me.CmdExclusion.Enabled = False
		Me.TxtExclusion.Visible = False

		'終了時のDB情報の保存  ⇒　ログン後更新のはず.
		Call GetSaveFormSettingConnectLogInUser(eGetSave.eSave)

		' ｸﾛｰｽﾞ
		pRetVal = pODPOraDisConnect(pOraConn, strMsg)

		'データベース情報
		pUser = ""
		' Clears the credentials that ORAGetTableList2LstObject copied into shared fields.
		pPass = ""
		pDataSource = ""

		'テーブルの更新
		pbolZZTableInfo = False
		' The next login checks the ZZ table again, because pbolZZTableInfo was reset just above.
		Me.CmdSaveTableInfo.Visible = False

		' The Oracle info entry is removed from the window list by its title before the form is
		' hidden.
		If frmOracleInfo.Visible Then
			Call pLstWindowListDel(frmOracleInfo.Text)
			frmOracleInfo.Visible = False
		End If

		' The MDI title goes back to the plain application title after the connection-specific
		' title set at login.
		frmMDI.Text = pAppTitle

        ' Clears any selection in TxtConn.
        Me.TxtConn.SelectionStart = 0
        Me.TxtConn.SelectionLength = 0
		' Cleared again once teardown is done.
		pLogOut = False

	End Sub

	''' <summary>
	''' Toggles lstDb and LstUser together. When opened, the connection list is sorted once and the
	''' first row is selected if none is. That selection raises lstDb_SelectedIndexChanged, which
	''' fills the login textboxes.
	''' </summary>
	Private Sub CmdLoginList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLoginList.Click

		If mbolEvents Then Exit Sub
		mbolEvents = True
		'DB名の選択
		lstDb.Visible = Not lstDb.Visible
		' LstUser follows lstDb's visibility.
		LstUser.Visible = lstDb.Visible
		If lstDb.Visible Then
			' Turning Sorted on and then off sorts the current rows once and lets later additions
			' keep their insertion position.
			lstDb.Sorted = True
			lstDb.Focus()
			If Me.lstDb.Items.Count = 0 Then
			Else
				' Nothing is selected for an empty list.
				If Me.lstDb.SelectedIndex = -1 Then
					Me.lstDb.SelectedIndex = 0
				End If
			End If
			' Sorting is switched off again after the one-time sort.
			lstDb.Sorted = False
		End If
		mbolEvents = False
	End Sub

	''' <summary>
	''' Opens a new, empty SQL window. The objMenuOptionSQLWindow check state is passed to
	''' pOpenSQLWindows.
	''' </summary>
	Public Sub pCmdSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSQL.Click
		'SQL 画面の呼び出し
		Call pOpenSQLWindows("", Me, "", frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
	End Sub

	''' <summary>
	''' While logged off, double-clicking the label clears all login fields and unticks SYSDBA.
	''' While logged in, it only moves focus.
	''' </summary>
	Private Sub lblConnect_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lblConnect.DoubleClick
		If CmdLogin.Enabled Then
			Me.TxtUser.Text = ""
			Me.TxtPass.Text = ""
			Me.ChkSYSDBA.Checked = False
			Me.TxtConn.Text = ""
		Else
		End If

		Me.TxtConn.Focus()

	End Sub

	''' <summary>
	''' Reloads the table list with the current filters.
	''' </summary>
	Private Sub CmdRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdRefresh.Click
		'オブジェクト一覧表示処理
		If mbolEvents Then Exit Sub
		' The guard also stops CmbWhereMoji_SelectedIndexChanged from starting a nested refresh.
		mbolEvents = True
		' The exclusion editor is hidden before its contents are used for filtering.
		Me.TxtExclusion.Visible = False
		' The exclusion text is saved first because ORAGetTableList2LstObject reloads TxtExclusion
		' from that per-user file before filtering. Without this save, unsaved edits would be
		' lost.
		Call GetSaveFormSettingConnectLogInUser(eGetSave.eSave)
		' Called without bolLogOn, so the prefix list in CmbWhereMoji is kept as built at login.
		Call ORAGetTableList2LstObject()
		If Me.LstTables.Items.Count = 0 Then
		Else
			LstTables.Focus()
		End If
		'DBL Click Cmd Enabled = False
		Me.CmdLoginList.Enabled = False
		' Keeps the login buttons disabled, as in the logged-in state, after the reload.
		Me.CmdLogin.Enabled = False
		mbolEvents = False

	End Sub

	''' <summary>
	''' Upper-cased text of the last search. An empty value makes the next search start at the top;
	''' TxtFind_TextChanged clears it.
	''' </summary>
	Private mPrevFindMoji As String = ""

	''' <summary>
	''' Case-insensitive substring search over whole LstTables rows, so the type column can match
	''' too. Repeating the same text continues after the current selection and wraps to the top
	''' once.
	''' </summary>
	Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
		Dim intLoop As Integer = 0
		Dim strFind As String = ""
		TxtFind.Focus()
		If IsNull(TxtFind.Text, True) Then
			Exit Sub
		End If
		If LstTables.Items.Count = 0 Then
			Exit Sub
		End If
		Dim intFrom As Integer = 0
		Dim bolNext As Boolean = True
		Dim bolFind As Boolean = False
		Dim bolLoop As Boolean = False
		' Upper-casing both the search text and each row makes the match ignore case.
		strFind = UCase(TxtFind.Text)
		' New text, or no previous text, restarts the search at index 0.
		If Not IsNull(mPrevFindMoji, True) Then
			If strFind = mPrevFindMoji Then
			Else
				intFrom = 0
				bolNext = False
			End If
		Else
			intFrom = 0
			bolNext = False
		End If

		' A repeated search starts one row after the selection. For example, with 10 rows and row
		' 4 selected, it scans from row 5.
		If bolNext Then
			If LstTables.SelectedIndex = -1 Then
				intFrom = 0
			Else
				intFrom = LstTables.SelectedIndex + 1
			End If
		End If

		Do While True

			' Scans from intFrom to the end and selects the first row containing the text.
			For intLoop = intFrom To LstTables.Items.Count - 1

				' InStr returns a position above 0 when the text occurs anywhere in the row.
				If InStr(UCase(LstTables.Items.Item(intLoop).ToString), strFind) > 0 Then
					LstTables.SelectedIndex = intLoop
					bolFind = True
					Exit For
				End If

			Next
			' The second pass, from 0, is the last one.
			If bolLoop Then Exit Do
			' Wraps once, only when the first pass started past the top. For example, rows A_X, B,
			' C_X with row 2 selected: a repeated search for X finds nothing from row 3, then
			' restarts at 0 and selects row 0. When there is no match anywhere, the selection is
			' left unchanged.
			If bolFind = False And intFrom > 0 Then
				bolLoop = True
				intFrom = 0
			Else
				Exit Do
			End If

		Loop

		' Stored after every search, so pressing Enter again steps to the next match.
		mPrevFindMoji = strFind

	End Sub

	''' <summary>
	''' Shows or hides the exclusion editor over the table list and focuses it when shown.
	''' </summary>
	Private Sub CmdExclusion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExclusion.Click
		TxtExclusion.Visible = Not TxtExclusion.Visible
		If TxtExclusion.Visible Then
			TxtExclusion.Focus()
		End If
	End Sub

	''' <summary>
	''' Exports the ZZ table contents through pPutTableInfo, with a progress label shown before and
	''' removed after. The guard blocks a second run meanwhile.
	''' </summary>
	Private Sub CmdSaveTableInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSaveTableInfo.Click
		If mbolEvents Then Exit Sub
		mbolEvents = True
		' The same label text is passed to both calls; the True and False flags show and hide it.
		Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, True, "管理テーブルの情報を出力中です...", 3)
		Call pPutTableInfo()
		Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, False, "管理テーブルの情報を出力中です...", 3)
		mbolEvents = False
	End Sub

	''' <summary>
	''' lstDb rows have four tab-separated fields: connect string, user, Base64 password and SYSDBA
	''' flag, as built in ORAGetTableList2LstObject.
	''' </summary>
	Private Sub lstDb_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDb.DoubleClick
		If Me.lstDb.SelectedIndex > -1 Then
			Dim strItem() As String
			Dim bolsysdba As Boolean = False

			ReDim strItem(0)
			' Split on tabs gives one entry per field.
			strItem = Split(Me.lstDb.SelectedItem.ToString, vbTab)
			' UBound 3 means exactly four fields; any other shape is ignored.
			If UBound(strItem) = 3 Then
				TxtConn.Text = strItem(0)
				TxtUser.Text = strItem(1)
				' The password is decoded from its Base64 form.
				TxtPass.Text = pBase64Decord(strItem(2), "UTF-8")
				' The SYSDBA box is ticked only when the fourth field reads "TRUE" in any case.
				' For example, "ORCL<TAB>USR<TAB>x<TAB>True" ticks it.
				If UCase(strItem(3)) = "TRUE" Then bolsysdba = True
				ChkSYSDBA.Checked = bolsysdba
				lstDb.Visible = False
				LstUser.Visible = lstDb.Visible
				TxtConn.Focus()
			End If
		End If
	End Sub
	''' <summary>
	''' Connect string whose saved users are currently loaded in LstUser. LoginAction clears it.
	''' </summary>
	Private mstrConnect As String = ""

	''' <summary>
	''' Fills the login textboxes from the highlighted connection, the same way as lstDb_DoubleClick
	''' but with trimming. It also reloads LstUser when the connect string differs from mstrConnect.
	''' </summary>
	Private Sub lstDb_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lstDb.SelectedIndexChanged
        ' ログオンのユーザー、パスワードを設定するだけ
        If mActiveForm = False Then Exit Sub
        ' An empty list leaves the textboxes as they are.
        If Me.lstDb.Items.Count = 0 Then
		Else
			Dim strItem() As String
			Dim bolsysdba As Boolean = False

			ReDim strItem(0)
			'DB,ユーザー,パスワード,sysdba区分
			strItem = Split(Me.lstDb.Text.ToString, vbTab)
			' Four fields are required here as well. A row of any other shape leaves the textboxes
			' as they are.
			If strItem.Length = 4 Then
				'TxtConn.Text, TxtUser.Text, TxtPass.Text と同様
				TxtConn.Text = strItem(0).Trim 'Conn
				TxtUser.Text = strItem(1).Trim 'User
				TxtPass.Text = pBase64Decord(strItem(2), "UTF-8")
				If UCase(strItem(3)) = "TRUE" Then bolsysdba = True
				ChkSYSDBA.Checked = bolsysdba

				' The status bar shows the connect string and user of the highlighted row.
				frmMDI.objStatusLabel.Text = strItem(0) & " " & strItem(1)

				'接続先が異なる場合である.
				'コネクトのあるユーザーを呼び出す
				If mstrConnect = TxtConn.Text Then

				Else
					' Remembers the connect string so that moving between rows with the same
					' connect string does not reload LstUser.
					mstrConnect = TxtConn.Text
					' Fills LstUser with the users saved for the newly selected connect string.
					Call setUserList(mstrConnect)

				End If

			End If
		End If

	End Sub

	''' <summary>
	''' Fills the login fields from a saved user. Rows must have exactly two tab-separated fields,
	''' so the "#[Users]→[Save]" placeholder, which has no tab, is ignored.
	''' </summary>
	Private Sub LstUser_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LstUser.SelectedIndexChanged
        'ユーザー選択　⇒　ログオンのユーザー、パスワードを設定するだけ
        If mActiveForm = False Then Exit Sub
        If Me.LstUser.Items.Count = 0 Then
		Else
			Dim strItem() As String
			Dim bolsysdba As Boolean = False

			ReDim strItem(0)
			'DB,ユーザー,パスワード,sysdba区分
			strItem = Split(Me.LstUser.Text.ToString, vbTab)
			' Only rows with two fields change the login fields.
			If strItem.Length = 2 Then
				'TxtConn.Text, TxtUser.Text, TxtPass.Text と同様
				TxtConn.Text = TxtConnSelect.Text
				TxtUser.Text = strItem(0).Trim	'User
				' The password is cleared, so it has to be typed for the chosen user.
				TxtPass.Text = ""
				'DbinfoのDB一覧とユーザー一覧の選択で表示.
				frmMDI.objStatusLabel.Text = String.Concat(strItem(0), " ", strItem(1))
			End If

		End If

	End Sub

	''' <summary>
	''' Delete on a selected entry closes that window through objMenuWindowClose1_Click.
	''' </summary>
	Private Sub LstWindow_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LstWindow.KeyDown
		Select Case eventArgs.KeyCode
			Case Keys.Delete
				If LstWindow.SelectedIndex = -1 Then
				Else

					Call objMenuWindowClose1_Click(eventSender, eventArgs)

				End If
		End Select

	End Sub
	''' <summary>
	''' Brings the window named by the selected entry to the front.
	''' </summary>
	Private Sub LstWindow_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LstWindow.SelectedIndexChanged
		If Me.LstWindow.SelectedIndex = -1 Then
		Else
			Dim objF As System.Windows.Forms.Form
			' The first open form whose title equals the selected text is moved clear of this form
			' and activated, then this form is raised as well.
			For Each objF In My.Application.OpenForms
				If objF.Text = Me.LstWindow.SelectedItem.ToString Then
					Call MoveFormLeft(objF)
					objF.Activate()
					Call BringToFront()
					Exit For
				Else
				End If
			Next
			' The close menu is disabled for the pFormObject and pFormOracleInfo entries and
			' enabled for all others.
			If Me.LstWindow.Text = pFormObject Then
				Me.objMenuWindowClose1.Enabled = False
			ElseIf Me.LstWindow.Text = pFormOracleInfo Then
				Me.objMenuWindowClose1.Enabled = False
			Else
				Me.objMenuWindowClose1.Enabled = True
			End If
		End If
	End Sub

	''' <summary>
	''' True while LstTables is being filled or a selection is being handled. SelectedIndexChanged
	''' events raised during that time, by the refill or by nested calls, return at once.
	''' </summary>
	Private mbolSetTableList As Boolean = False
	''' <summary>
	''' Switches LstObject_SelectedIndexChanged into the mode that opens a separate frmTableInfo
	''' window instead of reusing the shared form.
	''' </summary>
	Private mbolObjectDoubleClick As Boolean = False

	''' <summary>
	''' A double-click runs the selection handler with the separate-window flag set, then clears the
	''' flag.
	''' </summary>
	Private Sub LstObject_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LstTables.DoubleClick
		If mbolSetTableList Then Exit Sub
		mbolObjectDoubleClick = True
		Call LstObject_SelectedIndexChanged(eventSender, eventArgs)
		mbolObjectDoubleClick = False
	End Sub

	''' <summary>
	''' Scratch result holder reused by several handlers.
	''' </summary>
	Private mRetval As Integer = 0
	''' <summary>
	''' Raw text of the LstTables row last shown in the shared frmTableInfo. The same row again only
	''' brings that form forward; TableDataPut clears this to force a reload.
	''' </summary>
	Private mPrevSelectTable As String = ""

	''' <summary>
	''' Shows the selected table or view in the shared frmTableInfo, or in a separate window when
	''' mbolObjectDoubleClick is set. The previous shared title is swapped for the new one in
	''' LstWindow.
	''' </summary>
	Private Sub LstObject_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LstTables.SelectedIndexChanged
		Dim strSelect() As String
		Dim strKey As String = ""
		Dim frm As frmTableInfo

		' The flag is set on entry and cleared at the end, so nested selection events do nothing.
		If mbolSetTableList Then
			Exit Sub
		Else
			mbolSetTableList = True
		End If

		Try

			' Exit Try jumps past the Catch to the final flag reset.
			If Me.LstTables.SelectedIndex = -1 Then
				Exit Try
			End If
			'テーブルがない場合
			If LstTables.SelectedItem.ToString = mMSG_NOTABLE Then
				' The placeholder row shown after a failed query is ignored.
				Exit Try
			End If

			' In separate-window mode the new window is tagged with the upper-case object name.
			If mbolObjectDoubleClick Then
				'テーブル情報一覧から、一覧を選択した場合
				'別画面で処理をやり直し
				strSelect = Split(Me.LstTables.SelectedItem.ToString, vbTab)
				' Only rows with exactly two fields, name and type, are handled.
				If UBound(strSelect) = 1 Then
					strSelect(0) = pGetTableName(strSelect(0))
					' ChkForm2TableInfo activates an already open window with the same tag instead
					' of creating another. For example, double-clicking EMP twice gives one
					' window.
					pRetVal = ChkForm2TableInfo(strSelect(0))
					If pRetVal = eRetCode.ok Then
					Else
						' The new window is an MDI child of frmMDI with its own close button.
						frm = New frmTableInfo()
						' The upper-case tag is what ChkForm2TableInfo later compares against.
						frm.Tag = UCase(strSelect(0))
						frm.MdiParent = frmMDI
						frm.pSubWindow = True
                        frm.CmdClose.Visible = True
                        frm.Show()

						' A type of "table" in any case gets the table layout. Any other type is
						' treated as a view, which hides the buttons meant for tables.
						If LCase(strSelect(1)) = "table" Then
							CType(frm, frmTableInfo).Text = "TABLE_NAME : " & strSelect(0)
							CType(frm, frmTableInfo).lblTitle.Text = "TABLES"
							CType(frm, frmTableInfo).lblTitle.BackColor = CType(frm, frmTableInfo).lblTable.BackColor
							CType(frm, frmTableInfo).lblTitle.ForeColor = CType(frm, frmTableInfo).lblTable.ForeColor

							' Column information is loaded into the separate window.
							mRetval = CType(frm, frmTableInfo).pORAGetTableName2ColumnInfo(strSelect(0), False)
						Else
							CType(frm, frmTableInfo).Text = "VIEW_NAME : " & strSelect(0)
							CType(frm, frmTableInfo).lblTitle.Text = "VIEW"
							CType(frm, frmTableInfo).lblTitle.BackColor = CType(frm, frmTableInfo).lblView.BackColor
							CType(frm, frmTableInfo).lblTitle.ForeColor = CType(frm, frmTableInfo).lblView.ForeColor

							' These buttons are hidden in the view layout.
							CType(frm, frmTableInfo).CmdEditColumnComment.Visible = False
							CType(frm, frmTableInfo).CmdExcel.Visible = False
							CType(frm, frmTableInfo).CmdGetRow.Visible = False
							CType(frm, frmTableInfo).CmdSQL.Visible = False
							CType(frm, frmTableInfo).CmdSQLWhere.Visible = False
							CType(frm, frmTableInfo).CmdSQLSelection.Visible = False
							CType(frm, frmTableInfo).CmdTableInfo.Visible = False

							' The view's SQL is loaded into the separate window.
							mRetval = CType(frm, frmTableInfo).pORAGetViewName2SQL(strSelect(0), False)
						End If
						' The new window's title is added to LstWindow and selected.
						Call pAddListBoxItem(frm.Text, Me.LstWindow, True, False, True, False, False, False, True)
					End If

				End If
				Exit Try
			End If

			' The same row as last time only restores and raises the shared form, with no reload.
			If mPrevSelectTable = LstTables.SelectedItem.ToString Then
                ' A minimized shared form is restored to normal size before being raised.
                If (frmTableInfo.WindowState = FormWindowState.Minimized) Then
                    frmTableInfo.WindowState = FormWindowState.Normal
                End If
				frmTableInfo.BringToFront()
				Call Me.BringToFront()
				Call Me.Focus()

			Else
				' The previous entry's window key is rebuilt as "type : name", for example "TABLE
				' : EMP". That matches the title set below when the type reads "TABLE", and the
				' entry is removed so LstWindow keeps one entry for the shared form.
				If mPrevSelectTable.Length = 0 Then
				Else
					' The previous row is split into name and type.
					strSelect = Split(mPrevSelectTable, vbTab)
					' Only a two-field previous row has a key to remove.
					If strSelect.Length = 2 Then
						' The key is formed as type, " : ", then the name from pGetTableName.
						strKey = strSelect(1).Trim & " : " & pGetTableName(strSelect(0))
						Try
							Call pControlRedrawOff(Me.LstWindow)
							Me.LstWindow.Items.Remove(strKey)
							Call pControlRedrawOn(Me.LstWindow)
						Catch ex As Exception
						End Try
					End If
				End If

				' Stored before loading, so a repeated selection of this row later takes the
				' shortcut path.
				mPrevSelectTable = LstTables.SelectedItem.ToString

				' The new row is split into name and type.
				strSelect = Split(LstTables.SelectedItem.ToString, vbTab)

				' Only two-field rows are loaded.
				If strSelect.Length = 2 Then

					'Table情報
					If frmTableInfo.lblEditColumnMode.Visible Then
						' While the form's column-comment edit label is visible, its edit button
						' handler is run before another object is loaded.
						Call frmTableInfo.CmdEditColumnComment_Click(eventSender, eventArgs)
					End If

					' The name is passed through pGetTableName, which drops the padding.
					strSelect(0) = pGetTableName(strSelect(0))

					' Tables show the comment edit button; views hide it.
					If LCase(strSelect(1)) = "table" Then
						frmTableInfo.Text = "TABLE : " & strSelect(0)
						frmTableInfo.lblTitle.Text = "TABLE"
						frmTableInfo.lblTitle.BackColor = frmTableInfo.lblTable.BackColor
						frmTableInfo.lblTitle.ForeColor = frmTableInfo.lblTable.ForeColor
						frmTableInfo.CmdEditColumnComment.Visible = True

						mRetval = frmTableInfo.pORAGetTableName2ColumnInfo(strSelect(0), False)

					Else
						frmTableInfo.Text = "VIEW : " & strSelect(0)
						frmTableInfo.lblTitle.Text = "VIEW"
						frmTableInfo.lblTitle.BackColor = frmTableInfo.lblView.BackColor
						frmTableInfo.lblTitle.ForeColor = frmTableInfo.lblView.ForeColor
						frmTableInfo.CmdEditColumnComment.Visible = False

						mRetval = frmTableInfo.pORAGetViewName2SQL(strSelect(0), False)

					End If

					' Every table-only button follows CmdEditColumnComment.Visible, so all of them
					' are visible for tables and hidden for views.
					frmTableInfo.CmdExcel.Visible = frmTableInfo.CmdEditColumnComment.Visible
					frmTableInfo.CmdGetRow.Visible = frmTableInfo.CmdEditColumnComment.Visible
					frmTableInfo.CmdSQL.Visible = frmTableInfo.CmdEditColumnComment.Visible
					frmTableInfo.CmdSQLWhere.Visible = frmTableInfo.CmdEditColumnComment.Visible
					frmTableInfo.CmdSQLSelection.Visible = frmTableInfo.CmdEditColumnComment.Visible
					frmTableInfo.CmdTableInfo.Visible = frmTableInfo.CmdEditColumnComment.Visible
					frmTableInfo.CmdFindColumn.Visible = frmTableInfo.CmdEditColumnComment.Visible


					' The shared form is moved clear of this form.
					Call MoveFormLeft(frmTableInfo)


					' The new shared title is added to LstWindow and selected.
					Call pAddListBoxItem(frmTableInfo.Text, Me.LstWindow, True, False, True, False, False, False, True)

				End If
				' This form is brought forward again after the shared form was updated.
				Call BringToFront()
				Call Me.Focus()
			End If

		Catch ex As Exception
			' An exception also clears the guard.
			mbolSetTableList = False
		End Try

		' The guard is cleared on every path.
		mbolSetTableList = False
	End Sub

	''' <summary>
	''' Deletes the highlighted connection and rewrites the saved list at once.
	''' </summary>
	Private Sub objMenuDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuDel.Click
		If Me.lstDb.Items.Count = 0 Then
		Else
			If lstDb.SelectedIndex = -1 Then
			Else
				' The row is removed by its text.
				Me.lstDb.Items.Remove(Me.lstDb.SelectedItem.ToString)
				' Saving right away keeps the list file in step with lstDb.
				Call GetSaveConnectDbList(eGetSave.eSave)

			End If
		End If
		Me.TxtConn.Focus()
	End Sub

	''' <summary>
	''' After a Yes confirmation, empties the connection list and rewrites the saved file, which
	''' leaves it empty.
	''' </summary>
	Private Sub objMenuDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuDelAll.Click
		If Me.lstDb.Items.Count = 0 Then
		Else
			Dim strMsg As String = "接続先DB情報を全て削除します."
			' Only a Yes answer clears the list.
			mRetval = MsgBox(strMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "確認")
			If mRetval = MsgBoxResult.Yes Then
				Me.lstDb.Items.Clear()
				Call GetSaveConnectDbList(eGetSave.eSave)

			Else
			End If
		End If
		Me.TxtConn.Focus()
	End Sub


	''' <summary>
	''' Selects all text on focus, so typing replaces the value. An empty box is left alone.
	''' </summary>
	Private Sub TxtConn_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConn.GotFocus
		If TxtConn.Text.Length = 0 Then
		Else
			Me.TxtConn.SelectionStart = 0
			Me.TxtConn.SelectionLength = Me.TxtConn.Text.Length
		End If
	End Sub

	''' <summary>
	''' Selects all text on focus, as for TxtConn.
	''' </summary>
	Private Sub TxtUser_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser.GotFocus
		If TxtUser.Text.Length = 0 Then
		Else
			Me.TxtUser.SelectionStart = 0
			Me.TxtUser.SelectionLength = Me.TxtUser.Text.Length
		End If
	End Sub

	''' <summary>
	''' Selects all text on focus, as for TxtConn.
	''' </summary>
	Private Sub TxtPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPass.GotFocus
		If TxtPass.Text.Length = 0 Then
		Else
			Me.TxtPass.SelectionStart = 0
			Me.TxtPass.SelectionLength = Me.TxtPass.Text.Length
		End If
	End Sub

	''' <summary>
	''' Enter runs the search. Because mPrevFindMoji is kept between searches, pressing Enter again
	''' steps to the next match.
	''' </summary>
	Private Sub TxtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFind.KeyDown
		Select Case e.KeyCode
			Case Keys.Enter
				If IsNull(TxtFind.Text, True) Then
				Else
					Call CmdFind_Click(sender, e)
				End If
		End Select
	End Sub

	''' <summary>
	''' Any edit makes the next search start at the top.
	''' </summary>
	Private Sub TxtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFind.TextChanged
		mPrevFindMoji = ""
	End Sub

	''' <summary>
	''' Requires a selected row. It delegates to frmTableInfo.CmdSQL_Click, which works on whatever
	''' object the shared table form holds.
	''' </summary>
	Private Sub objMenuTableSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableSelect.Click
		Dim strWhere As String = ""

		If LstTables.SelectedIndex = -1 Then
		Else

			' Runs the shared table form's SQL button.
			Call frmTableInfo.CmdSQL_Click(sender, e)

		End If

	End Sub

	''' <summary>
	''' Menu equivalent of a double-click: opens the selected object in a separate window.
	''' </summary>
	Private Sub objMenuTableInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableInfo.Click
		If mbolSetTableList Then Exit Sub
		mbolObjectDoubleClick = True
		Call LstObject_SelectedIndexChanged(sender, e)
		mbolObjectDoubleClick = False

	End Sub

	''' <summary>
	''' Closes the open form whose title equals the selected LstWindow entry. Forms titled like
	''' frmObject, frmTableInfo or this form are skipped, and only the first match is closed.
	''' </summary>
	Private Sub objMenuWindowClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuWindowClose1.Click
		Dim objF As System.Windows.Forms.Form

		' The loop stops right after the one Close call, which ends the enumeration of OpenForms.
		For Each objF In My.Application.OpenForms

			' The three Case branches with no code leave those forms open.
			Select Case objF.Text
				'Me以外で
				Case frmObject.Text
					'フォーム表示画面
				Case frmTableInfo.Text
					'フォーム表示画面

				Case Me.Text
					'テーブル一覧表示画面

				Case Else
					' Only the form whose title matches the selected entry is closed.
					If objF.Text = Me.LstWindow.SelectedItem.ToString Then
						objF.Close()
						Exit For
					End If

			End Select

		Next

	End Sub

	''' <summary>
	''' Collects every form whose Tag contains "SQL" first and closes them afterwards. Closing a
	''' form changes OpenForms, and changing a collection during For Each over it throws.
	''' </summary>
	Private Sub objMenuWindowCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuWindowCloseAll.Click
		Dim msg As MsgBoxResult = MsgBox("全ての画面を閉じます.", vbQuestion + vbYesNo, "確認")
		Dim objArray As ArrayList = New ArrayList
		Dim objF As System.Windows.Forms.Form
		Dim strWk As String = ""
		If msg = MsgBoxResult.Yes Then
			' Tags are compared in upper case.
			For Each objF In My.Application.OpenForms
				strWk = pIn2String(objF.Tag, False, "", False).ToUpper
				If strWk.IndexOf("SQL") > -1 Then
					objArray.Add(objF)
				End If
			Next
			If objArray.Count = 0 Then Exit Sub
			Dim intLoop As Int32
			' Closing happens over the separate list.
			For intLoop = 0 To objArray.Count - 1
				objF = objArray.Item(intLoop)
				objF.Close()
			Next

		End If

	End Sub

	''' <summary>
	''' Sorts the current window list once. Setting Sorted back to False lets later entries keep
	''' their insertion position.
	''' </summary>
	Private Sub objMenuWindowSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuWindowSort.Click
		LstWindow.BeginUpdate()
		' Sorted is True only between these lines, which sorts the existing rows.
		LstWindow.Sorted = True
		System.Windows.Forms.Application.DoEvents()
		LstWindow.Sorted = False
		LstWindow.EndUpdate()
		LstWindow.Focus()
	End Sub

	''' <summary>
	''' Enter in the prefix combo reloads the table list with that filter.
	''' </summary>
	Private Sub CmbWhereMoji_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbWhereMoji.KeyDown
		Select Case e.KeyCode
			Case Keys.Enter
				Call CmdRefresh_Click(sender, e)
		End Select
	End Sub

	''' <summary>
	''' The button does the same as the sort menu item.
	''' </summary>
	Public Sub CmdSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSort.Click
		objMenuWindowSort_Click(sender, e)
	End Sub

	''' <summary>
	''' Toggles the memo: when any open form's name contains FRMMEMO, all such forms are closed;
	''' otherwise the default frmMemo is shown as an MDI child.
	''' </summary>
	Private Sub CmdMemo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMemo.Click
		Dim objArray As ArrayList = New ArrayList
		Dim objF As System.Windows.Forms.Form
		Dim strWk As String = ""
		' Matching forms are collected before being closed.
		For Each objF In My.Application.OpenForms
			strWk = pIn2String(objF.Name, False, "", False).ToUpper
			If strWk.IndexOf("FRMMEMO") > -1 Then
				objArray.Add(objF)
			End If
		Next
		' When no memo is open, one is shown, moved clear of this form and focused on its text
		' box.
		If objArray.Count = 0 Then
			frmMemo.MdiParent = frmMDI
			frmMemo.Visible = True
			Call MoveFormLeft(frmMemo)
			frmMemo.Focus()
			frmMemo.TxtMemo.Focus()
		Else
			Dim intLoop As Int32
			For intLoop = 0 To objArray.Count - 1
				objF = objArray.Item(intLoop)
				objF.Close()
			Next
        End If

    End Sub

    ''' <summary>
    ''' Choosing a prefix reloads the list. The guard skips this while a reload is already running.
    ''' </summary>
    Private Sub CmbWhereMoji_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbWhereMoji.SelectedIndexChanged
        If mbolEvents Then Exit Sub
        Call CmdRefresh_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Set by the Stop button and read by TableDataPut after each table, so an export stops after
    ''' the table in progress.
    ''' </summary>
    Private mbolStop As Boolean = False

    ''' <summary>
    ''' DoEvents lets the click be processed before the button is disabled.
    ''' </summary>
    Private Sub CmdStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdStop.Click
        mbolStop = True
        Application.DoEvents()
        Me.CmdStop.Enabled = False

    End Sub

	''' <summary>
	''' The number is the row count per table. True produces Excel output, and the CSV menu items
	''' pass False.
	''' </summary>
	Private Sub objMenuTableDataPut500_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPut500.Click
		Call TableDataPut(500, True)
	End Sub

	Private Sub objMenuTableDataPut1000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPut1000.Click
		Call TableDataPut(1000, True)
	End Sub

	Private Sub objMenuTableDataPut100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPut100.Click
		Call TableDataPut(100, True)
	End Sub

	Private Sub objMenuTableDataPutCSV100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPutCSV100.Click
		Call TableDataPut(100, False)
	End Sub

	Private Sub objMenuTableDataPutCSV500_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPutCSV500.Click
		Call TableDataPut(500, False)
	End Sub

	Private Sub objMenuTableDataPutCSV1000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPutCSV1000.Click
		Call TableDataPut(1000, False)
	End Sub
	Private Sub objMenuTableDataPutCSV5000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objMenuTableDataPutCSV5000.Click
		Call TableDataPut(5000, False)
	End Sub

	''' <summary>
	''' Returns ok after activating the first open form whose Tag equals the trimmed, upper-cased
	''' name. Forms with an empty Tag are skipped, and failed means no match was found.
	''' </summary>
	Private Function ChkForm2TableInfo(ByVal strObjectName As String) As eRetCode
		ChkForm2TableInfo = eRetCode.failed
		strObjectName = Trim(UCase(strObjectName))
		Dim objF As System.Windows.Forms.Form
		For Each objF In My.Application.OpenForms
			' Forms without a tag are not compared.
			If Not IsNull(objF.Tag, True) Then
				' The Tag is compared to the upper-cased name.
				If objF.Tag = strObjectName Then
					Call MoveFormLeft(objF)
					objF.Activate()
					ChkForm2TableInfo = eRetCode.ok
					Exit For
				End If
			End If
		Next
	End Function

	''' <summary>
	''' When this form lies in the left half of the MDI window, objF is moved so its left edge is at
	''' least this form's width. For example, with MDI width 1200, Me.Left 0, Me.Width 300 and
	''' objF.Left 100, objF moves to 300; at 400 it stays put.
	''' </summary>
	Public Sub MoveFormLeft(ByVal objF As System.Windows.Forms.Form)
		If Me.Left < frmMDI.Width / 2 Then
			If objF.Left < Me.Width Then
				objF.Left = Me.Width
			End If
		End If
	End Sub

	''' <summary>
	''' bolLogInOk=True enables the session controls and locks the login fields. False does the
	''' reverse. Either way the search text and prefix are cleared and CmbWhere goes back to its
	''' first choice.
	''' </summary>
	Private Sub EnabledControl2Login(ByVal bolLogInOk As Boolean)
		'ログイン状態によるコントロールの制御
		CmdSQL.Enabled = bolLogInOk
		' Search and refresh controls follow the login state.
		CmdRefresh.Enabled = bolLogInOk
		TxtFind.Enabled = bolLogInOk
		CmbWhereMoji.Enabled = bolLogInOk
		CmdFind.Enabled = bolLogInOk
		CmbWhere.Enabled = bolLogInOk
		' Clearing these on every change means a new session starts with no filter.
		TxtFind.Text = ""
		CmbWhereMoji.Text = ""
		If CmbWhere.Items.Count > 0 Then
			CmbWhere.SelectedIndex = 0
		End If

		' Menu and tool entries in frmMDI that need a connection follow the same flag.
		frmMDI.objToolStripSQL.Enabled = bolLogInOk
		frmMDI.objMenuOptionSetting.Enabled = bolLogInOk
		frmMDI.objMenuOptionAddField.Enabled = bolLogInOk
		frmMDI.objMenuOptionIndexMonOff.Enabled = bolLogInOk
		frmMDI.objMenuOptionIndexMonOn.Enabled = bolLogInOk
		frmMDI.objMenuOptionTableSpaceMove.Enabled = bolLogInOk
		frmMDI.objMenuOptionTableInfo.Enabled = bolLogInOk
		frmMDI.objMenuOptionTableInfo.Enabled = bolLogInOk
		frmMDI.objMenuOptionSource.Enabled = bolLogInOk
		frmMDI.objMenuOptionIMPEXP.Enabled = bolLogInOk
		frmMDI.objMenuOptionDDLFile.Enabled = bolLogInOk
		frmMDI.objToolAll.Enabled = bolLogInOk
		frmMDI.objToolSession.Enabled = bolLogInOk
		frmMDI.objToolLock.Enabled = bolLogInOk
		frmMDI.objToolErrors.Enabled = bolLogInOk
		frmMDI.objToolDataBaseLink.Enabled = bolLogInOk
		frmMDI.objToolSnapshot.Enabled = bolLogInOk
		frmMDI.objToolSynonym.Enabled = bolLogInOk
		frmMDI.objToolSeq.Enabled = bolLogInOk
		frmMDI.objToolTrigger.Enabled = bolLogInOk
		frmMDI.objToolPackage.Enabled = bolLogInOk
		frmMDI.objToolFunction.Enabled = bolLogInOk
		frmMDI.objToolProcedure.Enabled = bolLogInOk
		frmMDI.objToolIndex.Enabled = bolLogInOk
		frmMDI.objToolTables.Enabled = bolLogInOk
		frmMDI.objToolGrants.Enabled = bolLogInOk
		frmMDI.objToolUsers.Enabled = bolLogInOk
		frmMDI.objToolOther.Enabled = bolLogInOk
		frmMDI.objMenuOptionBackUp.Enabled = bolLogInOk

		' The shared table form's buttons follow the login state.
		frmTableInfo.CmdGetRow.Enabled = bolLogInOk
		frmTableInfo.CmdExcel.Enabled = bolLogInOk
		frmTableInfo.CmdSQL.Enabled = bolLogInOk
		frmTableInfo.CmdSQLWhere.Enabled = bolLogInOk
		frmTableInfo.CmdSQLWhereSelect.Enabled = bolLogInOk
		frmTableInfo.CmdSQLSelection.Enabled = bolLogInOk
		frmTableInfo.CmdDDL.Enabled = bolLogInOk
		frmTableInfo.CmdRefresh.Enabled = bolLogInOk
		frmTableInfo.CmdTableInfo.Enabled = bolLogInOk
		frmTableInfo.CmdFindColumn.Enabled = bolLogInOk
		frmTableInfo.CmdExcelER.Enabled = bolLogInOk

		' On logoff, the shared table form's index list is cleared and its SQL box is hidden.
		If bolLogInOk = False Then
			frmTableInfo.lstIndex.Items.Clear()
			frmTableInfo.TxtSQL.Visible = False
		End If

		If bolLogInOk = False Then
			frmOracleInfo.lblOraServer.Text = ""
			frmOracleInfo.lblServiceName.Text = ""
			frmOracleInfo.lblVersion.Text = ""
			frmOracleInfo.lblStartUpTime.Text = ""
			frmOracleInfo.lblArchiveLog.Text = ""
			frmOracleInfo.lblArchiveSize.Text = ""
		End If

		' Login and logoff buttons are always in opposite states.
		CmdLogOff.Enabled = bolLogInOk
		CmdLogin.Enabled = Not bolLogInOk
		CmdLoginList.Enabled = Not bolLogInOk
		ChkSYSDBA.Enabled = Not bolLogInOk
		TxtConn.ReadOnly = bolLogInOk
		TxtUser.ReadOnly = bolLogInOk
		TxtPass.ReadOnly = bolLogInOk

		' Read-only login boxes take lstDb's background; editable ones take LstTables' background.
		If bolLogInOk Then
			TxtConn.BackColor = lstDb.BackColor
			TxtUser.BackColor = lstDb.BackColor
			TxtPass.BackColor = lstDb.BackColor
		Else
			TxtConn.BackColor = LstTables.BackColor
			TxtUser.BackColor = LstTables.BackColor
			TxtPass.BackColor = LstTables.BackColor
		End If

	End Sub

	''' <summary>
	''' Reads or writes a "KEY:value" file named after this form in the application data folder. On
	''' read, the key runs up to and including the first colon and the value is the rest. For
	''' example, "FROM_DATASOURCE:host:1521/db" gives the key "FROM_DATASOURCE:" and the value
	''' "host:1521/db".
	''' </summary>
	Private Sub GetSaveFormSetting(ByVal bolGet As eGetSave)
		'フォーム情報の取得・保存
		Dim strFile As String = ""
		Dim strPath As String = pGetPath2AppDataRoamingGalratecAppExeRoute()
		Dim strLine As String = ""
		Dim strKey As String = ""
		Dim intPos As Integer = 0
		Dim strValue As String = ""
		Dim dblWk As Double = 0
		Dim bolValue As Boolean = False

		' The file name is the form name with ".extend.ini".
		strFile = strPath & "\" & Me.Name & ".extend.ini"

		' The read path first resets the exclusion button colour.
		If bolGet = eGetSave.eGet Then
			CmdExclusion.BackColor = CmdLogin.BackColor
			If System.IO.File.Exists(strFile) Then
				Dim objSr As System.IO.StreamReader = New System.IO.StreamReader(strFile)
				Try
					' ReadLine returns Nothing at end of file. VB treats Nothing as equal to "",
					' so that last pass is skipped by the test below and the loop ends.
					Do
						strLine = objSr.ReadLine()
						' Blank lines and the dashed separator lines, which have no colon, are
						' ignored.
						If strLine <> "" Then
							intPos = InStr(strLine, ":")
							If intPos > 0 Then
								' Mid with length intPos keeps the colon in the key, matching the
								' Case labels.
								strKey = Mid(strLine, 1, intPos)
								strValue = Mid(strLine, intPos + 1)
								If UCase(strValue) = "TRUE" Then
									bolValue = True
								Else
									bolValue = False
								End If
								' Keys not listed here are ignored.
								Select Case strKey
									Case "FROM_DATASOURCE:"
										TxtConn.Text = strValue
									Case "FROM_USER:"
										TxtUser.Text = strValue
									Case "FROM_PASSWORD:"
										TxtPass.Text = pBase64Decord(strValue, "UTF-8")
									Case "FORM_CHKVIEW:"
										ChkView.Checked = bolValue
									Case "FORM_CHKSYSDBA:"
										ChkSYSDBA.Checked = bolValue
									Case "FORM_CHKGRANTS:"
										ChkGrants.Checked = bolValue
								End Select
							End If
						End If
					Loop While strLine IsNot Nothing
				Catch ex As Exception
				Finally
					objSr.Close()
				End Try
			End If
		Else
			' Saving deletes the old file and writes all keys again. The password is stored in
			' Base64 form.
			If System.IO.File.Exists(strFile) Then
				System.IO.File.Delete(strFile)
			End If
			' The write path starts a new file.
			Dim objSw As System.IO.StreamWriter = New System.IO.StreamWriter(strFile)
			Try
				objSw.WriteLine("-----------------------------------")
				objSw.WriteLine("FROM_DATASOURCE:" & TxtConn.Text.ToString)
				objSw.WriteLine("FROM_USER:" & TxtUser.Text.ToString)
				' The password is Base64-encoded, the same as in the lstDb rows.
				objSw.WriteLine("FROM_PASSWORD:" & pBase64Encord(TxtPass.Text.ToString, "UTF-8"))
				objSw.WriteLine("FORM_CHKVIEW:" & ChkView.Checked.ToString)
				objSw.WriteLine("FORM_CHKSYSDBA:" & ChkSYSDBA.Checked.ToString)
				objSw.WriteLine("FORM_CHKGRANTS:" & ChkGrants.Checked.ToString)
				objSw.WriteLine("-----------------------------------")
			Catch ex As Exception
			Finally
				objSw.Close()
			End Try
		End If

	End Sub

	''' <summary>
	''' Same file format, stored in the folder for the current connect string and user. Only
	''' FORM_EXCLUSION is used, and when it is non-empty the exclusion button turns red.
	''' </summary>
	Private Sub GetSaveFormSettingConnectLogInUser(ByVal bolGet As eGetSave)
		'ログインユーザー毎のフォーム情報の取得・保存
		Dim strFile As String = ""
		' The folder comes from pinfConn.Connect and pinfConn.User, so pinfConn must already
		' describe the session.
		Dim strPath As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
		Dim strLine As String = ""
		Dim strKey As String = ""
		Dim intPos As Integer = 0
		Dim strValue As String = ""
		Dim dblWk As Double = 0
		Dim bolValue As Boolean = False

		strFile = strPath & "\" & Me.Name & ".extend.ini"

		If bolGet = eGetSave.eGet Then
			CmdExclusion.BackColor = CmdLogin.BackColor
			TxtExclusion.Text = ""
			If System.IO.File.Exists(strFile) Then
				Dim objSr As System.IO.StreamReader = New System.IO.StreamReader(strFile)
				Try
					Do
						strLine = objSr.ReadLine()
						If strLine <> "" Then
							intPos = InStr(strLine, ":")
							If intPos > 0 Then
								strKey = Mid(strLine, 1, intPos)
								strValue = Mid(strLine, intPos + 1)
								If UCase(strValue) = "TRUE" Then
									bolValue = True
								Else
									bolValue = False
								End If
								Select Case strKey
									Case "FORM_EXCLUSION:"
										' The exclusion lines are kept on one line joined by a
										' "<CRLF>" token. For example, "TMP%<CRLF>LOG_X" is read
										' back as two lines.
										TxtExclusion.Text = Replace(strValue, "<CRLF>", vbCrLf)
										If TxtExclusion.Text.Length > 0 Then
											CmdExclusion.BackColor = System.Drawing.Color.Red
										End If
								End Select
							End If
						End If
					Loop While strLine IsNot Nothing
				Catch ex As Exception
				Finally
					objSr.Close()
				End Try
			End If
		Else
			If System.IO.File.Exists(strFile) Then
				System.IO.File.Delete(strFile)
			End If
			Dim objSw As System.IO.StreamWriter = New System.IO.StreamWriter(strFile)
			Try
				objSw.WriteLine("-----------------------------------")
				' TxtExclusion.Lines are joined with the same token that the read path replaces.
				objSw.WriteLine("FORM_EXCLUSION:" & Join(TxtExclusion.Lines, "<CRLF>"))
				objSw.WriteLine("-----------------------------------")
			Catch ex As Exception
			Finally
				objSw.Close()
			End Try
		End If

	End Sub

	''' <summary>
	''' Reads or writes the saved connection list, one lstDb row per line.
	''' </summary>
	Private Sub GetSaveConnectDbList(ByVal bolGet As eGetSave)
		'接続先DB一覧の取得・保存
		Dim strFile As String = ""
		Dim strPath As String = pGetPath2AppDataRoamingGalratecAppExeRoute()
		Dim strLine As String = ""
		Dim strKey As String = ""
		Dim intPos As Integer = 0
		Dim strValue As String = ""
		Dim dblWk As Double = 0
		Dim intLoop As Integer = 0

		' The list file sits in the application data folder.
		strFile = strPath & "\veldeVexConn.lst"

		If bolGet = eGetSave.eGet Then
			' The list is cleared first, so a read replaces it.
			lstDb.Items.Clear()
			If System.IO.File.Exists(strFile) Then
				Dim objSr As System.IO.StreamReader = New System.IO.StreamReader(strFile)
				Try
					Do
						strLine = objSr.ReadLine()
						' Blank lines are skipped.
						If strLine <> "" Then
							lstDb.Items.Add(strLine)
						End If
					Loop While strLine IsNot Nothing
				Catch ex As Exception
				Finally
					objSr.Close()
				End Try
			End If
		Else
			If System.IO.File.Exists(strFile) Then
				System.IO.File.Delete(strFile)
			End If
			' Writing replaces the whole file.
			Dim objSw As System.IO.StreamWriter = New System.IO.StreamWriter(strFile)
			Try
				For intLoop = 0 To lstDb.Items.Count - 1
					objSw.WriteLine(lstDb.Items(intLoop).ToString)
				Next
			Catch ex As Exception
			Finally
				objSw.Close()
			End Try
		End If

	End Sub

	''' <summary>
	''' Copies the login fields into shared state and connects. It then loads the exclusion list,
	''' builds the LIKE filter, fetches the tables and views, and adds every row not excluded,
	''' padded and tagged with its type. On login it also gathers name prefixes for CmbWhereMoji,
	''' and when ChkGrants is ticked it adds the granted tables.
	''' </summary>
	Private Function ORAGetTableList2LstObject(Optional ByVal bolLogOn As Boolean = False) As eRetCode
		ORAGetTableList2LstObject = eRetCode.failed
		Dim strOwner() As String
		Dim strTable() As String
		Dim strType() As String
		Dim intLoop As Integer = 0
		Dim intLoop2 As Integer = 0
		Dim strMsg As String = ""
		Dim intMaxLen As Integer = 0
		Dim strItem As String = ""
		Dim strWhere As String = ""
		Dim strGrantsWhere As String = ""
		Dim strPrefix() As String
		Dim strGrantsMark As String = ""
		Dim intPos As Integer = 0
		Dim strExclusion() As String = Nothing
		Dim strExclusionLike() As String = Nothing
		Dim intExclusionMax As Integer = -1
		Dim bolExclusion As Boolean = False
		Dim strWk As String = ""
		Dim strMoji As String

		ReDim strOwner(0)
		ReDim strTable(0)
		ReDim strType(0)
		ReDim strPrefix(0)

		frmMDI.pPutStatusMessage("Oracle接続中です...", True, False, False)

		'データベース情報
		pDataSource = TxtConn.Text
		' The shared credentials are set before pOracleConnect runs.
		pUser = TxtUser.Text
		pPass = TxtPass.Text
		pSysDba = ChkSYSDBA.Checked

		' BeginUpdate holds repainting until EndUpdate after the fill.
		LstTables.Items.Clear()
		LstTables.BeginUpdate()
		mbolSetTableList = False

		' When the granted tables are listed too, own objects get a one-space prefix, which tells
		' them apart from the OWNER.TABLE rows added below.
		If ChkGrants.Checked Then
			strGrantsMark = " "
		End If

		' strMsg holds the connection in the same four-field format as the lstDb rows. If the
		' connection fails, strMsg is what the message box shows.
		strMsg = TxtConn.Text & vbTab & TxtUser.Text & vbTab & pBase64Encord(TxtPass.Text, "UTF-8") & vbTab & ChkSYSDBA.Checked.ToString

		' The form's command buttons are set through pEnabledCommandBoutton during the fetch. Near
		' the end of this function they are set again with True.
		Call pEnabledCommandBoutton(Me, False, False, True)

		' pOracleConnect receives the four-field connection line.
		pRetVal = pOracleConnect(strMsg)
		If pRetVal = eRetCode.failed Then
			MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
		Else
			'接続先一覧に追加
			Call pAddListBoxItem(strMsg, lstDb, True, False, True, False, False, False, True)

			'除外テーブル
			Call GetSaveFormSettingConnectLogInUser(eGetSave.eGet)
			' An empty exclusion text means no filtering.
			If TxtExclusion.Text.Length = 0 Then
				intExclusionMax = -1
			Else
				' Two copies are split from the same text: one for exact matches and one with %
				' removed for pattern matches.
				strExclusion = Split(TxtExclusion.Text, vbCrLf)
				strExclusionLike = Split(TxtExclusion.Text, vbCrLf)
				intExclusionMax = strExclusion.Length - 1
				For intLoop = 0 To strExclusionLike.Length - 1
					strExclusion(intLoop) = strExclusion(intLoop).ToLower
					' Both lists are lower-cased. A line containing % becomes a contains-anywhere
					' pattern. For example, "tmp%" excludes any table whose name contains "tmp",
					' not only names starting with it.
					strExclusionLike(intLoop) = Replace(strExclusionLike(intLoop), "%", "").ToLower
				Next
			End If

			' Set while filling, so LstObject_SelectedIndexChanged ignores events raised by the
			' list changes.
			mbolSetTableList = True

			frmMDI.pPutStatusMessage("テーブル一覧取得中です...", False, False, False)

			' The ZZ table check runs only while the flag is False.
			If pbolZZTableInfo = False Then
				pRetVal = pODPOraChkZZTableInfo(pOraConn)
				If pRetVal = eRetCode.ok Then
					pbolZZTableInfo = True
				Else
					pbolZZTableInfo = False
				End If
			End If

			'検索条件
			If Not IsNull(CmbWhereMoji.Text, True) Then
				' Single quotes are doubled so the typed text stays inside the SQL string literal.
				' For example, the prefix "AB_" with "starts with" gives " OBJECT_NAME
				' Like('AB_%')".
				strMoji = Replace(CmbWhereMoji.Text, "'", "''")
				' strGrantsWhere gets the same pattern without the column name.
				Select Case CmbWhere.Text
					Case mMSG_含む
						strWhere = " OBJECT_NAME Like('%" & strMoji & "%')"
						strGrantsWhere = " Like('%" & strMoji & "%')"
					Case mMSG_始まる
						strWhere = " OBJECT_NAME Like('" & strMoji & "%')"
						strGrantsWhere = " Like('" & strMoji & "%')"
					Case mMSG_終わる
						strWhere = " OBJECT_NAME Like('%" & strMoji & "')"
						strGrantsWhere = " Like('%" & strMoji & "')"
				End Select
			End If

			' Fills the parallel arrays strTable and strType and returns the longest name length
			' in intMaxLen.
			pRetVal = pODPOraGetTableViewList(pOraConn, strTable, strType, strMsg, ChkView.Checked, intMaxLen, strWhere, pbolZZTableInfo)
			If pRetVal = eRetCode.failed Then
				' A failed query leaves only the placeholder row.
				LstTables.Items.Add(mMSG_NOTABLE)
			Else
				LstTables.Sorted = False
				' Names are padded to at least 32 characters so the type column lines up. For
				' example, a longest name of 10 gives 32 and one of 40 gives 40.
				If intMaxLen = 0 Then
					intMaxLen = 32
				ElseIf intMaxLen < 32 Then
					intMaxLen = 32
				End If

				' Each fetched name is checked against the exclusion list.
				For intLoop = 0 To UBound(strTable)
					bolExclusion = False
					If intExclusionMax = -1 Then
						bolExclusion = False
					Else
						For intLoop2 = 0 To intExclusionMax
							' Entries without % must equal the whole lower-cased name. Entries
							' with % need only occur somewhere in it.
							If strExclusion(intLoop2).IndexOf("%") = -1 Then
								If strExclusion(intLoop2) = strTable(intLoop).ToLower Then
									bolExclusion = True
									Exit For
								End If
							Else
								' The pattern copy, with % removed, is searched for in the name.
								If strTable(intLoop).ToLower.IndexOf(strExclusionLike(intLoop2)) = -1 Then
								Else
									bolExclusion = True
									Exit For
								End If
							End If
						Next
					End If

					' Excluded objects get no row.
					If bolExclusion Then Continue For

					If intMaxLen = 0 Then
						strItem = strTable(intLoop) & vbTab & strType(intLoop)
					Else
						strItem = pAddRightSpace(strTable(intLoop), intMaxLen) & vbTab & strType(intLoop)
					End If
					' The grants mark, if any, goes in front of the padded name.
					LstTables.Items.Add(strGrantsMark & strItem)

					'テーブル名の接頭語
					If bolLogOn Then
						' On login, the text up to and including the first underscore is gathered
						' as a prefix. For example, "EMP_HIST" gives "EMP_". Names without an
						' underscore add nothing.
						intPos = InStr(strTable(intLoop), "_")
						If intPos > 0 Then
							' pAddArrange2Moji gathers the prefix into strPrefix.
							strWhere = Mid(strTable(intLoop), 1, intPos)
							Call pAddArrange2Moji(strWhere, strPrefix)
						End If
					End If
				Next
				' Sorted is turned on after the fill.
				LstTables.Sorted = True

				' The prefix combo is rebuilt only on login, with a single-space entry at the top
				' followed by the gathered prefixes.
				If bolLogOn Then
					CmbWhereMoji.Items.Clear()
					' The single-space entry sits first.
					CmbWhereMoji.Items.Add(" ")
					CmbWhereMoji.Sorted = False
					CmbWhereMoji.BeginUpdate()
					' An empty array, or an empty first element, leaves only the space entry.
					If UBound(strPrefix) = -1 Then
					ElseIf IsNull(strPrefix(0), True) Then
					Else
						For intLoop = 0 To UBound(strPrefix)
							CmbWhereMoji.Items.Add(strPrefix(intLoop))
						Next
					End If
					CmbWhereMoji.EndUpdate()
					CmbWhereMoji.Sorted = True
				End If
			End If

			' ok means the connection was made, even when the object query failed and only the
			' placeholder is shown.
			ORAGetTableList2LstObject = eRetCode.ok

			'Grantsで参照可能なテーブル
			If ChkGrants.Checked Then
				' Granted tables are listed as "OWNER.TABLE", padded to the same width as the own
				' objects and typed TABLE.
				ReDim strTable(0)
				' The grants fetch uses the same filter pattern without the column name.
				pRetVal = pODPOraGetGrantsTableList(pOraConn, TxtUser.Text, strOwner, strTable, strMsg, 0, strGrantsWhere)
				If pRetVal = eRetCode.failed Then
				Else
					' Each granted table gets one row.
					For intLoop = 0 To UBound(strTable)
						If intMaxLen = 0 Then
							strItem = strOwner(intLoop) & "." & strTable(intLoop)
						Else
							strItem = pAddRightSpace(strOwner(intLoop) & "." & strTable(intLoop), intMaxLen)
						End If
						' The type column of granted rows is fixed to TABLE.
						strItem = strItem & vbTab & "TABLE"
						LstTables.Items.Add(strItem)
					Next
				End If
			End If

			' The guard is released once the list is complete.
			mbolSetTableList = False
		End If

		' EndUpdate ends the update begun before the fill, whether or not the connection
		' succeeded.
		LstTables.EndUpdate()
		LstTables.Refresh()

		Call pEnabledCommandBoutton(Me, True, False, True)

		frmMDI.pPutStatusMessage("", False, False, False)

	End Function

	''' <summary>
	''' Opens one SQL window per .sql file in the per-user "Sql" folder, named after the file
	''' without its extension. Each file's contents are loaded into its window and the file is then
	''' deleted. For example, "query1.sql" becomes a window named "query1".
	''' </summary>
	Private Function OpenSqlWindow() As eRetCode
		'前回保存したSQLファイルからSQL窓を開く
		OpenSqlWindow = eRetCode.failed
		Dim strPath As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
		Dim strFiles() As String = Nothing
		Dim strFileName As String = ""
		Dim strName As String = ""
		Dim frm As frmSQL = New frmSQL

		' The "Sql" subfolder is appended to the per-user folder.
		strPath = pAdd_PathFileNet(strPath, "Sql")
		If pChk_Folder(strPath) = eRetCode.failed Then
		Else
			Try
				' Only the top level of the folder is searched.
				strFiles = System.IO.Directory.GetFiles(strPath, "*.sql", System.IO.SearchOption.TopDirectoryOnly)
				If strFiles.Length = 0 Then
				Else
					Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, True, "準備中です...", 3)
					For intLoop As Integer = 0 To strFiles.Length - 1
						Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, True, "準備中です...(" & (intLoop + 1).ToString & "/" & strFiles.Length.ToString & ")", 3)
						' The window name is the file name without its extension.
						strFileName = pGetFilePathName2FileNameNet(strFiles(intLoop))
						strName = pGetFileName2NoExtendNet(strFileName)
						' The window is opened by name.
						frm = pOpenSQLWindows("", Me, strName, frmMDI.objMenuOptionSQLWindow.Checked, False, False, False, "")
						' The window loads the SQL from the file.
						frm.pGetSQL(strFiles(intLoop))
						' The file is deleted once loaded, so the same SQL is not reopened at the
						' next login unless it is saved again.
						Call pFileDelete(strFiles(intLoop), "")
					Next
					Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, False, "準備中です...", 3)
					' ok only when at least one file was opened.
					OpenSqlWindow = eRetCode.ok
				End If
			Catch ex As Exception
			End Try
		End If

	End Function

	''' <summary>
	''' Exports each table from the selected row, or the first row, to the end of LstTables.
	''' Selecting a row makes the shared frmTableInfo load it with intNum rows. The grid is written
	''' to a file named from the user, object, Japanese name and row count, and Excel output is then
	''' converted to a workbook.
	''' </summary>
	Private Sub TableDataPut(ByVal intNum As Integer, ByVal bolExcel As Boolean)
		'テーブルデータの出力
		Dim infSetting As pinfSetting
		Dim strMsg As String = ""
		Dim intLoop As Integer = 0
		Dim intStart As Integer = LstTables.SelectedIndex
		Dim retCode As eRetCode = eRetCode.failed
		Dim bolChkData As Boolean = frmTableInfo.ChkData.Checked
		Dim intSampleRecNum As Integer = pinfSys.intSampleRecNum
		Dim strRowNum As String = ""
		Dim dblRowNum As Double = 0
		Dim bolData As Boolean = False
		Dim strJPNName As String = ""

		' The output folder setting is read for the current connect string and user.
		Call pGetSaveSystemSetting(pIn2String(pinfConn.Connect, False, "", False), pIn2String(pinfConn.User, False, "", False), eGetSave.eGet, infSetting)

		' Nothing is exported when the output folder is unset or does not exist.
		If IsNull(infSetting.PathPut, True) Then
			strMsg = "データ出力フォルダが未設定です."
			strMsg = strMsg & vbCrLf & "[オプション]⇒[設定]でデータ出力フォルダを設定して下さい."
			MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
		ElseIf Not System.IO.Directory.Exists(infSetting.PathPut) Then
			strMsg = "データ出力フォルダが存在しません."
			strMsg = strMsg & vbCrLf & infSetting.PathPut
			strMsg = strMsg & vbCrLf & "[オプション]⇒[設定]でデータ出力フォルダを確認して下さい."
			MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
		Else
			' The Stop button is shown for the duration of the run.
			Me.CmdStop.Visible = True
			Me.CmdStop.Enabled = True
			Me.CmdStop.BringToFront()

			' frmMDI.pDisEnabledMessage is set to True for the export and reset to False when the
			' loop ends.
			frmMDI.pDisEnabledMessage = True
			frmMDI.objProgressBar.Visible = True
			frmMDI.objProgressBar.Minimum = 0
			' Computed before intStart -1 is changed to 0. For example, with 10 rows and row 3
			' selected, the maximum is 9 and the loop sets values 1 to 7.
			frmMDI.objProgressBar.Maximum = LstTables.Items.Count - intStart + 2

			' The shared form loads intNum rows. The sample count is restored at the end.
			frmTableInfo.pintPutDataRow = intNum

			Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, True, "Excel.出力中です...", 3)
			Application.DoEvents()

			' With no selection, the export starts at the first row.
			If intStart = -1 Then intStart = 0
			' The stop flag is reset before the loop.
			mbolStop = False
			' The data grid is filled on selection: show it and let the selected table load again with intNum rows.
			frmTableInfo.ChkData.Checked = True
			' Clearing the previous row and the selection makes the first assignment in the loop
			' count as a new selection, so that table reloads with intNum rows even if it was
			' already shown.
			mPrevSelectTable = ""
			LstTables.SelectedIndex = -1

			' One pass per row, from intStart to the end.
			For intLoop = intStart To LstTables.Items.Count - 1
				Dim strFile As String
				Try
					bolData = False
					' Setting SelectedIndex raises LstObject_SelectedIndexChanged, which loads the
					' table into the shared form. The DoEvents calls let the form update before
					' its fields are read.
					LstTables.SelectedIndex = intLoop
					' The progress value is relative to the start row.
					frmMDI.objProgressBar.Value = intLoop + 1 - intStart
					Application.DoEvents()
					Application.DoEvents()
					Application.DoEvents()

					' The Japanese name is read from the shared form.
					strJPNName = pIn2String(frmTableInfo.TxtJPNName.Text, False, "", False)
					' The row count becomes a suffix. For example, "_(120)", "_(0)" for an empty
					' grid, or "_Error" if reading the form fails.
					dblRowNum = pIn2Number(frmTableInfo.TxtRowNum.Text)
					' bolData is True only when the grid has rows.
					If frmTableInfo.objGridData.RowCount = 0 Then
						strRowNum = "_(0)"
					Else
						bolData = True
						strRowNum = "_(" & dblRowNum.ToString & ")"
					End If
				Catch ex As Exception
					' A failure reading the form marks the file name with "_Error".
					strRowNum = "_Error"
				End Try

				frmMDI.pPutStatusMessage("Excel出力中...", False, False, False)

				' The Japanese name part is cut to its first 40 characters and has its spaces
				' removed.
				If strJPNName.Length = 0 Then
				Else
					' The Japanese name part is prefixed with an underscore.
					strJPNName = "_" & Mid(strJPNName, 1, 40)
					strJPNName = Replace(strJPNName, " ", "")
				End If

				strFile = ""
				' CSV is written when not exporting to Excel or when the grid is empty. Otherwise
				' a .txt file is written for ConvertExcel. For example, user USR, object EMP and
				' 14 rows give "USR.EMP_(14).txt".
				If Not bolExcel Or frmTableInfo.objGridData.RowCount = 0 Then
					strFile = TxtUser.Text & "." & frmTableInfo.TxtObjectName.Text & strJPNName & strRowNum & ".csv"
				Else
					strFile = TxtUser.Text & "." & frmTableInfo.TxtObjectName.Text & strJPNName & strRowNum & ".txt"
				End If

				' pPutDataGrid2Excel writes the grid to the named file.
				retCode = pPutDataGrid2Excel(strFile, frmTableInfo.objGridData, False, True)
				If retCode = eRetCode.ok Then
					' Conversion happens only for Excel output with data, and only after the write
					' succeeded.
					If bolExcel Then
						If bolData Then
							Call ConvertExcel(strFile)
						End If
					End If
				End If

				' Stop takes effect after the current table.
				If mbolStop Then Exit For
			Next

			' Cleanup after the loop.
			frmMDI.pDisEnabledMessage = False
			Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, False, "出力中です...", 3)
			Me.CmdStop.Visible = False
			' The shared form's data checkbox is restored to its value before the export.
			frmTableInfo.ChkData.Checked = bolChkData
		End If

		frmMDI.pPutStatusMessage("", False, False, False)
		frmMDI.objProgressBar.Visible = False
		' The sample row count goes back to the configured value on both paths.
		frmTableInfo.pintPutDataRow = intSampleRecNum

	End Sub

	''' <summary>
	''' Opens the exported text file in Excel. The header cells of the data sheet are coloured and
	''' wide columns narrowed, and the book is saved as .xlsx next to it. A definition sheet is then
	''' added from the first seven columns of frmTableInfo.objGrid, with table name and comment rows
	''' above. Excel is closed and the text file deleted.
	''' </summary>
	Private Sub ConvertExcel(ByVal strFile As String)

		Dim objXlApp As Excel.Application = Nothing
		Dim objSheet As Excel.Worksheet = Nothing
		Dim objSheetOld As Excel.Worksheet = Nothing
		Dim bolAppOpen As Boolean = False
		Dim bolBookOpen As Boolean = False

		' The target folder is the text file's folder.
		Dim strPath As String = pGetFilePathName2PathName(strFile)

		' The target name is the text file's name with ".xlsx".
		Dim strConv As String = pGetFileName2NoExtendNet(strFile) & ".xlsx"

		Dim i_ As Integer = 0			'ﾌｨｰﾙﾄﾞ位置
		Dim intRow As Integer = 0		'行位置

		Dim strWord As String = ""		'単語

		' objGrid holds one row per table column. It drives both the data sheet headers and the
		' definition sheet.
		Dim objGrid As DataGridView = frmTableInfo.objGrid
		Dim strObject_Name As String = frmTableInfo.TxtObjectName.Text

		Dim sgw As Single
		Dim sgh As Single

		Dim lngColor As Long = 0
		Dim Wk_NumCols As String = ""

		Dim Colors() As Integer
		Dim ColorsWidth(,) As Integer

		ReDim Colors(objGrid.RowCount - 1)
		ReDim ColorsWidth(objGrid.RowCount - 1, 5)

		For intRow = 0 To objGrid.RowCount - 1
			Wk_NumCols = pIn2String(objGrid.Item(2, intRow).Value, False, "", False)
			Select Case Wk_NumCols.ToLower
				Case "cahr", "varchar2"
					Colors(intRow) = ColorsWidth(intRow, 2)

				Case "date"
					Colors(intRow) = ColorsWidth(intRow, 5)

				Case Else
					Colors(intRow) = ColorsWidth(intRow, 1)
			End Select
		Next

		Try
			strConv = pReplaceInvalidChar(strConv, True)
			strConv = pAdd_PathFileNet(strPath, strConv)

			' bolAppOpen makes Finally quit Excel and delete the text file on every path after
			' this point.
			objXlApp = New Excel.Application

			bolAppOpen = True

			' Alerts and screen updating are turned off while the workbook is built and restored
			' in Finally.
			objXlApp.DisplayAlerts = False
			objXlApp.ScreenUpdating = False
			objXlApp.Visible = False

			' The text file is opened as delimited text with double-quote qualifiers, starting at
			' row 1. Comma is the only delimiter flag set to True.
			objXlApp.Workbooks.OpenText( _
					strFile, 932, 1, 1, Excel.XlTextQualifier.xlTextQualifierDoubleQuote, False, _
					False, False, True, False, _
					False)

			' The opened text becomes the active sheet.
			objSheet = objXlApp.ActiveWorkbook.ActiveSheet

			' The data sheet is kept so it can be reactivated before saving.
			objSheetOld = objSheet

			'-----------------------------------------------------------------------------------
			' ヘッダー項目と幅の設定
			'-----------------------------------------------------------------------------------
			'データのタイトル
			For intRow = 0 To objGrid.RowCount - 1

				' The header cell colour depends on whether column 1 of objGrid is empty for that
				' table column.
				strWord = pIn2String(objGrid.Item(1, intRow).Value, False, "", False)
				'項目名
				objSheet.Cells(1, intRow + 1).select
				' Two fixed colours are used, depending on whether the value is empty.
				If strWord.Length = 0 Then
					lngColor = 14540253
				Else
					lngColor = 65535
				End If
				With objXlApp.Selection.Interior
					.Pattern = 1
					.PatternColorIndex = -4105
					.Color = lngColor
					.TintAndShade = 0
					.PatternTintAndShade = 0
				End With

				'列の幅設定
				objSheet.Columns(intRow + 1).select

				' Data columns wider than 30 are narrowed to 30.
				sgw = objXlApp.Selection.ColumnWidth
				If sgw > 30 Then
					objXlApp.Selection.ColumnWidth = 30
				End If

			Next

			' Sheet names may not exceed 31 characters, so "data_" plus the object name is cut at
			' 31.
			objXlApp.ActiveWindow.ActiveSheet.name = Mid(String.Concat("data_", strObject_Name), 1, 31)

			' Saved as .xlsx first. bolBookOpen tells the Catch path that a saved workbook exists
			' and should be saved again.
			objXlApp.ActiveWorkbook.SaveAs(strConv, FileFormat:=51)

			' Set after the first save.
			bolBookOpen = True

			' Calculation is manual while cells are edited and set back to automatic before the
			' final save.
			objXlApp.Calculation = Excel.XlCalculation.xlCalculationManual

			objSheet.Cells.select
			' Autofit runs on all columns.
			objSheet.Cells.EntireColumn.AutoFit()

			' Freezing at B2 keeps the header row and first column in view.
			objSheet.Range("B2").select
			objXlApp.ActiveWindow.FreezePanes = True

			' The definition sheet is added after the last sheet and named through
			' pReplaceSheetInvalidChar. Its headers are the seven column labels.
			objXlApp.ActiveWorkbook.Sheets.Add(, objXlApp.ActiveWorkbook.Sheets(objXlApp.ActiveWorkbook.Sheets.Count))
			objXlApp.ActiveWorkbook.ActiveSheet.name = pReplaceSheetInvalidChar(strObject_Name)
			objSheet = objXlApp.ActiveWorkbook.ActiveSheet
			' The seven column labels go in row 1.
			objSheet.Range("A1").Value = "項目名"
			objSheet.Range("B1").Value = "P-key"
			objSheet.Range("C1").Value = "型"
			objSheet.Range("D1").Value = "長さ"
			objSheet.Range("E1").Value = "Null"
			objSheet.Range("F1").Value = "Default"
			objSheet.Range("G1").Value = "コメント"

			' Columns 0 to 6 of objGrid fill the definition sheet from row 2 down, one sheet row
			' per table column.
			For i_ = 0 To 6

				For intRow = 0 To objGrid.RowCount - 1
					'-----------------------------------------------------------------------------------
					'項目２行目に色,設定とデータセット
					'-----------------------------------------------------------------------------------

					'1行目は該当区分で色が異なる.
					If intRow = 1 Then
						' The header cell of each column is coloured when intRow reaches 1, so
						' this happens only when the grid has at least two rows.
						objSheet.Cells(1, i_ + 1).select
						With objXlApp.Selection.Interior
							.Pattern = 1
							.PatternColorIndex = -4105
							.Color = 14540253
							.TintAndShade = 0
							.PatternTintAndShade = 0
						End With
					End If
					'データ文字列
					objSheet.Cells(intRow + 2, i_ + 1).value = pIn2String(objGrid.Item(i_, intRow).Value, False, "", False)
				Next

				' A column wider than 60 after autofit is set to 30.
				objSheet.Columns(i_ + 1).select
				objSheet.Cells.EntireColumn.AutoFit()

				' The column width is read back after autofit.
				sgw = objXlApp.Selection.ColumnWidth

				If sgw > 60 Then
					objXlApp.Selection.ColumnWidth = 30
				End If

			Next

			' Rows 1 to RowCount+1 (the header plus one per table column) are autofit, and heights
			' above 60 are capped at 60.
			For i_ = 1 To objGrid.RowCount + 1
				objSheet.Rows(i_.ToString & ":" & i_.ToString).EntireRow.AutoFit

				' The row height is read back.
				sgh = objXlApp.Selection.RowHeight

				If sgh > 60 Then
					objXlApp.Selection.RowHeight = 60
				End If

			Next

			' The definition sheet is frozen at B2 as well.
			objSheet.Range("B2").select
			objXlApp.ActiveWindow.FreezePanes = True
			objSheet.Range("A1").select
			' Two rows are inserted at the top, so the column headers move to row 3.
			objXlApp.Selection.EntireRow.Insert()
			objXlApp.Selection.EntireRow.Insert()

			' B1:G1 and B2:G2 are merged to hold the table name and comment.
			objSheet.Range("B1:G1").select
			objXlApp.Selection.Merge

			objSheet.Range("B1").select
			With objXlApp.Selection
				.HorizontalAlignment = Excel.Constants.xlLeft
			End With

			objSheet.Range("B2:G2").select
			objXlApp.Selection.Merge

			objSheet.Range("B2").select
			With objXlApp.Selection
				.HorizontalAlignment = Excel.Constants.xlLeft
			End With

			' Labels for the two inserted rows.
			objSheet.Range("A1").Value = "テーブル名"
			objSheet.Range("A2").Value = "コメント"

			objSheet.Range("A1:A2").select
			With objXlApp.Selection.Interior
				.Pattern = Excel.Constants.xlSolid
				.PatternColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
				.Color = 14540253
				.TintAndShade = 0
				.PatternTintAndShade = 0
			End With


			' The table name and comment values are filled in.
			objSheet.Range("B1").Value = strObject_Name
			objSheet.Range("B2").Value = pIn2String(frmTableInfo.TxtComment.Text, False, "", False)

			objSheet.Range("B1").select

			' The data sheet is activated again so the workbook opens on it.
			objSheetOld.Activate


			' Calculation is set back to automatic.
			objXlApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic

			' The definition sheet and formatting are saved into the .xlsx, which is then closed.
			objXlApp.ActiveWorkbook.Save()
			objXlApp.ActiveWorkbook.Saved = True
			objXlApp.ActiveWorkbook.Close()

		Catch ex As Exception
			' The message is shown, and when the .xlsx was already saved once, the current state
			' is saved and closed.
			MsgBox(ex.Message, MsgBoxStyle.Critical, "確認")
			' Only after the first save.
			If bolBookOpen Then
				objSheet.Range("B2").select
				objXlApp.ActiveWindow.FreezePanes = True
				objXlApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic

				objXlApp.ActiveWorkbook.Save()
				objXlApp.ActiveWorkbook.Saved = True
				objXlApp.ActiveWorkbook.Close()

			End If

		Finally

			' Runs whether or not an error occurred: workbooks are closed, alerts and screen
			' updating restored, and Excel quit.
			If bolAppOpen Then

                    objXlApp.Workbooks.Close()
                    objXlApp.ScreenUpdating = True
                    objXlApp.DisplayAlerts = True
                    objXlApp.Quit()

				' The text file is deleted after Excel has been closed.
				Call pFileDelete(strFile, "")
			End If

		End Try

	End Sub

	''' <summary>
	''' Writes every row of ZZ_TABLEINFO_, ordered by its first column, to kanri_table.txt in the
	''' per-user folder. Fields are tab-separated and the file is written in Shift-JIS. An existing
	''' file is overwritten.
	''' </summary>
	Public Sub pPutTableInfo()
		'パス,ファイル
		Dim strSELECT As String = ""
		Dim objCmd As Oracle.ManagedDataAccess.Client.OracleCommand = New Oracle.ManagedDataAccess.Client.OracleCommand
		Dim objDr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing
		Dim strMsg As String = ""
		Dim strLine As String = ""
		Dim intLoop As Integer = 0

		' The folder is created if missing.
		Dim strFolder As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
		' The output file name is fixed.
		Dim strOutputFile As String = "kanri_table.txt"

		'フォルダが無い場合は作成
		Call pCreateFolder(strFolder)

		strOutputFile = pAdd_PathFileNet(strFolder, strOutputFile)

		'SQL文作成
		strSELECT = "Select * from ZZ_TABLEINFO_"

		' "Order by 1" sorts by the first column.
		strSELECT = String.Concat(strSELECT, " Order by 1")

		'オブジェクトの設定　コマンドタイプの設定は、省略可.
		objCmd.Connection = pOraConn
		objCmd.CommandText = strSELECT

		Dim objSw As System.IO.StreamWriter = Nothing
		Try
			' False overwrites rather than appends.
			objSw = New System.IO.StreamWriter(strOutputFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

			' The query runs on the session connection pOraConn.
			objDr = objCmd.ExecuteReader ' コマンドの実行
			' Each row becomes one line with its fields joined by tabs. A database null is written
			' as an empty field, because DBNull.ToString returns an empty string.
			While (objDr.Read()) ' １行読む
				For intLoop = 0 To objDr.FieldCount - 1
					If intLoop = 0 Then
						strLine = objDr(intLoop).ToString
					Else
						strLine = String.Concat(strLine, vbTab, objDr(intLoop).ToString)
					End If
				Next intLoop
				objSw.WriteLine(strLine)
			End While
			' The reader is closed once all rows have been written.
			objDr.Close() ' データリーダーの解放. （必須）
			objDr.Dispose() ' データリーダーの解放. （必須）

			objSw.Close()
		Catch ex As Exception
			' The error message includes the exception text.
			strMsg = "テーブル一覧の取得に失敗しました."
			strMsg = String.Concat(strMsg, ControlChars.CrLf, " ", ex.Message)
			strMsg = String.Concat(strMsg, ControlChars.CrLf, "のエラーがありました.")
			MsgBox(strMsg, MsgBoxStyle.Critical, "確認")

		Finally
			' Finally disposes the reader, writer and command, including after an error.
			If objDr IsNot Nothing Then objDr.Dispose()
			If objSw IsNot Nothing Then objSw.Dispose()
			objCmd.Dispose()

		End Try

	End Sub

	''' <summary>
	''' Fills LstUser with the users saved for strConn and stores strConn in the hidden
	''' TxtConnSelect for LstUser_SelectedIndexChanged. When nothing is saved, a single
	''' "#[Users]→[Save]" placeholder row is shown instead.
	''' </summary>
	Private Sub setUserList(ByVal strConn As String)
		Dim strArray() As String = Nothing
		Dim intLoop As Integer = 0
		Me.LstUser.Items.Clear()
		' LstUser_SelectedIndexChanged reads the connect string back from TxtConnSelect.
		Me.TxtConnSelect.Text = strConn
		Call pGetSaveOraUserList(eGetSave.eGet, strConn, strArray)
		' A missing or empty list shows the placeholder row.
		If strArray Is Nothing Then
			LstUser.Items.Add("#[Users]→[Save]")
		ElseIf strArray.Length = 0 Then
			LstUser.Items.Add("#[Users]→[Save]")
		Else
			Me.LstUser.BeginUpdate()
			For intLoop = 0 To strArray.Length - 1
				Me.LstUser.Items.Add(strArray(intLoop))
			Next
			Me.LstUser.EndUpdate()
		End If


	End Sub

	''' <summary>
	''' The SYSDBA checkbox turns light green while ticked and takes the form's background colour
	''' otherwise.
	''' </summary>
	Private Sub ChkSYSDBA_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSYSDBA.CheckedChanged
		If Me.ChkSYSDBA.Checked = False Then
			Me.ChkSYSDBA.BackColor = Me.BackColor
		Else
			Me.ChkSYSDBA.BackColor = System.Drawing.Color.LightGreen
		End If
	End Sub

End Class
