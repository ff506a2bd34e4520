<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDOSHITUSENTAKU2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDOSHITUSENTAKU2))
        Me.lbl普通土 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TDBGrid_普通土2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.lblタイトル = New System.Windows.Forms.Label
        Me.btn選択 = New System.Windows.Forms.Button
        Me.TDBGrid_岩2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        CType(Me.TDBGrid_普通土2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDBGrid_岩2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl普通土
        '
        Me.lbl普通土.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl普通土.ForeColor = System.Drawing.Color.White
        Me.lbl普通土.Location = New System.Drawing.Point(6, 92)
        Me.lbl普通土.Name = "lbl普通土"
        Me.lbl普通土.Size = New System.Drawing.Size(286, 17)
        Me.lbl普通土.TabIndex = 0
        Me.lbl普通土.Text = "「 普通土 」一覧"
        Me.lbl普通土.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(6, 254)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(286, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "「 岩 」一覧"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDBGrid_普通土2
        '
        Me.TDBGrid_普通土2.AllowColSelect = False
        Me.TDBGrid_普通土2.AllowUpdate = False
        Me.TDBGrid_普通土2.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid_普通土2.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid_普通土2.Images.Add(CType(resources.GetObject("TDBGrid_普通土2.Images"), System.Drawing.Image))
        Me.TDBGrid_普通土2.Location = New System.Drawing.Point(6, 110)
        Me.TDBGrid_普通土2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid_普通土2.Name = "TDBGrid_普通土2"
        Me.TDBGrid_普通土2.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid_普通土2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_普通土2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid_普通土2.PreviewInfo.ZoomFactor = 75
        Me.TDBGrid_普通土2.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid_普通土2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid_普通土2.PropBag = resources.GetString("TDBGrid_普通土2.PropBag")
        Me.TDBGrid_普通土2.Size = New System.Drawing.Size(286, 124)
        Me.TDBGrid_普通土2.TabIndex = 1
        Me.TDBGrid_普通土2.Text = "C1TrueDBGrid1"
        Me.TDBGrid_普通土2.UseCompatibleTextRendering = False
        '
        'lblタイトル
        '
        Me.lblタイトル.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblタイトル.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblタイトル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblタイトル.ForeColor = System.Drawing.Color.Black
        Me.lblタイトル.Location = New System.Drawing.Point(41, 9)
        Me.lblタイトル.Name = "lblタイトル"
        Me.lblタイトル.Size = New System.Drawing.Size(216, 42)
        Me.lblタイトル.TabIndex = 115
        Me.lblタイトル.Text = "登録土質名一覧"
        Me.lblタイトル.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn選択
        '
        Me.btn選択.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn選択.Location = New System.Drawing.Point(97, 424)
        Me.btn選択.Name = "btn選択"
        Me.btn選択.Size = New System.Drawing.Size(105, 25)
        Me.btn選択.TabIndex = 4
        Me.btn選択.Text = "選択(&E)"
        Me.btn選択.UseVisualStyleBackColor = True
        '
        'TDBGrid_岩2
        '
        Me.TDBGrid_岩2.AllowColSelect = False
        Me.TDBGrid_岩2.AllowUpdate = False
        Me.TDBGrid_岩2.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid_岩2.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid_岩2.Images.Add(CType(resources.GetObject("TDBGrid_岩2.Images"), System.Drawing.Image))
        Me.TDBGrid_岩2.Location = New System.Drawing.Point(6, 272)
        Me.TDBGrid_岩2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid_岩2.Name = "TDBGrid_岩2"
        Me.TDBGrid_岩2.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid_岩2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_岩2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid_岩2.PreviewInfo.ZoomFactor = 75
        Me.TDBGrid_岩2.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid_岩2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid_岩2.PropBag = resources.GetString("TDBGrid_岩2.PropBag")
        Me.TDBGrid_岩2.Size = New System.Drawing.Size(286, 107)
        Me.TDBGrid_岩2.TabIndex = 3
        Me.TDBGrid_岩2.Text = "C1TrueDBGrid1"
        Me.TDBGrid_岩2.UseCompatibleTextRendering = False
        '
        'frmDOSHITUSENTAKU2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(299, 490)
        Me.ControlBox = False
        Me.Controls.Add(Me.TDBGrid_岩2)
        Me.Controls.Add(Me.btn選択)
        Me.Controls.Add(Me.lblタイトル)
        Me.Controls.Add(Me.TDBGrid_普通土2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl普通土)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmDOSHITUSENTAKU2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "登録土質名一覧"
        CType(Me.TDBGrid_普通土2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDBGrid_岩2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl普通土 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TDBGrid_普通土2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lblタイトル As System.Windows.Forms.Label
    Friend WithEvents btn選択 As System.Windows.Forms.Button
    Friend WithEvents TDBGrid_岩2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
End Class
