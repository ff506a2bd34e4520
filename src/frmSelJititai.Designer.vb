<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelJititai
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'このコールは Windows フォーム デザイナで必要です。
        InitializeComponent()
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
    Public WithEvents _Picture1_1 As System.Windows.Forms.Panel
    Public WithEvents cbo自治体種別 As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents lbl自治体名一覧 As System.Windows.Forms.Label
    Public WithEvents _Picture1_0 As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelJititai))
        Me._Picture1_1 = New System.Windows.Forms.Panel
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.btn選択 = New System.Windows.Forms.Button
        Me._Picture1_0 = New System.Windows.Forms.Panel
        Me.lblタイトル = New System.Windows.Forms.Label
        Me.cbo自治体種別 = New System.Windows.Forms.ComboBox
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.lbl自治体名一覧 = New System.Windows.Forms.Label
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me._Picture1_1.SuspendLayout()
        Me._Picture1_0.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Picture1_1
        '
        Me._Picture1_1.BackColor = System.Drawing.Color.Transparent
        Me._Picture1_1.Controls.Add(Me.btnキャンセル)
        Me._Picture1_1.Controls.Add(Me.btn選択)
        Me._Picture1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._Picture1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_1.Location = New System.Drawing.Point(0, 383)
        Me._Picture1_1.Name = "_Picture1_1"
        Me._Picture1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_1.Size = New System.Drawing.Size(333, 51)
        Me._Picture1_1.TabIndex = 4
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(170, 10)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 29)
        Me.btnキャンセル.TabIndex = 6
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn選択
        '
        Me.btn選択.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn選択.Location = New System.Drawing.Point(57, 10)
        Me.btn選択.Name = "btn選択"
        Me.btn選択.Size = New System.Drawing.Size(105, 29)
        Me.btn選択.TabIndex = 5
        Me.btn選択.Text = "選択(&O)"
        Me.btn選択.UseVisualStyleBackColor = True
        '
        '_Picture1_0
        '
        Me._Picture1_0.BackColor = System.Drawing.Color.Transparent
        Me._Picture1_0.Controls.Add(Me.lblタイトル)
        Me._Picture1_0.Controls.Add(Me.cbo自治体種別)
        Me._Picture1_0.Controls.Add(Me._Label1_0)
        Me._Picture1_0.Controls.Add(Me.lbl自治体名一覧)
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.Dock = System.Windows.Forms.DockStyle.Top
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_0.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(333, 113)
        Me._Picture1_0.TabIndex = 1
        '
        'lblタイトル
        '
        Me.lblタイトル.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblタイトル.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblタイトル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblタイトル.Location = New System.Drawing.Point(25, 9)
        Me.lblタイトル.Name = "lblタイトル"
        Me.lblタイトル.Size = New System.Drawing.Size(284, 42)
        Me.lblタイトル.TabIndex = 8
        Me.lblタイトル.Text = "自治体名一覧より入力"
        Me.lblタイトル.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbo自治体種別
        '
        Me.cbo自治体種別.BackColor = System.Drawing.SystemColors.Window
        Me.cbo自治体種別.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo自治体種別.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo自治体種別.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo自治体種別.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbo自治体種別.Location = New System.Drawing.Point(156, 66)
        Me.cbo自治体種別.Name = "cbo自治体種別"
        Me.cbo自治体種別.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo自治体種別.Size = New System.Drawing.Size(109, 20)
        Me.cbo自治体種別.TabIndex = 3
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(67, 70)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(85, 12)
        Me._Label1_0.TabIndex = 2
        Me._Label1_0.Text = "自治体種別(&V):"
        '
        'lbl自治体名一覧
        '
        Me.lbl自治体名一覧.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl自治体名一覧.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl自治体名一覧.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl自治体名一覧.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl自治体名一覧.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl自治体名一覧.ForeColor = System.Drawing.Color.White
        Me.lbl自治体名一覧.Location = New System.Drawing.Point(0, 96)
        Me.lbl自治体名一覧.Name = "lbl自治体名一覧"
        Me.lbl自治体名一覧.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl自治体名一覧.Size = New System.Drawing.Size(333, 17)
        Me.lbl自治体名一覧.TabIndex = 5
        Me.lbl自治体名一覧.Text = "自治体名一覧(&T):"
        Me.lbl自治体名一覧.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowUpdate = False
        Me.C1TrueDBGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1TrueDBGrid1.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(0, 113)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(333, 270)
        Me.C1TrueDBGrid1.TabIndex = 0
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.UseCompatibleTextRendering = False
        '
        'frmSelJititai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(333, 434)
        Me.ControlBox = False
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me._Picture1_1)
        Me.Controls.Add(Me._Picture1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimizeBox = False
        Me.Name = "frmSelJititai"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "自治体名一覧より入力"
        Me._Picture1_1.ResumeLayout(False)
        Me._Picture1_0.ResumeLayout(False)
        Me._Picture1_0.PerformLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblタイトル As System.Windows.Forms.Label
    Friend WithEvents btn選択 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
#End Region
End Class
