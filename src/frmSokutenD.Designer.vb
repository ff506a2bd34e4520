<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSokutenD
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
	Public WithEvents _Picture2_1 As System.Windows.Forms.Panel
	Public WithEvents Picture3 As System.Windows.Forms.Panel
	Public WithEvents opt縦 As System.Windows.Forms.RadioButton
	Public WithEvents opt横 As System.Windows.Forms.RadioButton
	Public WithEvents _Label_37 As System.Windows.Forms.Label
	Public WithEvents _Picture2_0 As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSokutenD))
        Me._Picture2_1 = New System.Windows.Forms.Panel
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.btn終了 = New System.Windows.Forms.Button
        Me._Picture2_0 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.lbl現測点順番 = New System.Windows.Forms.Label
        Me.lbl全測点数 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.opt横 = New System.Windows.Forms.RadioButton
        Me.opt縦 = New System.Windows.Forms.RadioButton
        Me._Label_37 = New System.Windows.Forms.Label
        Me.Picture5 = New System.Windows.Forms.Panel
        Me.btn偏心距離 = New System.Windows.Forms.Button
        Me.btn断面積 = New System.Windows.Forms.Button
        Me.Picture3 = New System.Windows.Forms.Panel
        Me.lbl現測点名 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl測点移動 = New System.Windows.Forms.Label
        Me.Scr測点移動 = New System.Windows.Forms.HScrollBar
        Me.lbl初期設定 = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.TDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.TDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.lbl偏心距離 = New System.Windows.Forms.Label
        Me.lbl断面積 = New System.Windows.Forms.Label
        Me._Picture2_1.SuspendLayout()
        Me._Picture2_0.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Picture5.SuspendLayout()
        Me.Picture3.SuspendLayout()
        CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Picture2_1
        '
        Me._Picture2_1.BackColor = System.Drawing.Color.Transparent
        Me._Picture2_1.Controls.Add(Me.btnキャンセル)
        Me._Picture2_1.Controls.Add(Me.btn終了)
        Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_1.Location = New System.Drawing.Point(0, 501)
        Me._Picture2_1.Name = "_Picture2_1"
        Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_1.Size = New System.Drawing.Size(855, 41)
        Me._Picture2_1.TabIndex = 2
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(731, 6)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 1
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(620, 6)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 0
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        '_Picture2_0
        '
        Me._Picture2_0.BackColor = System.Drawing.Color.Transparent
        Me._Picture2_0.Controls.Add(Me.Label2)
        Me._Picture2_0.Controls.Add(Me.Picture1)
        Me._Picture2_0.Controls.Add(Me.Panel1)
        Me._Picture2_0.Controls.Add(Me.Picture5)
        Me._Picture2_0.Controls.Add(Me.Picture3)
        Me._Picture2_0.Controls.Add(Me.lbl初期設定)
        Me._Picture2_0.Controls.Add(Me.lblMode)
        Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_0.Dock = System.Windows.Forms.DockStyle.Top
        Me._Picture2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_0.Location = New System.Drawing.Point(0, 0)
        Me._Picture2_0.Name = "_Picture2_0"
        Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_0.Size = New System.Drawing.Size(855, 151)
        Me._Picture2_0.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(356, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 19)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "入力切換"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.Blue
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.lbl現測点順番)
        Me.Picture1.Controls.Add(Me.lbl全測点数)
        Me.Picture1.Controls.Add(Me.Label4)
        Me.Picture1.Controls.Add(Me.Label3)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(659, 79)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(176, 66)
        Me.Picture1.TabIndex = 19
        '
        'lbl現測点順番
        '
        Me.lbl現測点順番.BackColor = System.Drawing.Color.White
        Me.lbl現測点順番.Location = New System.Drawing.Point(100, 34)
        Me.lbl現測点順番.Name = "lbl現測点順番"
        Me.lbl現測点順番.Size = New System.Drawing.Size(49, 19)
        Me.lbl現測点順番.TabIndex = 125
        Me.lbl現測点順番.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl全測点数
        '
        Me.lbl全測点数.BackColor = System.Drawing.Color.White
        Me.lbl全測点数.Location = New System.Drawing.Point(100, 9)
        Me.lbl全測点数.Name = "lbl全測点数"
        Me.lbl全測点数.Size = New System.Drawing.Size(49, 19)
        Me.lbl全測点数.TabIndex = 121
        Me.lbl全測点数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(22, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 19)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "現測点順番"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(22, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 19)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "全測点数"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.opt横)
        Me.Panel1.Controls.Add(Me.opt縦)
        Me.Panel1.Controls.Add(Me._Label_37)
        Me.Panel1.Location = New System.Drawing.Point(6, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(257, 26)
        Me.Panel1.TabIndex = 3
        '
        'opt横
        '
        Me.opt横.BackColor = System.Drawing.Color.Transparent
        Me.opt横.Checked = True
        Me.opt横.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt横.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt横.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt横.Location = New System.Drawing.Point(88, 6)
        Me.opt横.Name = "opt横"
        Me.opt横.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt横.Size = New System.Drawing.Size(84, 16)
        Me.opt横.TabIndex = 0
        Me.opt横.TabStop = True
        Me.opt横.Text = "横方向(&Y)"
        Me.opt横.UseVisualStyleBackColor = False
        '
        'opt縦
        '
        Me.opt縦.BackColor = System.Drawing.Color.Transparent
        Me.opt縦.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt縦.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt縦.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt縦.Location = New System.Drawing.Point(174, 6)
        Me.opt縦.Name = "opt縦"
        Me.opt縦.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt縦.Size = New System.Drawing.Size(79, 16)
        Me.opt縦.TabIndex = 1
        Me.opt縦.TabStop = True
        Me.opt縦.Text = "縦方向(&T)"
        Me.opt縦.UseVisualStyleBackColor = False
        '
        '_Label_37
        '
        Me._Label_37.AutoSize = True
        Me._Label_37.BackColor = System.Drawing.Color.Transparent
        Me._Label_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_37.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_37.ForeColor = System.Drawing.Color.Black
        Me._Label_37.Location = New System.Drawing.Point(8, 8)
        Me._Label_37.Name = "_Label_37"
        Me._Label_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_37.Size = New System.Drawing.Size(73, 12)
        Me._Label_37.TabIndex = 41
        Me._Label_37.Text = "カーソル移動"
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.Color.Transparent
        Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture5.Controls.Add(Me.btn偏心距離)
        Me.Picture5.Controls.Add(Me.btn断面積)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture5.Location = New System.Drawing.Point(350, 68)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(155, 77)
        Me.Picture5.TabIndex = 2
        '
        'btn偏心距離
        '
        Me.btn偏心距離.BackColor = System.Drawing.SystemColors.Control
        Me.btn偏心距離.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn偏心距離.ForeColor = System.Drawing.Color.Red
        Me.btn偏心距離.Location = New System.Drawing.Point(18, 44)
        Me.btn偏心距離.Name = "btn偏心距離"
        Me.btn偏心距離.Size = New System.Drawing.Size(115, 27)
        Me.btn偏心距離.TabIndex = 1
        Me.btn偏心距離.Text = "偏心距離(&H)"
        Me.btn偏心距離.UseVisualStyleBackColor = True
        '
        'btn断面積
        '
        Me.btn断面積.BackColor = System.Drawing.SystemColors.Control
        Me.btn断面積.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn断面積.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn断面積.Location = New System.Drawing.Point(18, 11)
        Me.btn断面積.Name = "btn断面積"
        Me.btn断面積.Size = New System.Drawing.Size(115, 27)
        Me.btn断面積.TabIndex = 0
        Me.btn断面積.Text = "断面積(&D)"
        Me.btn断面積.UseVisualStyleBackColor = True
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture3.Controls.Add(Me.lbl現測点名)
        Me.Picture3.Controls.Add(Me.Label1)
        Me.Picture3.Controls.Add(Me.lbl測点移動)
        Me.Picture3.Controls.Add(Me.Scr測点移動)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture3.Location = New System.Drawing.Point(6, 89)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(318, 56)
        Me.Picture3.TabIndex = 1
        '
        'lbl現測点名
        '
        Me.lbl現測点名.BackColor = System.Drawing.Color.White
        Me.lbl現測点名.Location = New System.Drawing.Point(86, 4)
        Me.lbl現測点名.Name = "lbl現測点名"
        Me.lbl現測点名.Size = New System.Drawing.Size(221, 19)
        Me.lbl現測点名.TabIndex = 126
        Me.lbl現測点名.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 21)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "現測点名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl測点移動
        '
        Me.lbl測点移動.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl測点移動.ForeColor = System.Drawing.Color.White
        Me.lbl測点移動.Location = New System.Drawing.Point(6, 27)
        Me.lbl測点移動.Name = "lbl測点移動"
        Me.lbl測点移動.Size = New System.Drawing.Size(78, 21)
        Me.lbl測点移動.TabIndex = 0
        Me.lbl測点移動.Text = "測点移動(&M)"
        Me.lbl測点移動.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Scr測点移動
        '
        Me.Scr測点移動.Cursor = System.Windows.Forms.Cursors.Default
        Me.Scr測点移動.LargeChange = 4
        Me.Scr測点移動.Location = New System.Drawing.Point(86, 27)
        Me.Scr測点移動.Maximum = 13
        Me.Scr測点移動.Name = "Scr測点移動"
        Me.Scr測点移動.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Scr測点移動.Size = New System.Drawing.Size(221, 21)
        Me.Scr測点移動.TabIndex = 1
        Me.Scr測点移動.TabStop = True
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(281, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(293, 42)
        Me.lbl初期設定.TabIndex = 118
        Me.lbl初期設定.Text = "測点毎　断面積入力表"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Red
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(580, 14)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(160, 32)
        Me.lblMode.TabIndex = 117
        Me.lblMode.Text = "○○○○○"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDBGrid1
        '
        Me.TDBGrid1.AllowColMove = False
        Me.TDBGrid1.AllowColSelect = False
        Me.TDBGrid1.AllowDrag = True
        Me.TDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid1.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TDBGrid1.EmptyRows = True
        Me.TDBGrid1.FetchRowStyles = True
        Me.TDBGrid1.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid1.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid1.Images.Add(CType(resources.GetObject("TDBGrid1.Images"), System.Drawing.Image))
        Me.TDBGrid1.Location = New System.Drawing.Point(0, 151)
        Me.TDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        Me.TDBGrid1.Name = "TDBGrid1"
        Me.TDBGrid1.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.TDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid1.PropBag = resources.GetString("TDBGrid1.PropBag")
        ' Columns of the lost PropBag layout, as the code addresses them by position and name.
        For Each c As String In New String() {"順番", "工種番号", "精度", "工種名", "", "", "", "", "", "", "", "", "曲線半径"}
          Me.TDBGrid1.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(c, GetType(String)))
        Next
        ' 34 + 306 = 340: the area columns start under the caption grid TDBGrid2.
        Me.TDBGrid1.Splits(0).DisplayColumns(0).Width = 34
        Me.TDBGrid1.Splits(0).DisplayColumns(3).Width = 306
        Me.TDBGrid1.Splits(0).ColumnCaptionHeight = 44
        Me.TDBGrid1.RecordSelectors = False
        Me.TDBGrid1.RowHeight = 16
        Me.TDBGrid1.Size = New System.Drawing.Size(855, 350)
        Me.TDBGrid1.TabIndex = 1
        Me.TDBGrid1.Text = "C1TrueDBGrid1"
        Me.TDBGrid1.UseCompatibleTextRendering = False
        '
        'TDBGrid2
        '
        Me.TDBGrid2.AllowAddNew = True
        Me.TDBGrid2.AllowColMove = False
        Me.TDBGrid2.AllowColSelect = False
        Me.TDBGrid2.AllowDrag = True
        Me.TDBGrid2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid2.AllowUpdate = False
        Me.TDBGrid2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TDBGrid2.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid2.EmptyRows = True
        Me.TDBGrid2.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid2.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid2.Images.Add(CType(resources.GetObject("TDBGrid2.Images"), System.Drawing.Image))
        Me.TDBGrid2.Location = New System.Drawing.Point(340, 152)
        Me.TDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Me.TDBGrid2.Name = "TDBGrid2"
        Me.TDBGrid2.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid2.PreviewInfo.ZoomFactor = 75
        Me.TDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid2.PropBag = resources.GetString("TDBGrid2.PropBag")
        Me.TDBGrid2.RecordSelectors = False
        Me.TDBGrid2.RowHeight = 19
        Me.TDBGrid2.Size = New System.Drawing.Size(497, 42)
        Me.TDBGrid2.TabIndex = 42
        Me.TDBGrid2.TabStop = False
        Me.TDBGrid2.Text = "C1TrueDBGrid1"
        Me.TDBGrid2.UseCompatibleTextRendering = False
        '
        'lbl偏心距離
        '
        Me.lbl偏心距離.BackColor = System.Drawing.Color.Silver
        Me.lbl偏心距離.ForeColor = System.Drawing.Color.Red
        Me.lbl偏心距離.Location = New System.Drawing.Point(342, 154)
        Me.lbl偏心距離.Name = "lbl偏心距離"
        Me.lbl偏心距離.Size = New System.Drawing.Size(494, 19)
        Me.lbl偏心距離.TabIndex = 120
        Me.lbl偏心距離.Text = "偏　心　距　離"
        Me.lbl偏心距離.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl断面積
        '
        Me.lbl断面積.BackColor = System.Drawing.Color.Silver
        Me.lbl断面積.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl断面積.ForeColor = System.Drawing.Color.Black
        Me.lbl断面積.Location = New System.Drawing.Point(342, 154)
        Me.lbl断面積.Name = "lbl断面積"
        Me.lbl断面積.Size = New System.Drawing.Size(494, 19)
        Me.lbl断面積.TabIndex = 121
        Me.lbl断面積.Text = "断　　面　　積"
        Me.lbl断面積.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSokutenD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(855, 542)
        Me.Controls.Add(Me.lbl断面積)
        Me.Controls.Add(Me.lbl偏心距離)
        Me.Controls.Add(Me.TDBGrid2)
        Me.Controls.Add(Me.TDBGrid1)
        Me.Controls.Add(Me._Picture2_1)
        Me.Controls.Add(Me._Picture2_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimizeBox = False
        Me.Name = "frmSokutenD"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "測点毎　断面積入力表"
        Me._Picture2_1.ResumeLayout(False)
        Me._Picture2_0.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Picture5.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl測点移動 As System.Windows.Forms.Label
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
	Friend WithEvents btn終了 As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Picture5 As System.Windows.Forms.Panel
    Friend WithEvents btn偏心距離 As System.Windows.Forms.Button
    Friend WithEvents btn断面積 As System.Windows.Forms.Button
    Friend WithEvents TDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lbl偏心距離 As System.Windows.Forms.Label
    Friend WithEvents lbl断面積 As System.Windows.Forms.Label
    Public WithEvents Scr測点移動 As System.Windows.Forms.HScrollBar
    Friend WithEvents lbl現測点名 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents lbl現測点順番 As System.Windows.Forms.Label
    Friend WithEvents lbl全測点数 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
#End Region 
End Class
