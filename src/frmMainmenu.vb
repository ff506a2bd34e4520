''' <summary>
''' Runs the main menu for road (dataMode 0) and river (dataMode 1) modes. Load fills the file
''' header from Tmp.ewj. setMenuAdmin_* then walks the numbered steps (1–10 or 21–25) through
''' getMenuState, setProcState and setMenuBtnState, and drawMenu_* turns the resulting states into
''' enabled buttons, 済/未 marks and report menus. Step buttons and tool items close this form with
''' FormCloseMode set to 1, which frmMainmenu_FormClosing lets through, and then open their input
''' form. Any other close is rerouted to unloadMother, which asks for confirmation, saves or
''' discards the file and ends the application.
''' </summary>
Friend Class frmMainmenu
	Inherits System.Windows.Forms.Form
	Dim objFrmMother As Object
	Dim objFrmMainmenu As Object
	Dim objFrmFileName As Object

	''' <summary>
	''' Condition switches filled by setMenuAdmin_Douro from the dat_KeisanJyoken row for the
	''' current planMode. Each is 1 when its column (blnHenshin, blnKiridoMorido, blnDosekiKeisan)
	''' is True and 0 otherwise. With no row the defaults are 0, 1 and 1. They are read only inside
	''' that method to decide which optional steps are offered.
	''' </summary>
	Dim intHenshinFlag As Short
	Dim intKiriMoriFlag As Short
	Dim intCyousyoFlag As Short

	'データ表示用
	Dim APath As String
	Dim FileName As String
	Dim DataName() As String

	Private Structure DoS
		Public bytID As String
		Public strName As String
		Public strNameS As String
		Public strHenkaL As String
		Public strHenkaC As String
		Public bytDkbn As String
		Public strNo As String
		Public bytHyoujiJyun As String
		Public bytRyuyoJyun2 As String
	End Structure

	Private Structure Ko
		Public intID As String
		Public strName As String
		Public strShort1 As String
		Public strShort2 As String
		Public strShort3 As String
		Public strTanni As String
		Public strSeido As String
		Public strS1 As String
		Public strS2 As String
		Public strS3 As String
		Public strS4 As String
		Public strS5 As String
		Public strS6 As String
		Public strS7 As String
		Public strS8 As String
		Public strS9 As String
		Public strS10 As String
		Public intSeqNo As String
		Public blnHenshinFlg As String
		Public strSekisanBunrui As String
		Public strCyoshoBunrui As String
		Public StrDoshitu As String
	End Structure

	Private Structure KoM
		Public intID As String
		Public strName As String
		Public strShort1 As String
		Public strShort2 As String
		Public strShort3 As String
	End Structure

	Private Structure Soku
		Public Num As String
		Public Hosei As String
		Public Yakukui As String
		Public Tankyo As String
		Public Hankei As String
	End Structure

	Private Structure DanmenData
		Public KosyuJun As Integer
		Public DoshituJun As Short
		Public SokutenJun As Short
		Public Data As Single
	End Structure


	'*******************************************
	'*  機能    : メインメニュー画面_Load処理　										*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub frmMainmenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim intState, intRank As Short
		'起動モード変数初期化
		EWMainMenuReload = False
		'処理メニュー非表示
		initMenuNoFile()

		'タイトルメッセージ画面用設定をデータベースから読み込み
		If openFlag = 0 Then			'新規登録時
			'ファイル情報初期化
			formMother_DataInfo("(なし)", "(なし)", "(なし)", "(なし)", "(なし)")
			lblSekkeisho.Visible = False
		Else								'既存ファイル読込時
			' For an opened file the header comes from the dat_Init table of Tmp.ewj under GPath,
			' and only the first row is read. Whichever branch runs below, the data version is
			' fetched through GetDataVersion.
			Dim conString As String = makeConnDBStr("Tmp.ewj", GPath)
			Using cn As New System.Data.OleDb.OleDbConnection(conString)
				Dim sqlSTR As String
				sqlSTR = ""

				sqlSTR = "SELECT dat_Init.* FROM dat_Init;"
				Using cmd As New System.Data.OleDb.OleDbCommand(sqlSTR, cn)
					cn.Open()

					'データベースのdat_Init を読込む
					Dim dr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader
					If dr.HasRows Then		'データが存在する場合
						dr.Read()
						' A null txtGengoKohji makes all three header fields fall back to (なし).
						' Otherwise the txtGengoKohji text is joined directly to the intNendoKohji
						' number, and strRoadSyubetu to strRosen with one space between.
						If Not IsDBNull(dr("txtGengoKohji")) Then
							formMother_DataInfo(openFile,
												dr.Item("txtGengoKohji") & dr.Item("intNendoKohji").ToString,
												dr.Item("strRoadSyubetu") & " " & dr.Item("strRosen"),
												dr.Item("strKoku"),
												GetDataVersion(GPath, "Tmp.ewj", 1))
						Else
							formMother_DataInfo(openFile, "(なし)", "(なし)", "(なし)", GetDataVersion(GPath, "Tmp.ewj", 1))
						End If
					Else								'データが存在しない場合
						' An empty dat_Init shows the same placeholders as a null txtGengoKohji,
						' but still with the open file name and the data version.
						formMother_DataInfo(openFile, "(なし)", "(なし)", "(なし)", GetDataVersion(GPath, "Tmp.ewj", 1))
					End If

				End Using
				cn.Close()
			End Using

			' lblSekkeisho is shown only after a file is opened; the new-registration branch above
			' hides it.
			lblSekkeisho.Visible = True
			Call drowPlanMode(lblSekkeisho)
			' Overwrite save needs a file name, so it stays disabled while openFile is empty.
			' Save-as and the tool menu are enabled for any opened file.
			If openFile <> "" Then
				mnuFile.DropDownItems("UwagakiHozon").Enabled = True
			End If
			mnuFile.DropDownItems("NamaeTsuketeHozon").Enabled = True
			mnuTool.Enabled = True

			' dataMode 0 drives steps 1–10 and any other value drives steps 21–25. initMenuNoFile
			' has already picked the matching frame and menus.
			If dataMode = 0 Then		'道路モード時
				' When getMenuState returns nonzero for the first step, that step's button state
				' is set to 1 and its process state to 2 before the admin pass runs, giving the
				' chain a starting point.
				If getMenuState(planMode, 1, intState, intRank) <> 0 Then
					Call setMenuBtnState(planMode, 1, 1)	'処理を開始
					Call setProcState(planMode, 1, 2)
				End If
				' setMenuAdmin_Douro must run before drawMenu_Douro. The admin pass sets the step
				' states, and the drawing pass only reads them back onto buttons, 済/未 labels and
				' menus.
				Call setMenuAdmin_Douro()
				Call drawMenu_Douro()		'メニューボタンを表示する
			Else						'河川モード時
				If getMenuState(planMode, 21, intState, intRank) <> 0 Then
					Call setMenuBtnState(planMode, 21, 1)
					Call setProcState(planMode, 21, 2)
				End If
				Call setMenuAdmin_Kasen()
				Call drawMenu_Kasen()		'メニューボタンを表示する

			End If
		End If

		'メニュー非表示
		MainMenu1.Visible = False

		' The form's own strip is hidden. MergeIndex with MergeAction.Insert matters only when
		' this strip is merged into another ToolStrip; each top-level menu is then inserted at its
		' index, keeping File, Print, river Print, View, river View and Tool in that order.
		mnuFile.MergeIndex = 0
		mnuPrint.MergeIndex = 1
		mnuPrintKASEN.MergeIndex = 2
		mnuView.MergeIndex = 3
		mnuViewKASEN.MergeIndex = 4
		mnuTool.MergeIndex = 5

		mnuFile.MergeAction = System.Windows.Forms.MergeAction.Insert
		mnuPrint.MergeAction = System.Windows.Forms.MergeAction.Insert
		mnuPrintKASEN.MergeAction = System.Windows.Forms.MergeAction.Insert
		mnuView.MergeAction = System.Windows.Forms.MergeAction.Insert
		mnuViewKASEN.MergeAction = System.Windows.Forms.MergeAction.Insert
		mnuTool.MergeAction = System.Windows.Forms.MergeAction.Insert

		'状態バー消去
		Call allStatusGuid(Me, "0")

		'ウィンドウ位置
		Call WindowPOsi(Me)

	End Sub

	'*******************************************
	'*  機能    : ボタンによるフォームIN							　		*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShokiSettei.Click, btnDoshitsuSentaku.Click, btnKeisanJyoken.Click, btnKoshuSentaku.Click, btnHyoDanmen.Click, btnSokuDanmen.Click, btnHenshin.Click, btnKiridoMorido.Click, btnMaeKeisan.Click, btnJyudanRyuyo.Click, btnEWExit.Click, btnShokiSettei_kasen.Click, btnDoshitsuSentaku_kasen.Click, btnKoshuSentaku_kasen.Click, btnHyoDanmen_kasen.Click, btnKeisan_kasen.Click

		' Exit is handled before the close below. FormCloseMode is 1 while unloadMother runs, so
		' the close it performs passes the FormClosing guard. unloadMother ends the program when
		' the user confirms, so the reset to 0 runs only after a cancel, and the menu stays open.
		If sender Is btnEWExit Then
			FormCloseMode = 1
			Call unloadMother()
			FormCloseMode = 0
			Exit Sub
		End If

		' The 切土・盛土 button jumps past the unconditional close because the menu must stay open when
		' ChkKiridoMoridoKosyu fails. Its case closes the form itself, and only after the check
		' passes.
		If sender Is btnKiridoMorido Then GoTo CALL_KIRIMORI

		' Every other button leaves the main menu before opening its form. FormCloseMode is 1 only
		' during Close, so frmMainmenu_FormClosing lets this close through instead of turning it
		' into the exit prompt. It goes back to 0 so a later close by the user is still
		' intercepted.
		Call WindowChenge(Me)

		FormCloseMode = 1
		Me.Close()

		FormCloseMode = 0

CALL_KIRIMORI:

		' The handler keeps running after Me.Close, so the target form is shown from here. Forms
		' reached from both road and river buttons get dataMode as the status-guide key; road-only
		' forms get "0".
		Select Case True
			Case sender Is btnShokiSettei, sender Is btnShokiSettei_kasen
				Call allStatusGuid(frmSYOKISETTEI, dataMode)
				frmSYOKISETTEI.Show()
			Case sender Is btnDoshitsuSentaku, sender Is btnDoshitsuSentaku_kasen
				Call allStatusGuid(frmDOSHITUSENTAKU, dataMode)
				frmDOSHITUSENTAKU.Show()
			Case sender Is btnKoshuSentaku, sender Is btnKoshuSentaku_kasen
				Call allStatusGuid(frmKOSYUSENTAKU, dataMode)
				frmKOSYUSENTAKU.Show()
			Case sender Is btnKeisanJyoken
				Call allStatusGuid(frmCalcCondition, "0")
				frmCalcCondition.Show()

			Case sender Is btnHyoDanmen, sender Is btnHyoDanmen_kasen
				Call allStatusGuid(frmSection, dataMode)
				frmSection.Show()

			Case sender Is btnSokuDanmen
				Call allStatusGuid(frmSokutenD, "0")
				frmSokutenD.Show()
			Case sender Is btnHenshin
				Call allStatusGuid(frmHenshin, "0")
				frmHenshin.Show()
			Case sender Is btnKiridoMorido
				' A result of 1 means no work type with ID 30 or 31 exists for planMode. The
				' warning is shown and the main menu stays open and unchanged.
				If ChkKiridoMoridoKosyu() = 1 Then
					Call MessageBox.Show("「工種名選択」画面で、 切土発生量・盛土発生量 の選択を行ってください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Else
					Call WindowChenge(Me)
					FormCloseMode = 1
					Me.Close()
					FormCloseMode = 0
					Call allStatusGuid(frmKiridoMorido, "0")
					frmKiridoMorido.Show()
				End If
			Case sender Is btnJyudanRyuyo
				Call allStatusGuid(frmJyudanRyuyou, "0")
				' The abort flag is cleared before Show and read right after Show returns. So only
				' a value set while frmJyudanRyuyou is being shown, such as during the Load that
				' the first Show raises, can trigger the warning. By then the main menu has
				' already been closed above.
				jyudanRyuyo_ABORT = False
				frmJyudanRyuyou.Show()
				If jyudanRyuyo_ABORT Then
					MsgBox("調書に適用される工種もしくは土質が選択されていないか、流用可能な土量がありません。" & vbCrLf &
						   "マスカーブは表示できません。", vbExclamation, My.Application.Info.Title)
				End If
			' The road 前計算 button and the river 計算 button open the same frmCalcScope1, told apart
			' by the dataMode key.
			Case sender Is btnMaeKeisan, sender Is btnKeisan_kasen
				Call allStatusGuid(frmCalcScope1, dataMode)
				frmCalcScope1.Show()
		End Select


	End Sub

	'*******************************************
	'*  機能    : メインメニュー画面_Form終了時処理									*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub frmMainmenu_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		'画面フォーマット初期化ではない場合（EWメインメニュー再表示状態でない、かつ、
		'                                    処理継続中断中でない、かつ、
		'                                    EWメインメニューからの閉じる命令(formCloseMode=0)の場合
		'処理
		If Not EWMainMenuReload And Not isAbort And FormCloseMode = 0 Then

			' Button.PerformClick raises Click only when the button can be selected, which needs a
			' visible form, so a hidden menu is shown first.
			If Me.Visible = False Then Me.Visible = True

			' A close that did not come from code (FormCloseMode 0, no reload, no abort) is
			' rerouted to the exit button, so the user gets the same save and quit prompts. If the
			' user confirms, unloadMother ends the application before this call returns.
			btnEWExit.PerformClick()

			' Cancelling is what keeps the menu open when the user declines to quit; a confirmed
			' quit has already ended the program.
			eventArgs.Cancel = True

		End If

	End Sub

	'*******************************************
	'*  機能    : ボタンマウスオーバー時				　		*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub button_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShokiSettei.MouseHover, btnDoshitsuSentaku.MouseHover, btnKeisanJyoken.MouseHover, btnKoshuSentaku.MouseHover, btnHyoDanmen.MouseHover, btnSokuDanmen.MouseHover, btnHenshin.MouseHover, btnKiridoMorido.MouseHover, btnMaeKeisan.MouseHover, btnJyudanRyuyo.MouseHover, btnEWExit.MouseHover, btnShokiSettei_kasen.MouseHover, btnDoshitsuSentaku_kasen.MouseHover, btnKoshuSentaku_kasen.MouseHover, btnHyoDanmen_kasen.MouseHover, btnKeisan_kasen.MouseHover

		' The button's Name is passed as the status-guide key, so renaming a button changes what
		' allStatusGuid receives.
		Dim targetBtn As Button = CType(sender, Button)

		Call allStatusGuid(Me, targetBtn.Name)

	End Sub

	'*******************************************
	'*  機能    : ボタンマウスリーブ時									　		*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShokiSettei.MouseLeave, btnDoshitsuSentaku.MouseLeave, btnKeisanJyoken.MouseLeave, btnKoshuSentaku.MouseLeave, btnHyoDanmen.MouseLeave, btnSokuDanmen.MouseLeave, btnHenshin.MouseLeave, btnKiridoMorido.MouseLeave, btnMaeKeisan.MouseLeave, btnJyudanRyuyo.MouseLeave, btnEWExit.MouseLeave, btnShokiSettei_kasen.MouseLeave, btnDoshitsuSentaku_kasen.MouseLeave, btnKoshuSentaku_kasen.MouseLeave, btnHyoDanmen_kasen.MouseLeave, btnKeisan_kasen.MouseLeave

		' Key "0" is the same one Load and the form's own MouseHover pass when the status bar is
		' cleared.
		Call allStatusGuid(Me, "0")

	End Sub

	'*******************************************
	'*  機能    : ファイルメニュー選択 項目クリック時									*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub mnuFileItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShinkiFileSakusei.Click, KizonFileYomikomi.Click, VersionJoho.Click, UwagakiHozon.Click, NamaeTsuketeHozon.Click, EWShuryo.Click
		' EW_User is called before every File command, exit included.
		Call EW_User()
		Select Case True
			Case sender Is ShinkiFileSakusei												'新規ファイル作成
				' Cursor.Current is set around CreateNewFile so the wait cursor shows only while
				' it runs.
				Cursor.Current = Cursors.WaitCursor
				Call CreateNewFile()
				Cursor.Current = Cursors.Default
			Case sender Is KizonFileYomikomi												'既存ファイル読込み
				' The dialog is shown modally with frmMother as owner, then disposed, so the next
				' access to the frmOpenFile default instance builds a new form with fresh state.
				Call frmOpenFile.ShowDialog(frmMother)
				Call frmOpenFile.Dispose()
			Case sender Is UwagakiHozon														'上書き保存
				Call overWrite()
			Case sender Is NamaeTsuketeHozon												'名前をつけて保存
				' Save-as is called with True. The exit path in unloadMother also passes True and
				' lets the exit continue when the result is 0.
				Call nameWrite(True)
			Case sender Is VersionJoho															'バージョン情報
				Call frmSplash.ShowDialog()
				Call frmSplash.Dispose()
			Case sender Is EWShuryo															'終了処理
				' The menu path skips the FormCloseMode guard that the exit button sets;
				' unloadMother sets FormCloseMode to 1 itself before closing the forms.
				Call unloadMother()
		End Select
	End Sub

	'*******************************************
	'*  機能    : 印刷メニュー選択 項目クリック時			*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub mnuPrintItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChohyoPrint.Click

		Select Case True
			Case sender Is ChohyoPrint															'帳票印刷
				' Road and river print items both open frmLetsPrintSel. It is disposed after each
				' use, so the next use starts from a new instance.
				Call frmLetsPrintSel.ShowDialog()
				Call frmLetsPrintSel.Dispose()
		End Select

	End Sub

	'*******************************************
	'*  機能    : 印刷メニュー選択 項目クリック時			*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub mnuPrintKasenItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChohyoPrint_Kasen.Click

		Select Case True
			Case sender Is ChohyoPrint_Kasen												'帳票印刷
				Call frmLetsPrintSel.ShowDialog()
				Call frmLetsPrintSel.Dispose()
		End Select

	End Sub


	'*******************************************
	'*  機能    : 画面表示メニュー選択　項目クリック時									*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub mnuViewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuryoKeisan.Click, KiridoMorido.Click, Shikinarashi.Click, JyudanRyuyo.Click, ZentaiSuryo.Click, Honkoji.Click

		' Using disposes the frmPrint default instance at the end of the block, and each case also
		' disposes it right after ShowDialog, so every report starts in a new form. PrintID
		' selects the summary, and the allStatusGuid key runs from 0 to 5 in menu order.
		Using frmPrint
			Select Case True
				Case sender Is SuryoKeisan												'数量計算総括書
					Call allStatusGuid(frmPrint, "0")
					With frmPrint
						.PrintID = "数量計算総括書"
						.ShowDialog()
						.Dispose()
					End With
				Case sender Is KiridoMorido												'切土・盛土土工総括書
					Call allStatusGuid(frmPrint, "1")
					With frmPrint
						.PrintID = "切土・盛土土工総括表"
						.ShowDialog()
						.Dispose()
					End With
				Case sender Is Shikinarashi												'敷均し転圧総括表
					Call allStatusGuid(frmPrint, "2")
					With frmPrint
						.PrintID = "敷均し転圧総括表"
						.ShowDialog()
						.Dispose()
					End With
				Case sender Is JyudanRyuyo															'縦断流用関係一覧表
					Call allStatusGuid(frmPrint, "3")
					With frmPrint
						.PrintID = "縦断流用関係一覧表"
						.ShowDialog()
						.Dispose()
					End With
				Case sender Is ZentaiSuryo														'全体数量計算チェック表
					Call allStatusGuid(frmPrint, "4")
					With frmPrint
						.PrintID = "全体数量計算チェック表"
						.ShowDialog()
						.Dispose()
					End With
				Case sender Is Honkoji													'本工事費内訳書
					Call allStatusGuid(frmPrint, "5")
					With frmPrint
						.PrintID = "本工事費内訳書"
						.ShowDialog()
						.Dispose()
					End With
			End Select
		End Using
		' After the modal report closes, the main menu is activated again and the View menu item
		' is clicked, whichever report was picked.
		Call Me.Activate()
		Call mnuView.PerformClick()
	End Sub

	'*******************************************
	'*  機能    : 画面表示メニュー選択　項目クリック時									*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub mnuViewKasenItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuryoKeisanKasen.Click

		Select Case True
			Case sender Is SuryoKeisanKasen												'数量計算総括書
				' River mode has one view report. It reuses the road 数量計算総括書 PrintID and status
				' key "0", without the Using block of the road handler.
				Call allStatusGuid(frmPrint, "0")
				With frmPrint
					.PrintID = "数量計算総括書"
					.ShowDialog()
					.Dispose()
				End With
		End Select
		Call Me.Activate()
		Call mnuViewKASEN.PerformClick()
	End Sub

	'*******************************************
	'*  機能    : 編集メニュー選択　項目クリック時										*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Private Sub mnuToolItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoshitsuIchiran.Click, KoshuEdit.Click, RosenEdit.Click, JichitaiEdit.Click
		' Tool items always leave the main menu first, with the same FormCloseMode guard as the
		' step buttons, and then open the chosen list form.
		Call WindowChenge(Me)
		FormCloseMode = 1
		Me.Close()
		FormCloseMode = 0

		Select Case True
			Case sender Is DoshitsuIchiran													'登録土質名一覧
				Call allStatusGuid(frmDoshituItiran, "0")
				frmDoshituItiran.Show()
			Case sender Is KoshuEdit																'登録工種名追加・修正
				Call allStatusGuid(frmKosyuItiran, "0")
				frmKosyuItiran.Show()
			Case sender Is RosenEdit																'登録路線名追加・修正
				Call allStatusGuid(frmRosenItiran, "0")
				frmRosenItiran.Show()
			Case sender Is JichitaiEdit															'登録自治体名追加・修正
				Call allStatusGuid(frmJititaiItiran, "0")
				frmJititaiItiran.Show()
		End Select
	End Sub

	'*******************************************
	'*  機能    : 処理メニュー非表示設定						　				*
	'*  返り値  :                                                              *
	'*  機能説明:                                                              *
	'*  備考    :                                                              *
	'*******************************************
	Function initMenuNoFile() As Short

		' Puts the form in its no-file state: both save items, every menu except File, and every
		' step button of both modes are disabled. Load re-enables what an opened file allows. The
		' result is never assigned, so the function returns 0.
		mnuFile.DropDownItems("UwagakiHozon").Enabled = False
		mnuFile.DropDownItems("NamaeTsuketeHozon").Enabled = False

		mnuPrint.Enabled = False
		mnuPrintKASEN.Enabled = False
		mnuView.Enabled = False
		mnuViewKASEN.Enabled = False
		mnuTool.Enabled = False

		btnShokiSettei.Enabled = False
		btnDoshitsuSentaku.Enabled = False
		btnKeisanJyoken.Enabled = False
		btnKoshuSentaku.Enabled = False
		btnHyoDanmen.Enabled = False
		btnSokuDanmen.Enabled = False
		btnHenshin.Enabled = False
		btnKiridoMorido.Enabled = False
		btnMaeKeisan.Enabled = False
		btnJyudanRyuyo.Enabled = False

		btnShokiSettei_kasen.Enabled = False
		btnDoshitsuSentaku_kasen.Enabled = False
		btnKoshuSentaku_kasen.Enabled = False
		btnHyoDanmen_kasen.Enabled = False
		btnKeisan_kasen.Enabled = False

		' dataMode 0 shows Frame1 with the road print and view menus, and 1 shows Frame2 with the
		' river ones. Any other value leaves the title and visibility as they were.
		Select Case dataMode
			Case 0		'道路
				lblTitle.Text = "メインメニュー（道路土工）"
				Frame2.Visible = False
				Frame1.Visible = True
				mnuPrint.Visible = True
				mnuPrintKASEN.Visible = False
				mnuView.Visible = True
				mnuViewKASEN.Visible = False
			Case 1		'河川
				lblTitle.Text = "メインメニュー（河川土工）"
				Frame1.Visible = False
				Frame2.Visible = True
				mnuPrint.Visible = False
				mnuPrintKASEN.Visible = True
				mnuView.Visible = False
				mnuViewKASEN.Visible = True
		End Select


	End Function

	'*******************************************
	'*  機能    : メインメニュー管理設定 道路数量計算モード時					　				*
	'*  返り値  :                                                              *
	'*  機能説明: メニューの選択状態を設定する　                                   *
	'*  備考    :                                                              *
	'*******************************************

	Function setMenuAdmin_Douro() As Short

		' Turns stored step ranks into process and button states for road steps 1–10. The three
		' condition flags are read first because they decide whether optional steps 7, 8 and 10
		' are offered. Steps are handled in ascending order, so the resets an earlier step writes
		' are in place before later steps are read. The planCheck gates at the end override
		' whatever the cascade set.
		Dim intState, intRank As Short
		Dim conString As String = makeConnDBStr("Tmp.ewj", GPath)
		Using cn As New System.Data.OleDb.OleDbConnection(conString)
			Dim sqlSTR As String
			sqlSTR = ""

			' Only a dat_KeisanJyoken row whose bytSekkeijyotai equals planMode is used, and only
			' the first such row.
			sqlSTR = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode.ToString & "));"
			Using cmd As New System.Data.OleDb.OleDbCommand(sqlSTR, cn)
				cn.Open()

				Dim dr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader
				If dr.HasRows Then		'データが存在する場合
					dr.Read()
					If dr.Item("blnHenshin") = True Then
						intHenshinFlag = 1
					Else
						intHenshinFlag = 0
					End If
					If dr.Item("blnKiridoMorido") = True Then
						intKiriMoriFlag = 1
					Else
						intKiriMoriFlag = 0
					End If
					If dr.Item("blnDosekiKeisan") = True Then
						intCyousyoFlag = 1
					Else
						intCyousyoFlag = 0
					End If
				Else								'データが存在しない場合
					' Without a condition row, 偏心 input is off while 切土・盛土 and 調書 are on, so
					' buttons 8 and 10 can be offered and button 7 cannot.
					intHenshinFlag = 0
					intKiriMoriFlag = 1
					intCyousyoFlag = 1
				End If

			End Using
			cn.Close()
		End Using

		'測点入力情報が存在するかどうか
		If getMenuState(planMode, 1, intState, intRank) = 0 Then
			' Pattern for every step below: a rank of 1 moves the step to process state 3, enables
			' the next step's button, and sets the steps after it to process state 2. Example:
			' with step 1 at rank 1, step 1 gets 3, button 2 is enabled, and step 2 gets 2 unless
			' it already reads rank 3.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 1, 3)
				'次の桁を表示する
				Call setMenuBtnState(planMode, 2, 1) 'ボタンを有効にする
				'当初計算完了する
				If getMenuState(planMode, 2, intState, intRank) = 0 Then	'メニュー状態取得
					If intRank <> 3 Then
						Call setProcState(planMode, 2, 2)		'入力前に設定する
					End If
				End If
			End If
		End If

		'土質入力情報が存在するかどうか
		If getMenuState(planMode, 2, intState, intRank) = 0 Then
			' Step 2 at rank 1 enables only button 3. It then resets every step from 3 to 10 to
			' process state 2, without the rank-3 exception that step 1 grants step 2.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 2, 3)
				'当初計算完了をする
				'次の桁を表示する
				Call setMenuBtnState(planMode, 3, 1) 'ボタンを有効にする
				'当初計算完了をする
				Call setProcState(planMode, 3, 2)		'入力前に設定する
				Call setProcState(planMode, 4, 2)		'入力前に設定する
				Call setProcState(planMode, 5, 2)		'入力前に設定する
				Call setProcState(planMode, 6, 2)		'入力前に設定する
				Call setProcState(planMode, 7, 2)		'入力前に設定する
				Call setProcState(planMode, 8, 2)		'入力前に設定する
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する
			End If
		End If

		'計算及び積算条件入力情報が存在するかどうか
		If getMenuState(planMode, 3, intState, intRank) = 0 Then
			' Step 3 also applies the condition flags. When intCyousyoFlag is not 1, button 10 is
			' switched off here.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 3, 3)
				'次の桁を表示する
				Call setMenuBtnState(planMode, 4, 1) 'ボタンを有効にする
				'当初計算完了をする
				If intCyousyoFlag <> 1 Then
					'工種名選択ボタンのみ有効とする
					Call setMenuBtnState(planMode, 10, 0)
				End If
				' With 切土・盛土 on, button 8 is enabled only if step 9's state already reads 1. With
				' it off, button 8 is switched off.
				If intKiriMoriFlag = 1 Then
					'前計算をするときに適用
					'表形式断面積入力、偏心距離入力された場合
					If getMenuState(planMode, 9, intState, intRank) = 0 Then
						If intState = 1 Then
							'切土・盛土発生量入力を登録
							Call setMenuBtnState(planMode, 8, 1)
						End If
					End If
				Else
					'切土・盛土発生量を手入力しないとき
					Call setMenuBtnState(planMode, 8, 0)
				End If
				' With 偏心 on, button 7 is enabled when step 8 or step 9 has state 1, and either
				' one suffices. With it off, button 7 is switched off.
				If intHenshinFlag = 1 Then
					'偏心距離が入力済みの状態の場合
					If getMenuState(planMode, 8, intState, intRank) = 0 Then
						If intState = 1 Then
							'表形式・偏心距離入力を登録
							Call setMenuBtnState(planMode, 7, 1)
						End If
					End If
					If getMenuState(planMode, 9, intState, intRank) = 0 Then
						If intState = 1 Then
							'表形式・偏心距離入力をを登録
							Call setMenuBtnState(planMode, 7, 1)
						End If
					End If
				Else
					'偏心距離を入力しないとき
					Call setMenuBtnState(planMode, 7, 0)
				End If
				'当初計算完了をする
				Call setProcState(planMode, 4, 2)		'入力前に設定する
				Call setProcState(planMode, 5, 2)		'入力前に設定する
				Call setProcState(planMode, 6, 2)		'入力前に設定する
				Call setProcState(planMode, 7, 2)		'入力前に設定する
				Call setProcState(planMode, 8, 2)		'入力前に設定する
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する

			End If
		End If

		'工種名選択が実行済みの状態の場合
		If getMenuState(planMode, 4, intState, intRank) = 0 Then
			' Step 4 at rank 1 opens two paths at once, enabling buttons 5 and 6, and resets steps
			' 5–10.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 4, 3)
				'次の桁を表示する
				Call setMenuBtnState(planMode, 5, 1) 'ボタンを有効にする
				Call setMenuBtnState(planMode, 6, 1) 'ボタンを有効にする
				'当初計算完了をする
				Call setProcState(planMode, 5, 2)		'入力前に設定する
				Call setProcState(planMode, 6, 2)		'入力前に設定する
				Call setProcState(planMode, 7, 2)		'入力前に設定する
				Call setProcState(planMode, 8, 2)		'入力前に設定する
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する
			End If
		End If

		'表形式断面値入力実行済みやった場合
		If getMenuState(planMode, 5, intState, intRank) = 0 Then
			' Step 6 is given process state 1, not 2; that is the rank the step-6 block just below
			' tests for.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 5, 3)
				'次の桁を表示する
				Call setMenuBtnState(planMode, 6, 1) 'ボタンを有効にする
				Call setProcState(planMode, 6, 1) '前計算メニューは入力中にする
				'当初計算完了をする
				Call setProcState(planMode, 7, 2)		'入力前に設定する
				Call setProcState(planMode, 8, 2)		'入力前に設定する
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する

			End If
		End If

		'前計算が実行された時の処理状況を設定
		If getMenuState(planMode, 6, intState, intRank) = 0 Then
			' Step 6 at rank 1 sets steps 6 and 5 to state 3 together. The next button follows the
			' flags: 7 when 偏心 is on, else 8 when 切土・盛土 is on, else 9. Steps 7–10 are then reset.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 6, 3)
				Call setProcState(planMode, 5, 3) '前計算メニューは入力中にする

				'次の桁を表示する
				If intHenshinFlag = 1 Then
					'偏心距離入力が実行できるとする
					Call setMenuBtnState(planMode, 7, 1) 'ボタンを有効にする
				Else
					If intKiriMoriFlag = 1 Then
						Call setMenuBtnState(planMode, 8, 1) 'ボタンを有効にする
					Else
						Call setMenuBtnState(planMode, 9, 1)
					End If
				End If
				'当初計算完了する
				Call setProcState(planMode, 7, 2)		'入力前に設定する
				Call setProcState(planMode, 8, 2)		'入力前に設定する
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する
			End If
		End If

		'表形式偏心距離入力が実行されたとき
		If getMenuState(planMode, 7, intState, intRank) = 0 Then
			' Step 7 skips to button 9 when 切土・盛土 is off. Step 8 is reset only if it is not
			' already at rank 3, while steps 9 and 10 are always reset.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 7, 3)
				'次の桁を表示する
				If intKiriMoriFlag = 1 Then
					Call setMenuBtnState(planMode, 8, 1) 'ボタンを有効にする
				Else
					Call setMenuBtnState(planMode, 9, 1) 'ボタンを有効にする
				End If
				'当初計算完了をする
				If getMenuState(planMode, 8, intState, intRank) = 0 Then
					If intRank <> 3 Then			'ランク
						Call setProcState(planMode, 8, 2)		'入力前に設定する
					End If
				End If
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する
			End If
		End If

		'切土・盛土発生量入力を行われたときの処理
		If getMenuState(planMode, 8, intState, intRank) = 0 Then
			' Step 8 at rank 1 enables button 9 and resets steps 9 and 10.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 8, 3)
				'次の桁を表示する
				Call setMenuBtnState(planMode, 9, 1) 'ボタンを有効にする
				'当初計算完了をする
				Call setProcState(planMode, 9, 2)		'入力前に設定する
				Call setProcState(planMode, 10, 2)		'入力前に設定する
			End If
		End If

		'前計算が実行されたとき
		If getMenuState(planMode, 9, intState, intRank) = 0 Then
			' Button 10 is enabled after step 9 only when 調書 is on.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 9, 3)
				'次の桁を表示する
				If intCyousyoFlag = 1 Then
					Call setMenuBtnState(planMode, 10, 1) 'ボタンを有効にする
				End If

				Call setProcState(planMode, 10, 2)		'入力前に設定する
			End If
		End If

		'約条件を設定する
		'前計算結果の工種をコピーまで終了している場合
		If getMenuState(planMode, 10, intState, intRank) = 0 Then
			' Step 10 is the last road step, so nothing further is enabled or reset.
			If intRank = 1 Then
				'処理状況を設定　　　　入力中
				Call setProcState(planMode, 10, 3)
			End If
		End If

		'前計算が建設省２次のみはON、補正あり複合の場合OFF
		If planCheck(1, 8) <> 1 Then
			' These gates override the cascade. Button 9 is enabled only when planCheck(1, 8)
			' finds no selected step among 1–8 short of rank 3. Example: steps 1–6 at state 1 rank
			' 3 and step 7 at state 1 rank 2 give 0, so button 9 is switched off.
			Call setMenuBtnState(planMode, 9, 0) '前計算のメニュー実行も終了
		Else
			Call setMenuBtnState(planMode, 9, 1) '前計算のメニュー実行も終了
		End If

		' Button 10 is gated on steps 1–9 only when 調書 is on. Otherwise the step-3 block has
		' already switched it off.
		If intCyousyoFlag = 1 Then
			If planCheck(1, 9) <> 1 Then
				Call setMenuBtnState(planMode, 10, 0) '前計算のメニュー実行も終了
			Else
				Call setMenuBtnState(planMode, 10, 1) '前計算のメニュー実行も終了
			End If
		End If
		'調書面積計算書が不要の場合
		'項目号10道路調書まで完了している場合、
		'当初計算が完了したとする

		Call setSekkeisyoState(planMode, 1)

		' The calculation state was written as 1 for planMode just above. It is raised to 2 only
		' when planCheck(1, 10) passes and the last applicable step (10 with 調書, 9 without) has
		' state 1 and rank 3.
		If planCheck(1, 10) = 1 Then
			If intCyousyoFlag = 1 Then
				If getMenuState(planMode, 10, intState, intRank) = 0 Then
					If intState = 1 And intRank = 3 Then
						Call setSekkeisyoState(planMode, 2)
					End If
				End If
			Else
				If getMenuState(planMode, 9, intState, intRank) = 0 Then
					If intState = 1 And intRank = 3 Then
						Call setSekkeisyoState(planMode, 2)
					End If
				End If
			End If
		End If

	End Function

	'*******************************************
	'*  機能    : メニューAdmin ボタン描写設定 道路土量計算モード					*
	'*  返り値  :                                                              *
	'*  機能説明: 道路土量計算書の各メニューの選択できる状態に設定する		*
	'*  備考    :                                                          *
	'*******************************************
	Function drawMenu_Douro() As Short

		' Each block below enables the button only when the step's state is 1, and its label shows
		' 済 for rank 3 and 未 for any other rank. A state other than 1 disables the button without
		' touching the label. A nonzero getMenuState leaves both as initMenuNoFile or an earlier
		' pass left them.
		Dim intState, intRank As Short
		'初期状態
		If getMenuState(planMode, 1, intState, intRank) = 0 Then
			If intState = 1 Then
				btnShokiSettei.Enabled = True		'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_ShokiSettei)
				Else
					Call drawProcSign(2, lbl_I_ShokiSettei)
				End If

			Else
				btnShokiSettei.Enabled = False		'ボタンを無効にする
			End If

		End If
		'土質選択
		If getMenuState(planMode, 2, intState, intRank) = 0 Then
			If intState = 1 Then
				btnDoshitsuSentaku.Enabled = True		'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_Doshitsu)
				Else
					Call drawProcSign(2, lbl_I_Doshitsu)
				End If
			Else
				btnDoshitsuSentaku.Enabled = False		'ボタンを無効にする
			End If

		End If

		'計算及び積算条件の設定
		If getMenuState(planMode, 3, intState, intRank) = 0 Then
			If intState = 1 Then
				btnKeisanJyoken.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_KeisanJyoken)
				Else
					Call drawProcSign(2, lbl_I_KeisanJyoken)
				End If
			Else
				btnKeisanJyoken.Enabled = False			'ボタンを無効にする
			End If

		End If

		'工種名選択
		If getMenuState(planMode, 4, intState, intRank) = 0 Then
			If intState = 1 Then
				btnKoshuSentaku.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_Koshu)
				Else
					Call drawProcSign(2, lbl_I_Koshu)
				End If
			Else
				btnKoshuSentaku.Enabled = False			'ボタンを無効にする
			End If

		End If

		'表形式断面値入力
		If getMenuState(planMode, 5, intState, intRank) = 0 Then
			If intState = 1 Then
				btnHyoDanmen.Enabled = True				'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_HyoDanmen)
				Else
					Call drawProcSign(2, lbl_I_HyoDanmen)
				End If
			Else
				btnHyoDanmen.Enabled = False				'ボタンを無効にする
			End If

		End If

		'測点毎断面積入力
		If getMenuState(planMode, 6, intState, intRank) = 0 Then
			If intState = 1 Then
				btnSokuDanmen.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_SokuDanmen)
				Else
					Call drawProcSign(2, lbl_I_SokuDanmen)
				End If
			Else
				btnSokuDanmen.Enabled = False			'ボタンを無効にする
			End If

		End If

		'表形式・偏心距離入力
		If getMenuState(planMode, 7, intState, intRank) = 0 Then
			If intState = 1 Then
				btnHenshin.Enabled = True				'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_HyoHenshin)
				Else
					Call drawProcSign(2, lbl_I_HyoHenshin)
				End If

			Else
				btnHenshin.Enabled = False				'ボタンを無効にする
			End If

		End If

		'切土・盛土発生量
		If getMenuState(planMode, 8, intState, intRank) = 0 Then
			If intState = 1 Then
				btnKiridoMorido.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_KiridoMorido)
				Else
					Call drawProcSign(2, lbl_I_KiridoMorido)
				End If
			Else
				btnKiridoMorido.Enabled = False			'ボタンを無効にする
			End If

		End If

		'前計算
		If getMenuState(planMode, 9, intState, intRank) = 0 Then
			If intState = 1 Then
				btnMaeKeisan.Enabled = True				'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_MaeKeisan)
				Else
					Call drawProcSign(2, lbl_I_MaeKeisan)
				End If
			Else
				btnMaeKeisan.Enabled = False			'ボタンを無効にする
			End If

		End If

		'縦断流用
		If getMenuState(planMode, 10, intState, intRank) = 0 Then
			If intState = 1 Then
				btnJyudanRyuyo.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_JyudanRyuyo)
				Else
					Call drawProcSign(2, lbl_I_JyudanRyuyo)
				End If
			Else
				btnJyudanRyuyo.Enabled = False			'ボタンを無効にする
			End If

		End If

		' Report menus follow the last two steps. A finished step 9 opens Print and only the
		' 数量計算総括書 view. A finished step 10 is checked afterwards and opens every view item,
		' overriding the disables just made.
		If getMenuState(planMode, 9, intState, intRank) = 0 Then
			If intState = 1 And intRank = 3 Then
				'調書面積計算書で工事区画順の場合
				'数量計算総括書が使用できると設定する。
				mnuPrint.Enabled = True
				mnuPrint.DropDownItems("ChohyoPrint").Enabled = True
				mnuView.Enabled = True
				mnuView.DropDownItems("SuryoKeisan").Enabled = True

				mnuView.DropDownItems("KiridoMorido").Enabled = False
				mnuView.DropDownItems("Shikinarashi").Enabled = False
				mnuView.DropDownItems("JyudanRyuyo").Enabled = False
				mnuView.DropDownItems("ZentaiSuryo").Enabled = False
				mnuView.DropDownItems("Honkoji").Enabled = False
			End If
		End If

		If getMenuState(planMode, 10, intState, intRank) = 0 Then
			If intState = 1 And intRank = 3 Then
				'当初計算書が作成される場合
				mnuPrint.Enabled = True
				mnuPrint.DropDownItems("ChohyoPrint").Enabled = True
				mnuView.Enabled = True
				mnuView.DropDownItems("SuryoKeisan").Enabled = True
				'切土・盛土土工総括表
				mnuView.DropDownItems("KiridoMorido").Enabled = True
				'敷均し転圧総括表
				mnuView.DropDownItems("Shikinarashi").Enabled = True
				'縦断流用関係一覧表
				mnuView.DropDownItems("JyudanRyuyo").Enabled = True
				'全体数量計算チェック表
				mnuView.DropDownItems("ZentaiSuryo").Enabled = True
				'本工事費内訳書
				mnuView.DropDownItems("Honkoji").Enabled = True
			End If
		End If

	End Function

	'*******************************************
	'*  機能    : メインメニュー管理設定 河川数量計算モード時							*
	'*  返り値  :                                                              *
	'*  機能説明: メニューの選択状態を設定する　                                   *
	'*  備考    : 河川モード時                                                              *
	'*******************************************
	Function setMenuAdmin_Kasen() As Short

		' Same cascade as setMenuAdmin_Douro, over river steps 21–25 and with no condition flags.
		' Each step at rank 1 moves to process state 3, enables the next button and resets the
		' steps after it. Step 21 spares a step 22 that is already at rank 3.
		Dim intState, intRank As Short
		'処理状況を設定　　　　入力中
		If getMenuState(planMode, 21, intState, intRank) = 0 Then
			If intRank = 1 Then
				'次の桁を表示する
				Call setProcState(planMode, 21, 3)
				Call setMenuBtnState(planMode, 22, 1)

				'次の桁を表示する
				If getMenuState(planMode, 22, intState, intRank) = 0 Then
					If intRank <> 3 Then			'ランク
						Call setProcState(planMode, 22, 2)		'入力前に設定する
					End If
				End If
			End If
		End If
		If getMenuState(planMode, 22, intState, intRank) = 0 Then
			If intRank = 1 Then
				Call setProcState(planMode, 22, 3)
				Call setMenuBtnState(planMode, 23, 1)

				Call setProcState(planMode, 23, 2)		'入力前に設定する
				Call setProcState(planMode, 24, 2)		'入力前に設定する
				Call setProcState(planMode, 25, 2)		'入力前に設定する
			End If
		End If
		If getMenuState(planMode, 23, intState, intRank) = 0 Then
			If intRank = 1 Then
				Call setProcState(planMode, 23, 3)
				Call setMenuBtnState(planMode, 24, 1)

				Call setProcState(planMode, 24, 2)		'入力前に設定する
				Call setProcState(planMode, 25, 2)		'入力前に設定する
			End If
		End If
		If getMenuState(planMode, 24, intState, intRank) = 0 Then
			If intRank = 1 Then
				Call setProcState(planMode, 24, 3)
				Call setMenuBtnState(planMode, 25, 1)

				Call setProcState(planMode, 25, 2)		'入力前に設定する
			End If
		End If
		If getMenuState(planMode, 25, intState, intRank) = 0 Then
			If intRank = 1 Then
				Call setProcState(planMode, 25, 3)

			End If
		End If

		'前計算が建設省２次のみはON、補正あり複合の場合OFF
		If planCheck(21, 24) <> 1 Then
			' Button 25 is enabled only when planCheck(21, 24) finds every selected step from 21
			' to 24 at rank 3.
			Call setMenuBtnState(planMode, 25, 0) '前計算のメニュー実行も終了
		Else
			Call setMenuBtnState(planMode, 25, 1) '前計算のメニュー実行も終了
		End If

		'当初計算完了をする


		Call setSekkeisyoState(planMode, 1)

		' The calculation state goes from 1 to 2 only when all selected river steps are at rank 3
		' and step 25 itself has state 1 and rank 3.
		If planCheck(21, 25) = 1 Then
			If getMenuState(planMode, 25, intState, intRank) = 0 Then
				If intState = 1 And intRank = 3 Then
					Call setSekkeisyoState(planMode, 2)

				End If
			End If
		End If

	End Function

	'*******************************************
	'*  機能    : メニューAdmin ボタン描写設定 河川土量計算モード					*
	'*  返り値  :                                                              *
	'*  機能説明: 河川土量計算書の各メニューの選択できる状態に設定する		*
	'*  備考    :                                                          *
	'*******************************************
	Function drawMenu_Kasen() As Short

		Dim intState, intRank As Short

		'初期状態
		If getMenuState(planMode, 21, intState, intRank) = 0 Then
			' Same rules as drawMenu_Douro: a button is enabled only at state 1, and the label
			' shows 済 for rank 3 and 未 otherwise.
			If intState = 1 Then
				btnShokiSettei_kasen.Enabled = True		'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_ShokiSettei_kasen)
				Else
					Call drawProcSign(2, lbl_I_ShokiSettei_kasen)
				End If

			Else
				btnShokiSettei_kasen.Enabled = False		'ボタンを無効にする
			End If

		End If

		'土質選択
		If getMenuState(planMode, 22, intState, intRank) = 0 Then
			If intState = 1 Then
				btnDoshitsuSentaku_kasen.Enabled = True		'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_Doshitsu_kasen)
				Else
					Call drawProcSign(2, lbl_I_Doshitsu_kasen)
				End If
			Else
				btnDoshitsuSentaku_kasen.Enabled = False		'ボタンを無効にする
			End If

		End If

		'工種名選択
		If getMenuState(planMode, 23, intState, intRank) = 0 Then
			If intState = 1 Then
				btnKoshuSentaku_kasen.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_Koshu_kasen)
				Else
					Call drawProcSign(2, lbl_I_Koshu_kasen)
				End If
			Else
				btnKoshuSentaku_kasen.Enabled = False			'ボタンを無効にする
			End If

		End If
		'表形式断面値入力
		If getMenuState(planMode, 24, intState, intRank) = 0 Then
			If intState = 1 Then
				btnHyoDanmen_kasen.Enabled = True				'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_HyoDanmen_kasen)
				Else
					Call drawProcSign(2, lbl_I_HyoDanmen_kasen)
				End If

			Else
				btnHyoDanmen_kasen.Enabled = False				'ボタンを無効にする
			End If

		End If
		'計算の実行
		If getMenuState(planMode, 25, intState, intRank) = 0 Then
			If intState = 1 Then
				btnKeisan_kasen.Enabled = True			'ボタンを有効にする
				If intRank = 3 Then
					Call drawProcSign(1, lbl_I_Keisan_kasen)
				Else
					Call drawProcSign(2, lbl_I_Keisan_kasen)
				End If
			Else
				btnKeisan_kasen.Enabled = False			'ボタンを無効にする
			End If

		End If

		' River reports open only after step 25 is finished, and there is a single print item and
		' a single view item.
		If getMenuState(planMode, 25, intState, intRank) = 0 Then
			If intState = 1 And intRank = 3 Then
				'河川土量計算書で工事区画順の場合
				'数量計算総括書が使用できると設定する
				mnuPrintKASEN.Enabled = True
				mnuPrintKASEN.DropDownItems("ChohyoPrint_Kasen").Enabled = True
				mnuViewKASEN.Enabled = True
				mnuViewKASEN.DropDownItems("SuryoKeisanKasen").Enabled = True
			End If
		End If


	End Function

	'*******************************************
	'*  機能    : 計画のエラーチェック													*
	'*  返り値  :                                                              *
	'*  機能説明: 指定された範囲内の計画状態にエラーがないかチェックする				*
	'*  備考    :                                                          *
	'*******************************************
	Function planCheck(intBeg As Short, intEnd As Short) As Short

		' Scans steps intBeg to intEnd and returns 0 at the first one whose state is 1 but whose
		' rank is not 3. Steps with another state, or for which getMenuState returns nonzero, are
		' skipped. Example: steps 1–8 with step 4 at state 1 rank 2 give 0; with step 4 at state 0
		' instead, it is ignored.
		Dim intState, intRank As Short

		Dim intNow As Short

		For intNow = intBeg To intEnd
			If getMenuState(planMode, intNow, intState, intRank) = 0 Then
				If intState = 1 Then					'選ばれている状態
					If intRank <> 3 Then					'入力中のまま終了していない
						planCheck = 0						'エラーあり
						Exit Function
					End If
				End If
			End If
		Next
		' Reached when no selected step is short of rank 3, including an empty range where intBeg
		' is above intEnd.
		planCheck = 1										'エラーなし

	End Function

	'*******************************************
	'*  機能    : 済・未の表示を行う	  							*
	'*  返り値  :                                                              *
	'*  機能説明: 指定された処理記号を表示する　                                  *
	'*  備考    :                                                          *
	'*******************************************
	Function drawProcSign(intMode As Short, ByVal objCSCapt As Label) As Short

		With objCSCapt
			' Mode 1 draws 済 in COLOR_MMENU_SUMI, and every other mode draws 未 in COLOR_MMENU_MI.
			' The result is never assigned, so the function returns 0.
			If intMode = 1 Then
				.ForeColor = COLOR_MMENU_SUMI
				.Text = "済"
			Else
				.ForeColor = COLOR_MMENU_MI
				.Text = "未"
			End If
		End With

	End Function

	'*******************************************
	'*  機能    : 当初計算、前計算書の計算状態を設定する						*
	'*  返り値  :                                                              *
	'*  機能説明: 指定された処理記号を表示する　                                  *
	'*  備考    :                                                          *
	'*******************************************
	Function setSekkeisyoState(intSekkei As Short, intState As Short) As Short

		' Writes intState into one bytSekkeisyo column of dat_Init, chosen by intSekkei; callers
		' pass planMode. Nothing is written when dat_Init has no rows.
		Dim conString As String = makeConnDBStr("Tmp.ewj", GPath)
		Using cn As New System.Data.OleDb.OleDbConnection(conString)
			Dim sqlSTR As String
			sqlSTR = ""

			sqlSTR = "SELECT * From dat_Init;"
			Using cmd As New System.Data.OleDb.OleDbCommand(sqlSTR, cn)
				cn.Open()

				Dim dr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader
				If dr.HasRows Then				'データが存在する場合
					Dim strFName As String
					strFName = ""

					' intSekkei values 0 to 3 map to bytSekkeisyo1 to bytSekkeisyo4.
					Select Case intSekkei
						Case 0
							strFName = "bytSekkeisyo1"
						Case 1
							strFName = "bytSekkeisyo2"
						Case 2
							strFName = "bytSekkeisyo3"
						Case 3
							strFName = "bytSekkeisyo4"
					End Select

					' The UPDATE has no WHERE clause, so every dat_Init row gets the value.
					sqlSTR = "UPDATE dat_Init SET " & strFName & " = " & intState.ToString & ";"
					Using cmd2 As New System.Data.OleDb.OleDbCommand(sqlSTR, cn)
						Call cmd2.ExecuteNonQuery()
					End Using
				End If


			End Using
			cn.Close()
		End Using

	End Function

	'*******************************************
	'*  機能    : メインメニューを閉じる	  							*
	'*  返り値  :                                                              *
	'*  機能説明: メインメニューを閉じる										*
	'*  備考    :                                                          *
	'*******************************************
	Function unloadMother() As Short

		'    メッセージ出力
		If MessageBox.Show("The Earth Works を終了しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
			' Declining the first prompt returns 0 and leaves everything open. Every other cancel
			' below returns 0 the same way, and a completed exit never returns because of End.
			unloadMother = 0
			Exit Function
		End If

		' openFlag 1 is an opened file. Saving goes through overWriteEx, where 0 lets the exit
		' continue and any other result stops it.
		If openFlag = 1 Then
			If MessageBox.Show("現在入力中のファイル " & openFile & " を保存しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
				If overWriteEx() = 0 Then
				Else
					unloadMother = 0
					Exit Function
				End If
			Else
				' Declining to save asks once more, warning that changes will be lost; answering
				' No there cancels the exit.
				If MessageBox.Show("現在入力中のファイル " & openFile & " は既存のファイルです。" & vbCr &
						   "保存しないまま終了すると、追加・変更したデータは更新されず読込み前の状態に戻ります。" & vbCr &
						   My.Application.Info.Title & "を終了しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then

				Else
					unloadMother = 0
					Exit Function
				End If
			End If
		Else
			' A new file is offered save-as only when SaveInit is set and openFlag is 2. With
			' openFlag 0, or with SaveInit false, the program exits with no save prompt.
			If SaveInit And openFlag = 2 Then
				If MessageBox.Show("現在入力中の新規ファイルを名前を付けて保存しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
					' Because of OrElse, the quit-without-saving question is asked only when
					' nameWrite returns nonzero. Answering Yes to it, or a save returning 0, lets
					' the exit continue.
					If nameWrite(True) = 0 OrElse MessageBox.Show("現在入力中のファイルは新規作成中のファイルです。" & vbCr &
															 "保存しないまま終了すると、ファイルは作成されません。" & vbCr &
															 My.Application.Info.Title & "を終了しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
					Else
						unloadMother = 0
						Exit Function
					End If
				Else
					' Declining save-as still requires a confirmation to quit without creating the
					' file.
					If MessageBox.Show("現在入力中のファイルは新規作成中のファイルです。" & vbCr &
															 "保存しないまま終了すると、ファイルは作成されません。" & vbCr &
															 My.Application.Info.Title & "を終了しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
						unloadMother = 0
						Exit Function
					End If
				End If
			End If
		End If

		Call WindowChenge(Me)
		Call WindowChenge(frmMother)

		' FormCloseMode is set to 1 so this form's FormClosing handler does not turn the close
		' into another exit prompt. It is never reset because End follows.
		FormCloseMode = 1
		Me.Close()
		frmMother.Close()
		' Application.Exit closes the remaining windows, and End then stops the process at once.
		Application.Exit()
		End
	End Function



	'*******************************************
	'*  機能    : 切土・盛土工事対象工種があるかどうか						*
	'*  返り値  :                                                              *
	'*  機能説明: 切土・盛土工事対象工種があるかどうかをチェック							*
	'*  備考    :                                                          *
	'*******************************************
	Private Function ChkKiridoMoridoKosyu() As Short

		' Returns 1 when dat_Kosyu has no row with intKosyuID 30 or 31 for the current planMode,
		' and 0 when at least one exists. button_Click uses a result of 1 to refuse opening
		' frmKiridoMorido.
		Dim conString As String = makeConnDBStr("Tmp.ewj", GPath)
		Using cn As New System.Data.OleDb.OleDbConnection(conString)
			Dim sqlSTR As String
			sqlSTR = ""


			sqlSTR = "SELECT dat_Kosyu.intKosyuID"
			sqlSTR += " From dat_Kosyu"
			sqlSTR = sqlSTR & " WHERE (((dat_Kosyu.intKosyuID)=30 Or (dat_Kosyu.intKosyuID)=31) AND ((dat_Kosyu.bytSekkeijyotai)=" & planMode.ToString & "));"
			Using cmd As New System.Data.OleDb.OleDbCommand(sqlSTR, cn)
				cn.Open()
				Dim dr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader
				If Not dr.HasRows Then
					ChkKiridoMoridoKosyu = 1
					Exit Function
				End If
			End Using
			cn.Close()
		End Using
		ChkKiridoMoridoKosyu = 0

	End Function

	Private Sub frmMainmenu_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
		' Pointing at the form background clears the status guide, the same as leaving a button.
		Call allStatusGuid(Me, "0")
		'状態バー消去
	End Sub

	''' <summary>
	''' Runs each time an item is added to this form's own hidden strip, and the handler below runs
	''' each time one is removed. Either way, frmMother's strip is toggled, not this one.
	''' </summary>
	Private Sub MainMenu1_ItemAdded(sender As Object, e As ToolStripItemEventArgs) Handles MainMenu1.ItemAdded
		'再表示してメニューをすべて閉じる
		frmMother.MainMenu1.Visible = False
		frmMother.MainMenu1.Visible = True

	End Sub

	Private Sub MainMenu1_ItemRemoved(sender As Object, e As ToolStripItemEventArgs) Handles MainMenu1.ItemRemoved
		'再表示してメニューをすべて閉じる
		frmMother.MainMenu1.Visible = False
		frmMother.MainMenu1.Visible = True
	End Sub
End Class
