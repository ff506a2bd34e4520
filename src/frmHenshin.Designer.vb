<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHenshin
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option0 As System.Windows.Forms.RadioButton
    Public WithEvents _Label_37 As System.Windows.Forms.Label
    Public WithEvents _Frame_8 As System.Windows.Forms.Panel
    Public WithEvents _Picture2_0 As System.Windows.Forms.Panel
    Public WithEvents _Picture2_1 As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHenshin))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Picture2_0 = New System.Windows.Forms.Panel
        Me.lblSekkeisho = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me._Frame_8 = New System.Windows.Forms.Panel
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option0 = New System.Windows.Forms.RadioButton
        Me._Label_37 = New System.Windows.Forms.Label
        Me._Picture2_1 = New System.Windows.Forms.Panel
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.btn終了 = New System.Windows.Forms.Button
        Me.TDBGrid0 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.TDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me._Picture2_0.SuspendLayout()
        Me._Frame_8.SuspendLayout()
        Me._Picture2_1.SuspendLayout()
        CType(Me.TDBGrid0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Picture2_0
        '
        Me._Picture2_0.BackColor = System.Drawing.Color.Transparent
        Me._Picture2_0.Controls.Add(Me.lblSekkeisho)
        Me._Picture2_0.Controls.Add(Me.lblTitle)
        Me._Picture2_0.Controls.Add(Me._Frame_8)
        Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_0.Dock = System.Windows.Forms.DockStyle.Top
        Me._Picture2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_0.Location = New System.Drawing.Point(0, 0)
        Me._Picture2_0.Name = "_Picture2_0"
        Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_0.Size = New System.Drawing.Size(910, 87)
        Me._Picture2_0.TabIndex = 1
        '
        'lblSekkeisho
        '
        Me.lblSekkeisho.BackColor = System.Drawing.Color.SandyBrown
        Me.lblSekkeisho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSekkeisho.ForeColor = System.Drawing.Color.White
        Me.lblSekkeisho.Location = New System.Drawing.Point(624, 14)
        Me.lblSekkeisho.Name = "lblSekkeisho"
        Me.lblSekkeisho.Size = New System.Drawing.Size(160, 32)
        Me.lblSekkeisho.TabIndex = 124
        Me.lblSekkeisho.Text = "当初設計書"
        Me.lblSekkeisho.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(293, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(325, 42)
        Me.lblTitle.TabIndex = 123
        Me.lblTitle.Text = "表形式　偏心距離入力表"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Frame_8
        '
        Me._Frame_8.BackColor = System.Drawing.Color.Transparent
        Me._Frame_8.Controls.Add(Me.Option1)
        Me._Frame_8.Controls.Add(Me.Option0)
        Me._Frame_8.Controls.Add(Me._Label_37)
        Me._Frame_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_8.Location = New System.Drawing.Point(6, 57)
        Me._Frame_8.Name = "_Frame_8"
        Me._Frame_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_8.Size = New System.Drawing.Size(269, 26)
        Me._Frame_8.TabIndex = 2
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.Color.Transparent
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Option1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Option1.Location = New System.Drawing.Point(180, 5)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(86, 18)
        Me.Option1.TabIndex = 5
        Me.Option1.TabStop = True
        Me.Option1.Text = "縦方向(&A)"
        Me.Option1.UseVisualStyleBackColor = False
        '
        'Option0
        '
        Me.Option0.BackColor = System.Drawing.Color.Transparent
        Me.Option0.Checked = True
        Me.Option0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Option0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Option0.Location = New System.Drawing.Point(87, 5)
        Me.Option0.Name = "Option0"
        Me.Option0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option0.Size = New System.Drawing.Size(87, 18)
        Me.Option0.TabIndex = 4
        Me.Option0.TabStop = True
        Me.Option0.Text = "横方向(&Q)"
        Me.Option0.UseVisualStyleBackColor = False
        '
        '_Label_37
        '
        Me._Label_37.AutoSize = True
        Me._Label_37.BackColor = System.Drawing.Color.Transparent
        Me._Label_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_37.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_37.ForeColor = System.Drawing.Color.Black
        Me._Label_37.Location = New System.Drawing.Point(4, 7)
        Me._Label_37.Name = "_Label_37"
        Me._Label_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_37.Size = New System.Drawing.Size(73, 12)
        Me._Label_37.TabIndex = 3
        Me._Label_37.Text = "カーソル移動"
        '
        '_Picture2_1
        '
        Me._Picture2_1.BackColor = System.Drawing.Color.Transparent
        Me._Picture2_1.Controls.Add(Me.btnキャンセル)
        Me._Picture2_1.Controls.Add(Me.btn終了)
        Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_1.Location = New System.Drawing.Point(0, 494)
        Me._Picture2_1.Name = "_Picture2_1"
        Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_1.Size = New System.Drawing.Size(910, 47)
        Me._Picture2_1.TabIndex = 6
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(789, 10)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(109, 25)
        Me.btnキャンセル.TabIndex = 8
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(674, 10)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(109, 25)
        Me.btn終了.TabIndex = 7
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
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
        Me.TDBGrid0.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid0.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid0.Images.Add(CType(resources.GetObject("TDBGrid0.Images"), System.Drawing.Image))
        Me.TDBGrid0.Location = New System.Drawing.Point(0, 87)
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
        Me.TDBGrid0.Size = New System.Drawing.Size(910, 407)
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
        Me.TDBGrid1.Caption = "偏  心  距  離"
        Me.TDBGrid1.CaptionHeight = 18
        Me.TDBGrid1.CausesValidation = False
        Me.TDBGrid1.ColumnHeaders = False
        Me.TDBGrid1.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid1.ForeColor = System.Drawing.Color.Black
        Me.TDBGrid1.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid1.Images.Add(CType(resources.GetObject("TDBGrid1.Images"), System.Drawing.Image))
        Me.TDBGrid1.Location = New System.Drawing.Point(219, 87)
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
        Me.TDBGrid1.TabIndex = 33
        Me.TDBGrid1.TabStop = False
        Me.TDBGrid1.Text = "TDBGrid1"
        Me.TDBGrid1.UseCompatibleTextRendering = False
        '
        'frmHenshin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(910, 541)
        Me.Controls.Add(Me.TDBGrid1)
        Me.Controls.Add(Me.TDBGrid0)
        Me.Controls.Add(Me._Picture2_0)
        Me.Controls.Add(Me._Picture2_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(9, 106)
        Me.MinimizeBox = False
        Me.Name = "frmHenshin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "表形式　偏心距離入力表"
        Me._Picture2_0.ResumeLayout(False)
        Me._Frame_8.ResumeLayout(False)
        Me._Frame_8.PerformLayout()
        Me._Picture2_1.ResumeLayout(False)
        CType(Me.TDBGrid0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSekkeisho As System.Windows.Forms.Label
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Friend WithEvents TDBGrid0 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents TDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
#End Region
End Class
