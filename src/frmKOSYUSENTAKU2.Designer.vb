<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKOSYUSENTAKU2
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.frmMother
        My.Forms.frmMother.Show()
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
    Public WithEvents lblVar As System.Windows.Forms.Label
    Public WithEvents Picture As System.Windows.Forms.Panel
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKOSYUSENTAKU2))
        Me.Picture = New System.Windows.Forms.Panel()
        Me.lblKoushu = New System.Windows.Forms.Label()
        Me.lbl初期設定 = New System.Windows.Forms.Label()
        Me.lblVar = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.btn選択 = New System.Windows.Forms.Button()
        Me.TDBGrid = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.Picture.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.TDBGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture
        '
        Me.Picture.BackColor = System.Drawing.Color.Transparent
        Me.Picture.Controls.Add(Me.lblKoushu)
        Me.Picture.Controls.Add(Me.lbl初期設定)
        Me.Picture.Controls.Add(Me.lblVar)
        Me.Picture.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture.Location = New System.Drawing.Point(0, 0)
        Me.Picture.Name = "Picture"
        Me.Picture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture.Size = New System.Drawing.Size(335, 78)
        Me.Picture.TabIndex = 0
        Me.Picture.TabStop = True
        '
        'lblKoushu
        '
        Me.lblKoushu.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblKoushu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblKoushu.ForeColor = System.Drawing.Color.White
        Me.lblKoushu.Location = New System.Drawing.Point(0, 60)
        Me.lblKoushu.Name = "lblKoushu"
        Me.lblKoushu.Size = New System.Drawing.Size(335, 18)
        Me.lblKoushu.TabIndex = 1
        Me.lblKoushu.Text = "登録工種名一覧"
        Me.lblKoushu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(69, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(192, 42)
        Me.lbl初期設定.TabIndex = 117
        Me.lbl初期設定.Text = "登録工種名一覧"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVar
        '
        Me.lblVar.BackColor = System.Drawing.Color.Transparent
        Me.lblVar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVar.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblVar.Location = New System.Drawing.Point(267, 34)
        Me.lblVar.Name = "lblVar"
        Me.lblVar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVar.Size = New System.Drawing.Size(65, 17)
        Me.lblVar.TabIndex = 6
        Me.lblVar.Text = "Label1"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.Transparent
        Me.Picture1.Controls.Add(Me.btn選択)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(0, 466)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(335, 46)
        Me.Picture1.TabIndex = 3
        Me.Picture1.TabStop = True
        '
        'btn選択
        '
        Me.btn選択.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn選択.Location = New System.Drawing.Point(115, 11)
        Me.btn選択.Name = "btn選択"
        Me.btn選択.Size = New System.Drawing.Size(105, 25)
        Me.btn選択.TabIndex = 4
        Me.btn選択.Text = "選択(&S)"
        Me.btn選択.UseVisualStyleBackColor = True
        '
        'TDBGrid
        '
        Me.TDBGrid.AllowColMove = False
        Me.TDBGrid.AllowColSelect = False
        Me.TDBGrid.AllowDrag = True
        Me.TDBGrid.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid.AllowSort = False
        Me.TDBGrid.AllowUpdate = False
        Me.TDBGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.TDBGrid.EmptyRows = True
        Me.TDBGrid.FetchRowStyles = True
        Me.TDBGrid.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid.Images.Add(CType(resources.GetObject("TDBGrid.Images"), System.Drawing.Image))
        Me.TDBGrid.Location = New System.Drawing.Point(0, 78)
        Me.TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid.Name = "TDBGrid"
        Me.TDBGrid.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid.PropBag = resources.GetString("TDBGrid.PropBag")
        Me.TDBGrid.RecordSelectors = False
        Me.TDBGrid.Size = New System.Drawing.Size(335, 388)
        Me.TDBGrid.TabIndex = 2
        Me.TDBGrid.Text = "C1TrueDBGrid1"
        Me.TDBGrid.UseCompatibleTextRendering = False
        '
        'frmKOSYUSENTAKU2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(335, 512)
        Me.ControlBox = False
        Me.Controls.Add(Me.TDBGrid)
        Me.Controls.Add(Me.Picture)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(4, -9)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKOSYUSENTAKU2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "登録工種名一覧"
        Me.Picture.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        CType(Me.TDBGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents lblKoushu As System.Windows.Forms.Label
    Friend WithEvents btn選択 As System.Windows.Forms.Button
    Friend WithEvents TDBGrid As C1.Win.C1TrueDBGrid.C1TrueDBGrid
#End Region
End Class
