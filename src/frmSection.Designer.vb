<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSection
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		MdiParent = frmMother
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
	Public WithEvents Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Label_37 As System.Windows.Forms.Label
	Public WithEvents _Frame_8 As System.Windows.Forms.Panel
	Public WithEvents Picture2_0 As System.Windows.Forms.Panel
	Public WithEvents chkフィールド移動 As System.Windows.Forms.CheckBox
	Public WithEvents Picture2_1 As System.Windows.Forms.Panel
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。 
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSection))
    Me.Picture2_0 = New System.Windows.Forms.Panel
    Me.lblSekkeisho = New System.Windows.Forms.Label
    Me.lblTitle = New System.Windows.Forms.Label
    Me._Frame_8 = New System.Windows.Forms.Panel
    Me.Option1_0 = New System.Windows.Forms.RadioButton
    Me.Option1_1 = New System.Windows.Forms.RadioButton
    Me._Label_37 = New System.Windows.Forms.Label
    Me.Picture2_1 = New System.Windows.Forms.Panel
    Me.btn入力補助 = New System.Windows.Forms.Button
    Me.btn測点挿入 = New System.Windows.Forms.Button
    Me.btn測点削除 = New System.Windows.Forms.Button
    Me.btn白紙印刷 = New System.Windows.Forms.Button
    Me.btn実数印刷 = New System.Windows.Forms.Button
    Me.btnキャンセル = New System.Windows.Forms.Button
    Me.btn終了 = New System.Windows.Forms.Button
    Me.chkフィールド移動 = New System.Windows.Forms.CheckBox
    Me.TDBGrid0 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Me.TDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Me.Picture2_0.SuspendLayout()
    Me._Frame_8.SuspendLayout()
    Me.Picture2_1.SuspendLayout()
    CType(Me.TDBGrid0, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Picture2_0
    '
    Me.Picture2_0.BackColor = System.Drawing.Color.Transparent
    Me.Picture2_0.Controls.Add(Me.lblSekkeisho)
    Me.Picture2_0.Controls.Add(Me.lblTitle)
    Me.Picture2_0.Controls.Add(Me._Frame_8)
    Me.Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
    Me.Picture2_0.Dock = System.Windows.Forms.DockStyle.Top
    Me.Picture2_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Picture2_0.Location = New System.Drawing.Point(0, 0)
    Me.Picture2_0.Name = "Picture2_0"
    Me.Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Picture2_0.Size = New System.Drawing.Size(910, 88)
    Me.Picture2_0.TabIndex = 1
    '
    'lblSekkeisho
    '
    Me.lblSekkeisho.BackColor = System.Drawing.Color.SandyBrown
    Me.lblSekkeisho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblSekkeisho.ForeColor = System.Drawing.Color.White
    Me.lblSekkeisho.Location = New System.Drawing.Point(609, 14)
    Me.lblSekkeisho.Name = "lblSekkeisho"
    Me.lblSekkeisho.Size = New System.Drawing.Size(160, 32)
    Me.lblSekkeisho.TabIndex = 123
    Me.lblSekkeisho.Text = "当初設計書"
    Me.lblSekkeisho.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTitle
    '
    Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitle.Location = New System.Drawing.Point(307, 9)
    Me.lblTitle.Name = "lblTitle"
    Me.lblTitle.Size = New System.Drawing.Size(296, 42)
    Me.lblTitle.TabIndex = 122
    Me.lblTitle.Text = "表形式 断面積入力表"
    Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    '_Frame_8
    '
    Me._Frame_8.BackColor = System.Drawing.Color.Transparent
    Me._Frame_8.Controls.Add(Me.Option1_0)
    Me._Frame_8.Controls.Add(Me.Option1_1)
    Me._Frame_8.Controls.Add(Me._Label_37)
    Me._Frame_8.Cursor = System.Windows.Forms.Cursors.Default
    Me._Frame_8.ForeColor = System.Drawing.SystemColors.ControlText
    Me._Frame_8.Location = New System.Drawing.Point(6, 58)
    Me._Frame_8.Name = "_Frame_8"
    Me._Frame_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Frame_8.Size = New System.Drawing.Size(268, 26)
    Me._Frame_8.TabIndex = 2
    '
    'Option1_0
    '
    Me.Option1_0.BackColor = System.Drawing.Color.Transparent
    Me.Option1_0.Checked = True
    Me.Option1_0.Cursor = System.Windows.Forms.Cursors.Default
    Me.Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Option1_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Option1_0.Location = New System.Drawing.Point(87, 5)
    Me.Option1_0.Name = "Option1_0"
    Me.Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Option1_0.Size = New System.Drawing.Size(84, 19)
    Me.Option1_0.TabIndex = 2
    Me.Option1_0.TabStop = True
    Me.Option1_0.Text = "横方向(&Q)"
    Me.Option1_0.UseVisualStyleBackColor = False
    '
    'Option1_1
    '
    Me.Option1_1.BackColor = System.Drawing.Color.Transparent
    Me.Option1_1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Option1_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Option1_1.Location = New System.Drawing.Point(179, 5)
    Me.Option1_1.Name = "Option1_1"
    Me.Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Option1_1.Size = New System.Drawing.Size(84, 19)
    Me.Option1_1.TabIndex = 3
    Me.Option1_1.TabStop = True
    Me.Option1_1.Text = "縦方向(&A)"
    Me.Option1_1.UseVisualStyleBackColor = False
    '
    '_Label_37
    '
    Me._Label_37.AutoSize = True
    Me._Label_37.BackColor = System.Drawing.Color.Transparent
    Me._Label_37.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label_37.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._Label_37.ForeColor = System.Drawing.Color.Black
    Me._Label_37.Location = New System.Drawing.Point(4, 8)
    Me._Label_37.Name = "_Label_37"
    Me._Label_37.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label_37.Size = New System.Drawing.Size(73, 12)
    Me._Label_37.TabIndex = 3
    Me._Label_37.Text = "カーソル移動"
    '
    'Picture2_1
    '
    Me.Picture2_1.BackColor = System.Drawing.Color.Transparent
    Me.Picture2_1.Controls.Add(Me.btn入力補助)
    Me.Picture2_1.Controls.Add(Me.btn測点挿入)
    Me.Picture2_1.Controls.Add(Me.btn測点削除)
    Me.Picture2_1.Controls.Add(Me.btn白紙印刷)
    Me.Picture2_1.Controls.Add(Me.btn実数印刷)
    Me.Picture2_1.Controls.Add(Me.btnキャンセル)
    Me.Picture2_1.Controls.Add(Me.btn終了)
    Me.Picture2_1.Controls.Add(Me.chkフィールド移動)
    Me.Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Picture2_1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Picture2_1.Location = New System.Drawing.Point(0, 462)
    Me.Picture2_1.Name = "Picture2_1"
    Me.Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Picture2_1.Size = New System.Drawing.Size(910, 79)
    Me.Picture2_1.TabIndex = 4
    '
    'btn入力補助
    '
    Me.btn入力補助.BackColor = System.Drawing.SystemColors.Control
    Me.btn入力補助.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btn入力補助.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn入力補助.Location = New System.Drawing.Point(25, 11)
    Me.btn入力補助.Name = "btn入力補助"
    Me.btn入力補助.Size = New System.Drawing.Size(99, 25)
    Me.btn入力補助.TabIndex = 5
    Me.btn入力補助.Text = "入力補助(&S)"
    Me.btn入力補助.UseVisualStyleBackColor = True
    '
    'btn測点挿入
    '
    Me.btn測点挿入.BackColor = System.Drawing.SystemColors.Control
    Me.btn測点挿入.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btn測点挿入.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn測点挿入.Location = New System.Drawing.Point(130, 11)
    Me.btn測点挿入.Name = "btn測点挿入"
    Me.btn測点挿入.Size = New System.Drawing.Size(99, 25)
    Me.btn測点挿入.TabIndex = 6
    Me.btn測点挿入.Text = "測点挿入(&P)"
    Me.btn測点挿入.UseVisualStyleBackColor = True
    '
    'btn測点削除
    '
    Me.btn測点削除.BackColor = System.Drawing.SystemColors.Control
    Me.btn測点削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btn測点削除.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn測点削除.Location = New System.Drawing.Point(235, 11)
    Me.btn測点削除.Name = "btn測点削除"
    Me.btn測点削除.Size = New System.Drawing.Size(99, 25)
    Me.btn測点削除.TabIndex = 7
    Me.btn測点削除.Text = "測点削除(&D)"
    Me.btn測点削除.UseVisualStyleBackColor = True
    '
    'btn白紙印刷
    '
    Me.btn白紙印刷.BackColor = System.Drawing.SystemColors.Control
    Me.btn白紙印刷.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btn白紙印刷.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn白紙印刷.Location = New System.Drawing.Point(511, 11)
    Me.btn白紙印刷.Name = "btn白紙印刷"
    Me.btn白紙印刷.Size = New System.Drawing.Size(99, 25)
    Me.btn白紙印刷.TabIndex = 9
    Me.btn白紙印刷.Text = "白紙印刷(&F)"
    Me.btn白紙印刷.UseVisualStyleBackColor = True
    '
    'btn実数印刷
    '
    Me.btn実数印刷.BackColor = System.Drawing.SystemColors.Control
    Me.btn実数印刷.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btn実数印刷.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn実数印刷.Location = New System.Drawing.Point(616, 11)
    Me.btn実数印刷.Name = "btn実数印刷"
    Me.btn実数印刷.Size = New System.Drawing.Size(99, 25)
    Me.btn実数印刷.TabIndex = 10
    Me.btn実数印刷.Text = "実数印刷(&J)"
    Me.btn実数印刷.UseVisualStyleBackColor = True
    '
    'btnキャンセル
    '
    Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
    Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnキャンセル.Location = New System.Drawing.Point(789, 42)
    Me.btnキャンセル.Name = "btnキャンセル"
    Me.btnキャンセル.Size = New System.Drawing.Size(109, 25)
    Me.btnキャンセル.TabIndex = 12
    Me.btnキャンセル.Text = "キャンセル(&C)"
    Me.btnキャンセル.UseVisualStyleBackColor = True
    '
    'btn終了
    '
    Me.btn終了.BackColor = System.Drawing.SystemColors.Control
    Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn終了.Location = New System.Drawing.Point(674, 42)
    Me.btn終了.Name = "btn終了"
    Me.btn終了.Size = New System.Drawing.Size(109, 25)
    Me.btn終了.TabIndex = 11
    Me.btn終了.Text = "終了(&O)"
    Me.btn終了.UseVisualStyleBackColor = True
    '
    'chkフィールド移動
    '
    Me.chkフィールド移動.Appearance = System.Windows.Forms.Appearance.Button
    Me.chkフィールド移動.BackColor = System.Drawing.Color.SkyBlue
    Me.chkフィールド移動.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkフィールド移動.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.chkフィールド移動.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkフィールド移動.Location = New System.Drawing.Point(361, 11)
    Me.chkフィールド移動.Name = "chkフィールド移動"
    Me.chkフィールド移動.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkフィールド移動.Size = New System.Drawing.Size(123, 25)
    Me.chkフィールド移動.TabIndex = 8
    Me.chkフィールド移動.Text = "フィールド移動(&V)"
    Me.chkフィールド移動.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.chkフィールド移動.UseVisualStyleBackColor = False
    '
    'TDBGrid0
    '
    Me.TDBGrid0.AllowAddNew = True
    Me.TDBGrid0.AllowColMove = False
    Me.TDBGrid0.AllowColSelect = False
    Me.TDBGrid0.AllowDrag = True
    Me.TDBGrid0.AllowFilter = False
    Me.TDBGrid0.AllowRowSelect = False
    Me.TDBGrid0.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
    Me.TDBGrid0.AllowSort = False
    Me.TDBGrid0.AlternatingRows = True
    Me.TDBGrid0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.TDBGrid0.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TDBGrid0.EmptyRows = True
    Me.TDBGrid0.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Flat
    Me.TDBGrid0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.TDBGrid0.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
    Me.TDBGrid0.Images.Add(CType(resources.GetObject("TDBGrid0.Images"), System.Drawing.Image))
    Me.TDBGrid0.Location = New System.Drawing.Point(0, 88)
    Me.TDBGrid0.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
    Me.TDBGrid0.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
    Me.TDBGrid0.Name = "TDBGrid0"
    Me.TDBGrid0.PreviewInfo.Caption = "印刷プレビューウィンドウ"
    Me.TDBGrid0.PreviewInfo.Location = New System.Drawing.Point(0, 0)
    Me.TDBGrid0.PreviewInfo.Size = New System.Drawing.Size(0, 0)
    Me.TDBGrid0.PreviewInfo.ZoomFactor = 75
    Me.TDBGrid0.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid0.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
    Me.TDBGrid0.PropBag = resources.GetString("TDBGrid0.PropBag")
    ' Columns of the lost PropBag layout, as the code addresses them by position and name.
    For Each c As String In New String() {"順番", "測点名", "単距離", ""}
      Me.TDBGrid0.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(c, GetType(String)))
    Next
    Me.TDBGrid0.Splits(0).DisplayColumns(0).Width = 35
    Me.TDBGrid0.Splits(0).DisplayColumns(1).Width = 100
    Me.TDBGrid0.Splits(0).DisplayColumns(2).Width = 62
    Me.TDBGrid0.Splits(0).DisplayColumns(3).Width = 20
    ' Headings end where the caption grid TDBGrid1 (66 high, borders included) ends.
    Me.TDBGrid0.Splits(0).ColumnCaptionHeight = 64
    Me.TDBGrid0.RecordSelectors = False
    Me.TDBGrid0.ScrollTrack = False
    Me.TDBGrid0.Size = New System.Drawing.Size(910, 374)
    Me.TDBGrid0.TabIndex = 0
    Me.TDBGrid0.Text = "C1TrueDBGrid1"
    Me.TDBGrid0.UseCompatibleTextRendering = False
    '
    'TDBGrid1
    '
    Me.TDBGrid1.AllowAddNew = True
    Me.TDBGrid1.AllowArrows = False
    Me.TDBGrid1.AllowColMove = False
    Me.TDBGrid1.AllowColSelect = False
    Me.TDBGrid1.AllowFilter = False
    Me.TDBGrid1.AllowRowSelect = False
    Me.TDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
    Me.TDBGrid1.AllowSort = False
    Me.TDBGrid1.AllowUpdate = False
    Me.TDBGrid1.AllowUpdateOnBlur = False
    Me.TDBGrid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.TDBGrid1.Caption = "断    面    積"
    Me.TDBGrid1.CaptionHeight = 18
    Me.TDBGrid1.CausesValidation = False
    Me.TDBGrid1.ColumnHeaders = False
    Me.TDBGrid1.FetchRowStyles = True
    Me.TDBGrid1.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Flat
    Me.TDBGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.TDBGrid1.ForeColor = System.Drawing.Color.Black
    Me.TDBGrid1.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
    Me.TDBGrid1.Images.Add(CType(resources.GetObject("TDBGrid1.Images"), System.Drawing.Image))
    Me.TDBGrid1.Location = New System.Drawing.Point(219, 88)
    Me.TDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
    Me.TDBGrid1.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
    Me.TDBGrid1.Name = "TDBGrid1"
    Me.TDBGrid1.PreviewInfo.Caption = "印刷プレビューウィンドウ"
    Me.TDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
    Me.TDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
    Me.TDBGrid1.PreviewInfo.ZoomFactor = 75
    Me.TDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
    Me.TDBGrid1.PropBag = resources.GetString("TDBGrid1.PropBag")
    Me.TDBGrid1.RecordSelectors = False
    Me.TDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
    Me.TDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.None
    Me.TDBGrid1.RowHeight = 15
    Me.TDBGrid1.Size = New System.Drawing.Size(612, 66)
    Me.TDBGrid1.TabIndex = 32
    Me.TDBGrid1.TabStop = False
    Me.TDBGrid1.Text = "TDBGrid1"
    Me.TDBGrid1.UseCompatibleTextRendering = False
    '
    'frmSection
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.WhiteSmoke
    Me.ClientSize = New System.Drawing.Size(910, 541)
    Me.Controls.Add(Me.TDBGrid1)
    Me.Controls.Add(Me.TDBGrid0)
    Me.Controls.Add(Me.Picture2_0)
    Me.Controls.Add(Me.Picture2_1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(9, 106)
    Me.MinimizeBox = False
    Me.Name = "frmSection"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "表形式　断面積入力表"
    Me.Picture2_0.ResumeLayout(False)
    Me._Frame_8.ResumeLayout(False)
    Me._Frame_8.PerformLayout()
    Me.Picture2_1.ResumeLayout(False)
    CType(Me.TDBGrid0, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
	Friend WithEvents btnキャンセル As System.Windows.Forms.Button
	Friend WithEvents btn終了 As System.Windows.Forms.Button
	Friend WithEvents btn入力補助 As System.Windows.Forms.Button
	Friend WithEvents btn測点挿入 As System.Windows.Forms.Button
	Friend WithEvents btn測点削除 As System.Windows.Forms.Button
	Friend WithEvents btn白紙印刷 As System.Windows.Forms.Button
	Friend WithEvents btn実数印刷 As System.Windows.Forms.Button
  Friend WithEvents lblSekkeisho As System.Windows.Forms.Label
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents TDBGrid0 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
	Friend WithEvents TDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
#End Region
End Class
