<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDOSHITUSENTAKU
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        MdiParent = My.Forms.frmMother
        My.Forms.frmMother.Show()
    End Sub
    'フォームは、コンポーネントの一覧をクリーンアップするために、dispose をオーバーライドします。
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
    Public WithEvents _Label_7 As System.Windows.Forms.Label
    Public WithEvents _Label_6 As System.Windows.Forms.Label
    Public WithEvents _Label_5 As System.Windows.Forms.Label
    Public WithEvents _Label_4 As System.Windows.Forms.Label
    Public WithEvents _Label_2 As System.Windows.Forms.Label
    Public WithEvents _Label_1 As System.Windows.Forms.Label
    Public WithEvents _Label_3 As System.Windows.Forms.Label
    Public WithEvents _Label_0 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame_0 As System.Windows.Forms.GroupBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDOSHITUSENTAKU))
        Me.Frame_0 = New System.Windows.Forms.GroupBox
        Me.TDBGrid_普通土 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.chk変化率 = New System.Windows.Forms.CheckBox
        Me.chk行移動 = New System.Windows.Forms.CheckBox
        Me.TDBGrid_岩 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.lbl選択土質名 = New System.Windows.Forms.Label
        Me.lbl普通土 = New System.Windows.Forms.Label
        Me.lbl岩 = New System.Windows.Forms.Label
        Me.btn行削除 = New System.Windows.Forms.Button
        Me.btn行挿入 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._Label_7 = New System.Windows.Forms.Label
        Me._Label_6 = New System.Windows.Forms.Label
        Me._Label_5 = New System.Windows.Forms.Label
        Me._Label_4 = New System.Windows.Forms.Label
        Me._Label_2 = New System.Windows.Forms.Label
        Me._Label_1 = New System.Windows.Forms.Label
        Me._Label_3 = New System.Windows.Forms.Label
        Me._Label_0 = New System.Windows.Forms.Label
        Me.btn終了 = New System.Windows.Forms.Button
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.lblMode = New System.Windows.Forms.Label
        Me.lbl初期設定 = New System.Windows.Forms.Label
        Me.Frame_0.SuspendLayout()
        CType(Me.TDBGrid_普通土, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDBGrid_岩, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame_0
        '
        Me.Frame_0.BackColor = System.Drawing.Color.Transparent
        Me.Frame_0.Controls.Add(Me.TDBGrid_普通土)
        Me.Frame_0.Controls.Add(Me.chk変化率)
        Me.Frame_0.Controls.Add(Me.chk行移動)
        Me.Frame_0.Controls.Add(Me.TDBGrid_岩)
        Me.Frame_0.Controls.Add(Me.lbl選択土質名)
        Me.Frame_0.Controls.Add(Me.lbl普通土)
        Me.Frame_0.Controls.Add(Me.lbl岩)
        Me.Frame_0.Controls.Add(Me.btn行削除)
        Me.Frame_0.Controls.Add(Me.btn行挿入)
        Me.Frame_0.Controls.Add(Me.Frame1)
        Me.Frame_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_0.Location = New System.Drawing.Point(5, 68)
        Me.Frame_0.Name = "Frame_0"
        Me.Frame_0.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_0.Size = New System.Drawing.Size(423, 371)
        Me.Frame_0.TabIndex = 0
        Me.Frame_0.TabStop = False
        Me.Frame_0.Text = "選択土質名一覧"
        '
        'TDBGrid_普通土
        '
        Me.TDBGrid_普通土.AllowColSelect = False
        Me.TDBGrid_普通土.AllowDelete = True
        Me.TDBGrid_普通土.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid_普通土.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid_普通土.Images.Add(CType(resources.GetObject("TDBGrid_普通土.Images"), System.Drawing.Image))
        Me.TDBGrid_普通土.Location = New System.Drawing.Point(52, 42)
        Me.TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid_普通土.Name = "TDBGrid_普通土"
        Me.TDBGrid_普通土.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid_普通土.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_普通土.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid_普通土.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid_普通土.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid_普通土.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid_普通土.PropBag = resources.GetString("TDBGrid_普通土.PropBag")
        Me.TDBGrid_普通土.Size = New System.Drawing.Size(319, 107)
        Me.TDBGrid_普通土.TabIndex = 2
        Me.TDBGrid_普通土.Text = "C1TrueDBGrid1"
        Me.TDBGrid_普通土.UseCompatibleTextRendering = False
        '
        'chk変化率
        '
        Me.chk変化率.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk変化率.BackColor = System.Drawing.SystemColors.Control
        Me.chk変化率.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk変化率.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk変化率.Location = New System.Drawing.Point(319, 338)
        Me.chk変化率.Name = "chk変化率"
        Me.chk変化率.Size = New System.Drawing.Size(99, 25)
        Me.chk変化率.TabIndex = 8
        Me.chk変化率.Text = "変化率変更(&T)"
        Me.chk変化率.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk変化率.UseVisualStyleBackColor = True
        '
        'chk行移動
        '
        Me.chk行移動.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk行移動.BackColor = System.Drawing.SystemColors.Control
        Me.chk行移動.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk行移動.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk行移動.Location = New System.Drawing.Point(109, 338)
        Me.chk行移動.Name = "chk行移動"
        Me.chk行移動.Size = New System.Drawing.Size(99, 25)
        Me.chk行移動.TabIndex = 6
        Me.chk行移動.Text = "行移動(&M)"
        Me.chk行移動.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk行移動.UseVisualStyleBackColor = True
        '
        'TDBGrid_岩
        '
        Me.TDBGrid_岩.AllowColSelect = False
        Me.TDBGrid_岩.AllowDelete = True
        Me.TDBGrid_岩.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid_岩.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid_岩.Images.Add(CType(resources.GetObject("TDBGrid_岩.Images"), System.Drawing.Image))
        Me.TDBGrid_岩.Location = New System.Drawing.Point(52, 182)
        Me.TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Me.TDBGrid_岩.Name = "TDBGrid_岩"
        Me.TDBGrid_岩.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid_岩.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_岩.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid_岩.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid_岩.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid_岩.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid_岩.PropBag = resources.GetString("TDBGrid_岩.PropBag")
        Me.TDBGrid_岩.Size = New System.Drawing.Size(319, 90)
        Me.TDBGrid_岩.TabIndex = 4
        Me.TDBGrid_岩.Text = "C1TrueDBGrid1"
        Me.TDBGrid_岩.UseCompatibleTextRendering = False
        '
        'lbl選択土質名
        '
        Me.lbl選択土質名.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl選択土質名.ForeColor = System.Drawing.Color.White
        Me.lbl選択土質名.Location = New System.Drawing.Point(8, 0)
        Me.lbl選択土質名.Name = "lbl選択土質名"
        Me.lbl選択土質名.Size = New System.Drawing.Size(100, 18)
        Me.lbl選択土質名.TabIndex = 32
        Me.lbl選択土質名.Text = "選択土質名一覧"
        Me.lbl選択土質名.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl普通土
        '
        Me.lbl普通土.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl普通土.ForeColor = System.Drawing.Color.White
        Me.lbl普通土.Location = New System.Drawing.Point(52, 24)
        Me.lbl普通土.Name = "lbl普通土"
        Me.lbl普通土.Size = New System.Drawing.Size(319, 17)
        Me.lbl普通土.TabIndex = 1
        Me.lbl普通土.Text = "普通土"
        Me.lbl普通土.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl岩
        '
        Me.lbl岩.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl岩.ForeColor = System.Drawing.Color.White
        Me.lbl岩.Location = New System.Drawing.Point(52, 164)
        Me.lbl岩.Name = "lbl岩"
        Me.lbl岩.Size = New System.Drawing.Size(319, 17)
        Me.lbl岩.TabIndex = 3
        Me.lbl岩.Text = "岩"
        Me.lbl岩.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn行削除
        '
        Me.btn行削除.BackColor = System.Drawing.SystemColors.Control
        Me.btn行削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行削除.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行削除.Location = New System.Drawing.Point(214, 338)
        Me.btn行削除.Name = "btn行削除"
        Me.btn行削除.Size = New System.Drawing.Size(99, 25)
        Me.btn行削除.TabIndex = 7
        Me.btn行削除.Text = "行削除(&D)"
        Me.btn行削除.UseVisualStyleBackColor = True
        '
        'btn行挿入
        '
        Me.btn行挿入.BackColor = System.Drawing.SystemColors.Control
        Me.btn行挿入.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行挿入.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行挿入.Location = New System.Drawing.Point(4, 338)
        Me.btn行挿入.Name = "btn行挿入"
        Me.btn行挿入.Size = New System.Drawing.Size(99, 25)
        Me.btn行挿入.TabIndex = 5
        Me.btn行挿入.Text = "行挿入(&P)"
        Me.btn行挿入.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._Label_7)
        Me.Frame1.Controls.Add(Me._Label_6)
        Me.Frame1.Controls.Add(Me._Label_5)
        Me.Frame1.Controls.Add(Me._Label_4)
        Me.Frame1.Controls.Add(Me._Label_2)
        Me.Frame1.Controls.Add(Me._Label_1)
        Me.Frame1.Controls.Add(Me._Label_3)
        Me.Frame1.Controls.Add(Me._Label_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(36, 279)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(351, 47)
        Me.Frame1.TabIndex = 10
        Me.Frame1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(224, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 1)
        Me.Label2.TabIndex = 116
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(62, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 1)
        Me.Label1.TabIndex = 115
        '
        '_Label_7
        '
        Me._Label_7.BackColor = System.Drawing.Color.Transparent
        Me._Label_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_7.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_7.Location = New System.Drawing.Point(238, 28)
        Me._Label_7.Name = "_Label_7"
        Me._Label_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_7.Size = New System.Drawing.Size(108, 15)
        Me._Label_7.TabIndex = 18
        Me._Label_7.Text = "地山の土量(m3)"
        '
        '_Label_6
        '
        Me._Label_6.BackColor = System.Drawing.Color.Transparent
        Me._Label_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_6.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_6.Location = New System.Drawing.Point(228, 10)
        Me._Label_6.Name = "_Label_6"
        Me._Label_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_6.Size = New System.Drawing.Size(118, 13)
        Me._Label_6.TabIndex = 17
        Me._Label_6.Text = "締固め後の土量(m3)"
        '
        '_Label_5
        '
        Me._Label_5.BackColor = System.Drawing.Color.Transparent
        Me._Label_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_5.Location = New System.Drawing.Point(212, 18)
        Me._Label_5.Name = "_Label_5"
        Me._Label_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_5.Size = New System.Drawing.Size(7, 11)
        Me._Label_5.TabIndex = 16
        Me._Label_5.Text = "="
        '
        '_Label_4
        '
        Me._Label_4.BackColor = System.Drawing.Color.Transparent
        Me._Label_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_4.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_4.Location = New System.Drawing.Point(170, 14)
        Me._Label_4.Name = "_Label_4"
        Me._Label_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_4.Size = New System.Drawing.Size(48, 25)
        Me._Label_4.TabIndex = 15
        Me._Label_4.Text = "変化率Ｃ"
        Me._Label_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label_2
        '
        Me._Label_2.BackColor = System.Drawing.Color.Transparent
        Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_2.Location = New System.Drawing.Point(71, 28)
        Me._Label_2.Name = "_Label_2"
        Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_2.Size = New System.Drawing.Size(101, 15)
        Me._Label_2.TabIndex = 14
        Me._Label_2.Text = "地山の土量(m3)"
        '
        '_Label_1
        '
        Me._Label_1.BackColor = System.Drawing.Color.Transparent
        Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_1.Location = New System.Drawing.Point(67, 10)
        Me._Label_1.Name = "_Label_1"
        Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_1.Size = New System.Drawing.Size(105, 13)
        Me._Label_1.TabIndex = 13
        Me._Label_1.Text = "ほぐした土量(m3)"
        '
        '_Label_3
        '
        Me._Label_3.BackColor = System.Drawing.Color.Transparent
        Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_3.Location = New System.Drawing.Point(50, 18)
        Me._Label_3.Name = "_Label_3"
        Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_3.Size = New System.Drawing.Size(7, 11)
        Me._Label_3.TabIndex = 12
        Me._Label_3.Text = "="
        '
        '_Label_0
        '
        Me._Label_0.BackColor = System.Drawing.Color.Transparent
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_0.Location = New System.Drawing.Point(7, 14)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(48, 25)
        Me._Label_0.TabIndex = 11
        Me._Label_0.Text = "変化率Ｌ"
        Me._Label_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(203, 453)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(103, 25)
        Me.btn終了.TabIndex = 9
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(312, 453)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(109, 25)
        Me.btnキャンセル.TabIndex = 10
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Red
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(268, 14)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(160, 32)
        Me.lblMode.TabIndex = 33
        Me.lblMode.Text = "○○○○○"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(85, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(177, 42)
        Me.lbl初期設定.TabIndex = 114
        Me.lbl初期設定.Text = "土質名選択"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDOSHITUSENTAKU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(433, 490)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl初期設定)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.btn終了)
        Me.Controls.Add(Me.Frame_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmDOSHITUSENTAKU"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "土質名選択"
        Me.Frame_0.ResumeLayout(False)
        CType(Me.TDBGrid_普通土, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDBGrid_岩, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Friend WithEvents lbl普通土 As System.Windows.Forms.Label
    Friend WithEvents lbl岩 As System.Windows.Forms.Label
    Friend WithEvents btn行削除 As System.Windows.Forms.Button
    Friend WithEvents btn行挿入 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents lbl選択土質名 As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents TDBGrid_岩 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents chk変化率 As System.Windows.Forms.CheckBox
    Friend WithEvents chk行移動 As System.Windows.Forms.CheckBox
    Friend WithEvents TDBGrid_普通土 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
