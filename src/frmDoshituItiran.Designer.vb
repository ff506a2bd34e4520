<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoshituItiran
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 次のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoshituItiran))
        Me.lbl初期設定 = New System.Windows.Forms.Label()
        Me.TDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.btn印刷 = New System.Windows.Forms.Button()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.TDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(100, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(217, 42)
        Me.lbl初期設定.TabIndex = 116
        Me.lbl初期設定.Text = "登録土質名一覧"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDBGrid1
        '
        Me.TDBGrid1.AllowAddNew = True
        Me.TDBGrid1.AllowColMove = False
        Me.TDBGrid1.AllowColSelect = False
        Me.TDBGrid1.AllowDrag = True
        Me.TDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid1.AllowUpdate = False
        Me.TDBGrid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TDBGrid1.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid1.EmptyRows = True
        Me.TDBGrid1.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid1.Images.Add(CType(resources.GetObject("TDBGrid1.Images"), System.Drawing.Image))
        Me.TDBGrid1.Location = New System.Drawing.Point(5, 67)
        Me.TDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Me.TDBGrid1.Name = "TDBGrid1"
        Me.TDBGrid1.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid1.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid1.PropBag = resources.GetString("TDBGrid1.PropBag")
        Me.TDBGrid1.RecordSelectors = False
        Me.TDBGrid1.Size = New System.Drawing.Size(407, 115)
        Me.TDBGrid1.TabIndex = 117
        Me.TDBGrid1.TabStop = False
        Me.TDBGrid1.Text = "C1TrueDBGrid1"
        '
        'btn印刷
        '
        Me.btn印刷.BackColor = System.Drawing.SystemColors.Control
        Me.btn印刷.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn印刷.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn印刷.Location = New System.Drawing.Point(90, 306)
        Me.btn印刷.Name = "btn印刷"
        Me.btn印刷.Size = New System.Drawing.Size(105, 25)
        Me.btn印刷.TabIndex = 1
        Me.btn印刷.Text = "印刷(&P)"
        Me.btn印刷.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(222, 306)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 0
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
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
        Me.TDBGrid2.Images.Add(CType(resources.GetObject("TDBGrid2.Images"), System.Drawing.Image))
        ' Below TDBGrid1 (67 + 115), which covered its headings and first row at 145.
        Me.TDBGrid2.Location = New System.Drawing.Point(5, 184)
        Me.TDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Me.TDBGrid2.Name = "TDBGrid2"
        Me.TDBGrid2.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid2.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid2.PropBag = resources.GetString("TDBGrid2.PropBag")
        Me.TDBGrid2.RecordSelectors = False
        Me.TDBGrid2.Size = New System.Drawing.Size(407, 100)
        Me.TDBGrid2.TabIndex = 120
        Me.TDBGrid2.TabStop = False
        Me.TDBGrid2.Text = "C1TrueDBGrid1"
        '
        'frmDoshituItiran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(417, 349)
        Me.ControlBox = False
        Me.Controls.Add(Me.TDBGrid1)
        Me.Controls.Add(Me.TDBGrid2)
        Me.Controls.Add(Me.btn印刷)
        Me.Controls.Add(Me.btn終了)
        Me.Controls.Add(Me.lbl初期設定)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDoshituItiran"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "登録土質名一覧"
        CType(Me.TDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents TDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btn印刷 As System.Windows.Forms.Button
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Friend WithEvents TDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
End Class
