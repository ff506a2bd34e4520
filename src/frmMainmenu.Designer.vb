<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainmenu
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ShinkiFileSakusei As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents KizonFileYomikomi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep_File1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents UwagakiHozon As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents NamaeTsuketeHozon As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep_File2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents VersionJoho As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep_File3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents EWShuryo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents ChohyoPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ChohyoPrint_Kasen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintKASEN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SuryoKeisan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents KiridoMorido As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Shikinarashi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents JyudanRyuyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ZentaiSuryo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Honkoji As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SuryoKeisanKasen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewKASEN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DoshitsuIchiran As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents KoshuEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep_Tool1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents RosenEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents JichitaiEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '修正するには、Windows フォーム デザイナを使用します。
    '修正する際に、コード エディタを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ShinkiFileSakusei = New System.Windows.Forms.ToolStripMenuItem
        Me.KizonFileYomikomi = New System.Windows.Forms.ToolStripMenuItem
        Me.sep_File1 = New System.Windows.Forms.ToolStripSeparator
        Me.UwagakiHozon = New System.Windows.Forms.ToolStripMenuItem
        Me.NamaeTsuketeHozon = New System.Windows.Forms.ToolStripMenuItem
        Me.sep_File2 = New System.Windows.Forms.ToolStripSeparator
        Me.VersionJoho = New System.Windows.Forms.ToolStripMenuItem
        Me.sep_File3 = New System.Windows.Forms.ToolStripSeparator
        Me.EWShuryo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ChohyoPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrintKASEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ChohyoPrint_Kasen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.SuryoKeisan = New System.Windows.Forms.ToolStripMenuItem
        Me.KiridoMorido = New System.Windows.Forms.ToolStripMenuItem
        Me.Shikinarashi = New System.Windows.Forms.ToolStripMenuItem
        Me.JyudanRyuyo = New System.Windows.Forms.ToolStripMenuItem
        Me.ZentaiSuryo = New System.Windows.Forms.ToolStripMenuItem
        Me.Honkoji = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewKASEN = New System.Windows.Forms.ToolStripMenuItem
        Me.SuryoKeisanKasen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.DoshitsuIchiran = New System.Windows.Forms.ToolStripMenuItem
        Me.KoshuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.sep_Tool1 = New System.Windows.Forms.ToolStripSeparator
        Me.RosenEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.JichitaiEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.Frame1 = New System.Windows.Forms.Panel
        Me.lbl_I_JyudanRyuyo = New System.Windows.Forms.Label
        Me.btnJyudanRyuyo = New System.Windows.Forms.Button
        Me.lbl_I_HyoDanmen = New System.Windows.Forms.Label
        Me.lbl_I_MaeKeisan = New System.Windows.Forms.Label
        Me.btnHyoDanmen = New System.Windows.Forms.Button
        Me.lbl_I_KiridoMorido = New System.Windows.Forms.Label
        Me.lbl_I_Koshu = New System.Windows.Forms.Label
        Me.btnMaeKeisan = New System.Windows.Forms.Button
        Me.lbl_I_HyoHenshin = New System.Windows.Forms.Label
        Me.btnKiridoMorido = New System.Windows.Forms.Button
        Me.lbl_I_KeisanJyoken = New System.Windows.Forms.Label
        Me.lbl_I_SokuDanmen = New System.Windows.Forms.Label
        Me.btnHenshin = New System.Windows.Forms.Button
        Me.btnKoshuSentaku = New System.Windows.Forms.Button
        Me.lbl_I_Doshitsu = New System.Windows.Forms.Label
        Me.btnSokuDanmen = New System.Windows.Forms.Button
        Me.btnKeisanJyoken = New System.Windows.Forms.Button
        Me.btnDoshitsuSentaku = New System.Windows.Forms.Button
        Me.lbl_I_ShokiSettei = New System.Windows.Forms.Label
        Me.btnShokiSettei = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.Panel
        Me.lbl_I_Keisan_kasen = New System.Windows.Forms.Label
        Me.btnKeisan_kasen = New System.Windows.Forms.Button
        Me.lbl_I_HyoDanmen_kasen = New System.Windows.Forms.Label
        Me.btnHyoDanmen_kasen = New System.Windows.Forms.Button
        Me.lbl_I_Koshu_kasen = New System.Windows.Forms.Label
        Me.btnKoshuSentaku_kasen = New System.Windows.Forms.Button
        Me.lbl_I_Doshitsu_kasen = New System.Windows.Forms.Label
        Me.btnDoshitsuSentaku_kasen = New System.Windows.Forms.Button
        Me.lbl_I_ShokiSettei_kasen = New System.Windows.Forms.Label
        Me.btnShokiSettei_kasen = New System.Windows.Forms.Button
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblSekkeisho = New System.Windows.Forms.Label
        Me.btnEWExit = New System.Windows.Forms.Button
        Me.MainMenu1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuPrint, Me.mnuPrintKASEN, Me.mnuView, Me.mnuViewKASEN, Me.mnuTool})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MainMenu1.Size = New System.Drawing.Size(732, 24)
        Me.MainMenu1.TabIndex = 1
        Me.MainMenu1.TabStop = True
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShinkiFileSakusei, Me.KizonFileYomikomi, Me.sep_File1, Me.UwagakiHozon, Me.NamaeTsuketeHozon, Me.sep_File2, Me.VersionJoho, Me.sep_File3, Me.EWShuryo})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(66, 20)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'ShinkiFileSakusei
        '
        Me.ShinkiFileSakusei.Name = "ShinkiFileSakusei"
        Me.ShinkiFileSakusei.Size = New System.Drawing.Size(208, 22)
        Me.ShinkiFileSakusei.Text = "新規ファイル作成(&N)..."
        '
        'KizonFileYomikomi
        '
        Me.KizonFileYomikomi.Name = "KizonFileYomikomi"
        Me.KizonFileYomikomi.Size = New System.Drawing.Size(208, 22)
        Me.KizonFileYomikomi.Text = "既存ファイル読込み(&O)..."
        '
        'sep_File1
        '
        Me.sep_File1.Name = "sep_File1"
        Me.sep_File1.Size = New System.Drawing.Size(205, 6)
        '
        'UwagakiHozon
        '
        Me.UwagakiHozon.Name = "UwagakiHozon"
        Me.UwagakiHozon.Size = New System.Drawing.Size(208, 22)
        Me.UwagakiHozon.Text = "上書き保存(&S)..."
        '
        'NamaeTsuketeHozon
        '
        Me.NamaeTsuketeHozon.Name = "NamaeTsuketeHozon"
        Me.NamaeTsuketeHozon.Size = New System.Drawing.Size(208, 22)
        Me.NamaeTsuketeHozon.Text = "名前を付けて保存(&A)..."
        '
        'sep_File2
        '
        Me.sep_File2.Name = "sep_File2"
        Me.sep_File2.Size = New System.Drawing.Size(205, 6)
        '
        'VersionJoho
        '
        Me.VersionJoho.Name = "VersionJoho"
        Me.VersionJoho.Size = New System.Drawing.Size(208, 22)
        Me.VersionJoho.Text = "バージョン情報(&I)..."
        '
        'sep_File3
        '
        Me.sep_File3.Name = "sep_File3"
        Me.sep_File3.Size = New System.Drawing.Size(205, 6)
        '
        'EWShuryo
        '
        Me.EWShuryo.Name = "EWShuryo"
        Me.EWShuryo.Size = New System.Drawing.Size(208, 22)
        Me.EWShuryo.Text = "The Earth Worksの終了(&X)"
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChohyoPrint})
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(58, 20)
        Me.mnuPrint.Text = "印刷(&P)"
        '
        'ChohyoPrint
        '
        Me.ChohyoPrint.Name = "ChohyoPrint"
        Me.ChohyoPrint.Size = New System.Drawing.Size(145, 22)
        Me.ChohyoPrint.Text = "帳票印刷(&S)..."
        '
        'mnuPrintKASEN
        '
        Me.mnuPrintKASEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChohyoPrint_Kasen})
        Me.mnuPrintKASEN.Name = "mnuPrintKASEN"
        Me.mnuPrintKASEN.Size = New System.Drawing.Size(58, 20)
        Me.mnuPrintKASEN.Text = "印刷(&P)"
        '
        'ChohyoPrint_Kasen
        '
        Me.ChohyoPrint_Kasen.Name = "ChohyoPrint_Kasen"
        Me.ChohyoPrint_Kasen.Size = New System.Drawing.Size(145, 22)
        Me.ChohyoPrint_Kasen.Text = "帳票印刷(&S)..."
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuryoKeisan, Me.KiridoMorido, Me.Shikinarashi, Me.JyudanRyuyo, Me.ZentaiSuryo, Me.Honkoji})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(82, 20)
        Me.mnuView.Text = "画面表示(&V)"
        '
        'SuryoKeisan
        '
        Me.SuryoKeisan.Name = "SuryoKeisan"
        Me.SuryoKeisan.Size = New System.Drawing.Size(205, 22)
        Me.SuryoKeisan.Text = "数量計算総括書(&1)"
        '
        'KiridoMorido
        '
        Me.KiridoMorido.Name = "KiridoMorido"
        Me.KiridoMorido.Size = New System.Drawing.Size(205, 22)
        Me.KiridoMorido.Text = "切土・盛土土工総括表(&2)"
        '
        'Shikinarashi
        '
        Me.Shikinarashi.Name = "Shikinarashi"
        Me.Shikinarashi.Size = New System.Drawing.Size(205, 22)
        Me.Shikinarashi.Text = "敷均し転圧総括表(&3)"
        '
        'JyudanRyuyo
        '
        Me.JyudanRyuyo.Name = "JyudanRyuyo"
        Me.JyudanRyuyo.Size = New System.Drawing.Size(205, 22)
        Me.JyudanRyuyo.Text = "縦断流用関係一覧表(&4)"
        '
        'ZentaiSuryo
        '
        Me.ZentaiSuryo.Name = "ZentaiSuryo"
        Me.ZentaiSuryo.Size = New System.Drawing.Size(205, 22)
        Me.ZentaiSuryo.Text = "全体数量計算チェック表(&5)"
        '
        'Honkoji
        '
        Me.Honkoji.Name = "Honkoji"
        Me.Honkoji.Size = New System.Drawing.Size(205, 22)
        Me.Honkoji.Text = "本工事費内訳書(&6)"
        '
        'mnuViewKASEN
        '
        Me.mnuViewKASEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuryoKeisanKasen})
        Me.mnuViewKASEN.Name = "mnuViewKASEN"
        Me.mnuViewKASEN.Size = New System.Drawing.Size(82, 20)
        Me.mnuViewKASEN.Text = "画面表示(&V)"
        '
        'SuryoKeisanKasen
        '
        Me.SuryoKeisanKasen.Name = "SuryoKeisanKasen"
        Me.SuryoKeisanKasen.Size = New System.Drawing.Size(172, 22)
        Me.SuryoKeisanKasen.Text = "数量計算総括書(&1)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DoshitsuIchiran, Me.KoshuEdit, Me.sep_Tool1, Me.RosenEdit, Me.JichitaiEdit})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(57, 20)
        Me.mnuTool.Text = "編集(&T)"
        '
        'DoshitsuIchiran
        '
        Me.DoshitsuIchiran.Name = "DoshitsuIchiran"
        Me.DoshitsuIchiran.Size = New System.Drawing.Size(224, 22)
        Me.DoshitsuIchiran.Text = "登録土質名一覧(&S)..."
        '
        'KoshuEdit
        '
        Me.KoshuEdit.Name = "KoshuEdit"
        Me.KoshuEdit.Size = New System.Drawing.Size(224, 22)
        Me.KoshuEdit.Text = "登録工種名追加・修正(&W)..."
        '
        'sep_Tool1
        '
        Me.sep_Tool1.Name = "sep_Tool1"
        Me.sep_Tool1.Size = New System.Drawing.Size(221, 6)
        '
        'RosenEdit
        '
        Me.RosenEdit.Name = "RosenEdit"
        Me.RosenEdit.Size = New System.Drawing.Size(224, 22)
        Me.RosenEdit.Text = "登録路線名追加・修正(&R)..."
        '
        'JichitaiEdit
        '
        Me.JichitaiEdit.Name = "JichitaiEdit"
        Me.JichitaiEdit.Size = New System.Drawing.Size(224, 22)
        Me.JichitaiEdit.Text = "登録自治体名追加・修正(&C)..."
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.lbl_I_JyudanRyuyo)
        Me.Frame1.Controls.Add(Me.btnJyudanRyuyo)
        Me.Frame1.Controls.Add(Me.lbl_I_HyoDanmen)
        Me.Frame1.Controls.Add(Me.lbl_I_MaeKeisan)
        Me.Frame1.Controls.Add(Me.btnHyoDanmen)
        Me.Frame1.Controls.Add(Me.lbl_I_KiridoMorido)
        Me.Frame1.Controls.Add(Me.lbl_I_Koshu)
        Me.Frame1.Controls.Add(Me.btnMaeKeisan)
        Me.Frame1.Controls.Add(Me.lbl_I_HyoHenshin)
        Me.Frame1.Controls.Add(Me.btnKiridoMorido)
        Me.Frame1.Controls.Add(Me.lbl_I_KeisanJyoken)
        Me.Frame1.Controls.Add(Me.lbl_I_SokuDanmen)
        Me.Frame1.Controls.Add(Me.btnHenshin)
        Me.Frame1.Controls.Add(Me.btnKoshuSentaku)
        Me.Frame1.Controls.Add(Me.lbl_I_Doshitsu)
        Me.Frame1.Controls.Add(Me.btnSokuDanmen)
        Me.Frame1.Controls.Add(Me.btnKeisanJyoken)
        Me.Frame1.Controls.Add(Me.btnDoshitsuSentaku)
        Me.Frame1.Controls.Add(Me.lbl_I_ShokiSettei)
        Me.Frame1.Controls.Add(Me.btnShokiSettei)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(24, 94)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(685, 313)
        Me.Frame1.TabIndex = 18
        '
        'lbl_I_JyudanRyuyo
        '
        Me.lbl_I_JyudanRyuyo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_JyudanRyuyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_JyudanRyuyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_JyudanRyuyo.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_JyudanRyuyo.Location = New System.Drawing.Point(652, 269)
        Me.lbl_I_JyudanRyuyo.Name = "lbl_I_JyudanRyuyo"
        Me.lbl_I_JyudanRyuyo.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_JyudanRyuyo.TabIndex = 60
        Me.lbl_I_JyudanRyuyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnJyudanRyuyo
        '
        Me.btnJyudanRyuyo.BackColor = System.Drawing.SystemColors.Control
        Me.btnJyudanRyuyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJyudanRyuyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnJyudanRyuyo.Location = New System.Drawing.Point(356, 268)
        Me.btnJyudanRyuyo.Name = "btnJyudanRyuyo"
        Me.btnJyudanRyuyo.Size = New System.Drawing.Size(293, 41)
        Me.btnJyudanRyuyo.TabIndex = 10
        Me.btnJyudanRyuyo.Text = " &9 縦断流用設定及び後計算"
        Me.btnJyudanRyuyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnJyudanRyuyo.UseVisualStyleBackColor = True
        '
        'lbl_I_HyoDanmen
        '
        Me.lbl_I_HyoDanmen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_HyoDanmen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_HyoDanmen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_HyoDanmen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_HyoDanmen.Location = New System.Drawing.Point(300, 269)
        Me.lbl_I_HyoDanmen.Name = "lbl_I_HyoDanmen"
        Me.lbl_I_HyoDanmen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_HyoDanmen.TabIndex = 55
        Me.lbl_I_HyoDanmen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_I_MaeKeisan
        '
        Me.lbl_I_MaeKeisan.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_MaeKeisan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_MaeKeisan.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_MaeKeisan.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_MaeKeisan.Location = New System.Drawing.Point(652, 205)
        Me.lbl_I_MaeKeisan.Name = "lbl_I_MaeKeisan"
        Me.lbl_I_MaeKeisan.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_MaeKeisan.TabIndex = 59
        Me.lbl_I_MaeKeisan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHyoDanmen
        '
        Me.btnHyoDanmen.BackColor = System.Drawing.SystemColors.Control
        Me.btnHyoDanmen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHyoDanmen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHyoDanmen.Location = New System.Drawing.Point(4, 268)
        Me.btnHyoDanmen.Name = "btnHyoDanmen"
        Me.btnHyoDanmen.Size = New System.Drawing.Size(293, 41)
        Me.btnHyoDanmen.TabIndex = 6
        Me.btnHyoDanmen.Text = " &5 表形式　断面積入力"
        Me.btnHyoDanmen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHyoDanmen.UseVisualStyleBackColor = True
        '
        'lbl_I_KiridoMorido
        '
        Me.lbl_I_KiridoMorido.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_KiridoMorido.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_KiridoMorido.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_KiridoMorido.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_KiridoMorido.Location = New System.Drawing.Point(652, 141)
        Me.lbl_I_KiridoMorido.Name = "lbl_I_KiridoMorido"
        Me.lbl_I_KiridoMorido.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_KiridoMorido.TabIndex = 58
        Me.lbl_I_KiridoMorido.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_I_Koshu
        '
        Me.lbl_I_Koshu.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_Koshu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_Koshu.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_Koshu.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_Koshu.Location = New System.Drawing.Point(300, 205)
        Me.lbl_I_Koshu.Name = "lbl_I_Koshu"
        Me.lbl_I_Koshu.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_Koshu.TabIndex = 54
        Me.lbl_I_Koshu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMaeKeisan
        '
        Me.btnMaeKeisan.BackColor = System.Drawing.SystemColors.Control
        Me.btnMaeKeisan.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMaeKeisan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMaeKeisan.Location = New System.Drawing.Point(356, 204)
        Me.btnMaeKeisan.Name = "btnMaeKeisan"
        Me.btnMaeKeisan.Size = New System.Drawing.Size(293, 41)
        Me.btnMaeKeisan.TabIndex = 9
        Me.btnMaeKeisan.Text = " &K 前計算の実行"
        Me.btnMaeKeisan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaeKeisan.UseVisualStyleBackColor = True
        '
        'lbl_I_HyoHenshin
        '
        Me.lbl_I_HyoHenshin.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_HyoHenshin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_HyoHenshin.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_HyoHenshin.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_HyoHenshin.Location = New System.Drawing.Point(652, 77)
        Me.lbl_I_HyoHenshin.Name = "lbl_I_HyoHenshin"
        Me.lbl_I_HyoHenshin.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_HyoHenshin.TabIndex = 57
        Me.lbl_I_HyoHenshin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKiridoMorido
        '
        Me.btnKiridoMorido.BackColor = System.Drawing.SystemColors.Control
        Me.btnKiridoMorido.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKiridoMorido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKiridoMorido.Location = New System.Drawing.Point(356, 140)
        Me.btnKiridoMorido.Name = "btnKiridoMorido"
        Me.btnKiridoMorido.Size = New System.Drawing.Size(293, 41)
        Me.btnKiridoMorido.TabIndex = 8
        Me.btnKiridoMorido.Text = " &8 切土・盛土発生量入力"
        Me.btnKiridoMorido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKiridoMorido.UseVisualStyleBackColor = True
        '
        'lbl_I_KeisanJyoken
        '
        Me.lbl_I_KeisanJyoken.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_KeisanJyoken.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_KeisanJyoken.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_KeisanJyoken.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_KeisanJyoken.Location = New System.Drawing.Point(300, 141)
        Me.lbl_I_KeisanJyoken.Name = "lbl_I_KeisanJyoken"
        Me.lbl_I_KeisanJyoken.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_KeisanJyoken.TabIndex = 53
        Me.lbl_I_KeisanJyoken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_I_SokuDanmen
        '
        Me.lbl_I_SokuDanmen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_SokuDanmen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_SokuDanmen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_SokuDanmen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_SokuDanmen.Location = New System.Drawing.Point(652, 13)
        Me.lbl_I_SokuDanmen.Name = "lbl_I_SokuDanmen"
        Me.lbl_I_SokuDanmen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_SokuDanmen.TabIndex = 56
        Me.lbl_I_SokuDanmen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHenshin
        '
        Me.btnHenshin.BackColor = System.Drawing.SystemColors.Control
        Me.btnHenshin.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHenshin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHenshin.Location = New System.Drawing.Point(356, 76)
        Me.btnHenshin.Name = "btnHenshin"
        Me.btnHenshin.Size = New System.Drawing.Size(293, 41)
        Me.btnHenshin.TabIndex = 7
        Me.btnHenshin.Text = " &7 表形式　偏心距離入力"
        Me.btnHenshin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHenshin.UseVisualStyleBackColor = True
        '
        'btnKoshuSentaku
        '
        Me.btnKoshuSentaku.BackColor = System.Drawing.SystemColors.Control
        Me.btnKoshuSentaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKoshuSentaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKoshuSentaku.Location = New System.Drawing.Point(4, 204)
        Me.btnKoshuSentaku.Name = "btnKoshuSentaku"
        Me.btnKoshuSentaku.Size = New System.Drawing.Size(293, 41)
        Me.btnKoshuSentaku.TabIndex = 5
        Me.btnKoshuSentaku.Text = " &4 工種名選択"
        Me.btnKoshuSentaku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKoshuSentaku.UseVisualStyleBackColor = True
        '
        'lbl_I_Doshitsu
        '
        Me.lbl_I_Doshitsu.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_Doshitsu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_Doshitsu.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_Doshitsu.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_Doshitsu.Location = New System.Drawing.Point(300, 77)
        Me.lbl_I_Doshitsu.Name = "lbl_I_Doshitsu"
        Me.lbl_I_Doshitsu.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_Doshitsu.TabIndex = 52
        Me.lbl_I_Doshitsu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSokuDanmen
        '
        Me.btnSokuDanmen.BackColor = System.Drawing.SystemColors.Control
        Me.btnSokuDanmen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSokuDanmen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSokuDanmen.Location = New System.Drawing.Point(356, 12)
        Me.btnSokuDanmen.Name = "btnSokuDanmen"
        Me.btnSokuDanmen.Size = New System.Drawing.Size(293, 41)
        Me.btnSokuDanmen.TabIndex = 7
        Me.btnSokuDanmen.Text = " &6 測点毎　断面積入力"
        Me.btnSokuDanmen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSokuDanmen.UseVisualStyleBackColor = True
        '
        'btnKeisanJyoken
        '
        Me.btnKeisanJyoken.BackColor = System.Drawing.SystemColors.Control
        Me.btnKeisanJyoken.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKeisanJyoken.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKeisanJyoken.Location = New System.Drawing.Point(4, 140)
        Me.btnKeisanJyoken.Name = "btnKeisanJyoken"
        Me.btnKeisanJyoken.Size = New System.Drawing.Size(293, 41)
        Me.btnKeisanJyoken.TabIndex = 4
        Me.btnKeisanJyoken.Text = " &3 計算及び積算条件の設定"
        Me.btnKeisanJyoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKeisanJyoken.UseVisualStyleBackColor = True
        '
        'btnDoshitsuSentaku
        '
        Me.btnDoshitsuSentaku.BackColor = System.Drawing.SystemColors.Control
        Me.btnDoshitsuSentaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDoshitsuSentaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDoshitsuSentaku.Location = New System.Drawing.Point(4, 76)
        Me.btnDoshitsuSentaku.Name = "btnDoshitsuSentaku"
        Me.btnDoshitsuSentaku.Size = New System.Drawing.Size(293, 41)
        Me.btnDoshitsuSentaku.TabIndex = 3
        Me.btnDoshitsuSentaku.Text = " &2 土質名選択"
        Me.btnDoshitsuSentaku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDoshitsuSentaku.UseVisualStyleBackColor = True
        '
        'lbl_I_ShokiSettei
        '
        Me.lbl_I_ShokiSettei.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_ShokiSettei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_ShokiSettei.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_ShokiSettei.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_ShokiSettei.Location = New System.Drawing.Point(300, 13)
        Me.lbl_I_ShokiSettei.Name = "lbl_I_ShokiSettei"
        Me.lbl_I_ShokiSettei.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_ShokiSettei.TabIndex = 51
        Me.lbl_I_ShokiSettei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShokiSettei
        '
        Me.btnShokiSettei.BackColor = System.Drawing.SystemColors.Control
        Me.btnShokiSettei.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnShokiSettei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnShokiSettei.Location = New System.Drawing.Point(4, 12)
        Me.btnShokiSettei.Name = "btnShokiSettei"
        Me.btnShokiSettei.Size = New System.Drawing.Size(293, 41)
        Me.btnShokiSettei.TabIndex = 2
        Me.btnShokiSettei.Text = " &1 初期設定"
        Me.btnShokiSettei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShokiSettei.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.lbl_I_Keisan_kasen)
        Me.Frame2.Controls.Add(Me.btnKeisan_kasen)
        Me.Frame2.Controls.Add(Me.lbl_I_HyoDanmen_kasen)
        Me.Frame2.Controls.Add(Me.btnHyoDanmen_kasen)
        Me.Frame2.Controls.Add(Me.lbl_I_Koshu_kasen)
        Me.Frame2.Controls.Add(Me.btnKoshuSentaku_kasen)
        Me.Frame2.Controls.Add(Me.lbl_I_Doshitsu_kasen)
        Me.Frame2.Controls.Add(Me.btnDoshitsuSentaku_kasen)
        Me.Frame2.Controls.Add(Me.lbl_I_ShokiSettei_kasen)
        Me.Frame2.Controls.Add(Me.btnShokiSettei_kasen)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(24, 94)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(685, 313)
        Me.Frame2.TabIndex = 29
        '
        'lbl_I_Keisan_kasen
        '
        Me.lbl_I_Keisan_kasen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_Keisan_kasen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_Keisan_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_Keisan_kasen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_Keisan_kasen.Location = New System.Drawing.Point(496, 245)
        Me.lbl_I_Keisan_kasen.Name = "lbl_I_Keisan_kasen"
        Me.lbl_I_Keisan_kasen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_Keisan_kasen.TabIndex = 61
        Me.lbl_I_Keisan_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKeisan_kasen
        '
        Me.btnKeisan_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKeisan_kasen.ForeColor = System.Drawing.Color.Black
        Me.btnKeisan_kasen.Location = New System.Drawing.Point(200, 244)
        Me.btnKeisan_kasen.Name = "btnKeisan_kasen"
        Me.btnKeisan_kasen.Size = New System.Drawing.Size(293, 41)
        Me.btnKeisan_kasen.TabIndex = 49
        Me.btnKeisan_kasen.Text = " &5 計算の実行"
        Me.btnKeisan_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKeisan_kasen.UseVisualStyleBackColor = True
        '
        'lbl_I_HyoDanmen_kasen
        '
        Me.lbl_I_HyoDanmen_kasen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_HyoDanmen_kasen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_HyoDanmen_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_HyoDanmen_kasen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_HyoDanmen_kasen.Location = New System.Drawing.Point(496, 185)
        Me.lbl_I_HyoDanmen_kasen.Name = "lbl_I_HyoDanmen_kasen"
        Me.lbl_I_HyoDanmen_kasen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_HyoDanmen_kasen.TabIndex = 61
        Me.lbl_I_HyoDanmen_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHyoDanmen_kasen
        '
        Me.btnHyoDanmen_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHyoDanmen_kasen.ForeColor = System.Drawing.Color.Black
        Me.btnHyoDanmen_kasen.Location = New System.Drawing.Point(200, 184)
        Me.btnHyoDanmen_kasen.Name = "btnHyoDanmen_kasen"
        Me.btnHyoDanmen_kasen.Size = New System.Drawing.Size(293, 41)
        Me.btnHyoDanmen_kasen.TabIndex = 49
        Me.btnHyoDanmen_kasen.Text = " &4 表形式　断面積入力"
        Me.btnHyoDanmen_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHyoDanmen_kasen.UseVisualStyleBackColor = True
        '
        'lbl_I_Koshu_kasen
        '
        Me.lbl_I_Koshu_kasen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_Koshu_kasen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_Koshu_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_Koshu_kasen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_Koshu_kasen.Location = New System.Drawing.Point(496, 125)
        Me.lbl_I_Koshu_kasen.Name = "lbl_I_Koshu_kasen"
        Me.lbl_I_Koshu_kasen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_Koshu_kasen.TabIndex = 61
        Me.lbl_I_Koshu_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKoshuSentaku_kasen
        '
        Me.btnKoshuSentaku_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKoshuSentaku_kasen.ForeColor = System.Drawing.Color.Black
        Me.btnKoshuSentaku_kasen.Location = New System.Drawing.Point(200, 124)
        Me.btnKoshuSentaku_kasen.Name = "btnKoshuSentaku_kasen"
        Me.btnKoshuSentaku_kasen.Size = New System.Drawing.Size(293, 41)
        Me.btnKoshuSentaku_kasen.TabIndex = 49
        Me.btnKoshuSentaku_kasen.Text = " &3 工種名選択"
        Me.btnKoshuSentaku_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKoshuSentaku_kasen.UseVisualStyleBackColor = True
        '
        'lbl_I_Doshitsu_kasen
        '
        Me.lbl_I_Doshitsu_kasen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_Doshitsu_kasen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_Doshitsu_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_Doshitsu_kasen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_Doshitsu_kasen.Location = New System.Drawing.Point(496, 65)
        Me.lbl_I_Doshitsu_kasen.Name = "lbl_I_Doshitsu_kasen"
        Me.lbl_I_Doshitsu_kasen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_Doshitsu_kasen.TabIndex = 61
        Me.lbl_I_Doshitsu_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDoshitsuSentaku_kasen
        '
        Me.btnDoshitsuSentaku_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDoshitsuSentaku_kasen.ForeColor = System.Drawing.Color.Black
        Me.btnDoshitsuSentaku_kasen.Location = New System.Drawing.Point(200, 64)
        Me.btnDoshitsuSentaku_kasen.Name = "btnDoshitsuSentaku_kasen"
        Me.btnDoshitsuSentaku_kasen.Size = New System.Drawing.Size(293, 41)
        Me.btnDoshitsuSentaku_kasen.TabIndex = 49
        Me.btnDoshitsuSentaku_kasen.Text = " &2 土質名選択"
        Me.btnDoshitsuSentaku_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDoshitsuSentaku_kasen.UseVisualStyleBackColor = True
        '
        'lbl_I_ShokiSettei_kasen
        '
        Me.lbl_I_ShokiSettei_kasen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_I_ShokiSettei_kasen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_I_ShokiSettei_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_I_ShokiSettei_kasen.ForeColor = System.Drawing.Color.Black
        Me.lbl_I_ShokiSettei_kasen.Location = New System.Drawing.Point(496, 5)
        Me.lbl_I_ShokiSettei_kasen.Name = "lbl_I_ShokiSettei_kasen"
        Me.lbl_I_ShokiSettei_kasen.Size = New System.Drawing.Size(29, 40)
        Me.lbl_I_ShokiSettei_kasen.TabIndex = 61
        Me.lbl_I_ShokiSettei_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShokiSettei_kasen
        '
        Me.btnShokiSettei_kasen.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnShokiSettei_kasen.ForeColor = System.Drawing.Color.Black
        Me.btnShokiSettei_kasen.Location = New System.Drawing.Point(200, 4)
        Me.btnShokiSettei_kasen.Name = "btnShokiSettei_kasen"
        Me.btnShokiSettei_kasen.Size = New System.Drawing.Size(293, 41)
        Me.btnShokiSettei_kasen.TabIndex = 49
        Me.btnShokiSettei_kasen.Text = " &1 初期設定"
        Me.btnShokiSettei_kasen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShokiSettei_kasen.UseVisualStyleBackColor = True
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(202, 26)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(329, 42)
        Me.lblTitle.TabIndex = 37
        Me.lblTitle.Text = "メインメニュー（道路土工）"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSekkeisho
        '
        Me.lblSekkeisho.BackColor = System.Drawing.Color.SandyBrown
        Me.lblSekkeisho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSekkeisho.ForeColor = System.Drawing.Color.White
        Me.lblSekkeisho.Location = New System.Drawing.Point(537, 31)
        Me.lblSekkeisho.Name = "lblSekkeisho"
        Me.lblSekkeisho.Size = New System.Drawing.Size(160, 32)
        Me.lblSekkeisho.TabIndex = 38
        Me.lblSekkeisho.Text = "当初設計書"
        Me.lblSekkeisho.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnEWExit
        '
        Me.btnEWExit.BackColor = System.Drawing.SystemColors.Control
        Me.btnEWExit.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEWExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEWExit.Location = New System.Drawing.Point(204, 432)
        Me.btnEWExit.Name = "btnEWExit"
        Me.btnEWExit.Size = New System.Drawing.Size(325, 37)
        Me.btnEWExit.TabIndex = 11
        Me.btnEWExit.Text = "&X The Earth Worksの終了"
        Me.btnEWExit.UseVisualStyleBackColor = True
        '
        'frmMainmenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(732, 493)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnEWExit)
        Me.Controls.Add(Me.lblSekkeisho)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(24, 74)
        Me.MainMenuStrip = Me.MainMenu1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainmenu"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "メインメニュー"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSekkeisho As System.Windows.Forms.Label
    Friend WithEvents btnShokiSettei As System.Windows.Forms.Button
    Friend WithEvents btnJyudanRyuyo As System.Windows.Forms.Button
    Friend WithEvents btnMaeKeisan As System.Windows.Forms.Button
    Friend WithEvents btnKiridoMorido As System.Windows.Forms.Button
    Friend WithEvents btnHenshin As System.Windows.Forms.Button
    Friend WithEvents btnSokuDanmen As System.Windows.Forms.Button
    Friend WithEvents btnHyoDanmen As System.Windows.Forms.Button
    Friend WithEvents btnKoshuSentaku As System.Windows.Forms.Button
    Friend WithEvents btnKeisanJyoken As System.Windows.Forms.Button
    Friend WithEvents btnDoshitsuSentaku As System.Windows.Forms.Button
    Friend WithEvents btnKeisan_kasen As System.Windows.Forms.Button
    Friend WithEvents btnHyoDanmen_kasen As System.Windows.Forms.Button
    Friend WithEvents btnKoshuSentaku_kasen As System.Windows.Forms.Button
    Friend WithEvents btnDoshitsuSentaku_kasen As System.Windows.Forms.Button
    Friend WithEvents btnShokiSettei_kasen As System.Windows.Forms.Button
    Friend WithEvents btnEWExit As System.Windows.Forms.Button
    Friend WithEvents lbl_I_JyudanRyuyo As System.Windows.Forms.Label
    Friend WithEvents lbl_I_HyoDanmen As System.Windows.Forms.Label
    Friend WithEvents lbl_I_MaeKeisan As System.Windows.Forms.Label
    Friend WithEvents lbl_I_KiridoMorido As System.Windows.Forms.Label
    Friend WithEvents lbl_I_Koshu As System.Windows.Forms.Label
    Friend WithEvents lbl_I_HyoHenshin As System.Windows.Forms.Label
    Friend WithEvents lbl_I_KeisanJyoken As System.Windows.Forms.Label
    Friend WithEvents lbl_I_SokuDanmen As System.Windows.Forms.Label
    Friend WithEvents lbl_I_Doshitsu As System.Windows.Forms.Label
    Friend WithEvents lbl_I_ShokiSettei As System.Windows.Forms.Label
    Friend WithEvents lbl_I_Keisan_kasen As System.Windows.Forms.Label
    Friend WithEvents lbl_I_HyoDanmen_kasen As System.Windows.Forms.Label
    Friend WithEvents lbl_I_Koshu_kasen As System.Windows.Forms.Label
    Friend WithEvents lbl_I_Doshitsu_kasen As System.Windows.Forms.Label
    Friend WithEvents lbl_I_ShokiSettei_kasen As System.Windows.Forms.Label
#End Region
End Class
