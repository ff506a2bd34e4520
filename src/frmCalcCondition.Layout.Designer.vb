Partial Class frmCalcCondition
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grp不足土条件 = New System.Windows.Forms.GroupBox()
        Me.txt不足土条件_コメント = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt不足土運搬距離 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.opt不足土流用 = New System.Windows.Forms.RadioButton()
        Me.opt不足土購入土 = New System.Windows.Forms.RadioButton()
        Me._Label_26 = New System.Windows.Forms.Label()
        Me._Label_28 = New System.Windows.Forms.Label()
        Me._Label_27 = New System.Windows.Forms.Label()
        Me.VScroll_Renamed = New System.Windows.Forms.VScrollBar()
        Me.grp全般 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.opt土積調査計算_する = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.opt土積調査計算_しない = New System.Windows.Forms.RadioButton()
        Me._Label_30 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.opt発生量入力_する = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.opt発生量入力_しない = New System.Windows.Forms.RadioButton()
        Me._Label_22 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.opt偏心距離_考慮する = New System.Windows.Forms.RadioButton()
        Me.opt偏心距離_考慮しない = New System.Windows.Forms.RadioButton()
        Me._Label_37 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.grp盛土条件 = New System.Windows.Forms.GroupBox()
        Me.opt転圧工法しない = New System.Windows.Forms.RadioButton()
        Me.opt転圧工法する = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt横断流用 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt縦断流用 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn優先順位 = New System.Windows.Forms.Button()
        Me.cbo土質流用優先方式 = New System.Windows.Forms.ComboBox()
        Me.grp土質流用 = New System.Windows.Forms.GroupBox()
        Me.lbl土質流用優先順位_6 = New System.Windows.Forms.Label()
        Me.lbl土質流用優先順位_5 = New System.Windows.Forms.Label()
        Me.lbl土質流用優先順位_4 = New System.Windows.Forms.Label()
        Me.lbl土質流用優先順位_3 = New System.Windows.Forms.Label()
        Me.lbl土質流用優先順位_2 = New System.Windows.Forms.Label()
        Me.lbl土質流用優先順位_1 = New System.Windows.Forms.Label()
        Me.lbl土質流用優先順位_0 = New System.Windows.Forms.Label()
        Me.grp_6 = New System.Windows.Forms.Panel()
        Me.opt_流用する_6 = New System.Windows.Forms.RadioButton()
        Me.opt_流用しない_6 = New System.Windows.Forms.RadioButton()
        Me.grp_5 = New System.Windows.Forms.Panel()
        Me.opt_流用する_5 = New System.Windows.Forms.RadioButton()
        Me.opt_流用しない_5 = New System.Windows.Forms.RadioButton()
        Me.grp_4 = New System.Windows.Forms.Panel()
        Me.opt_流用する_4 = New System.Windows.Forms.RadioButton()
        Me.opt_流用しない_4 = New System.Windows.Forms.RadioButton()
        Me.grp_3 = New System.Windows.Forms.Panel()
        Me.opt_流用する_3 = New System.Windows.Forms.RadioButton()
        Me.opt_流用しない_3 = New System.Windows.Forms.RadioButton()
        Me.grp_2 = New System.Windows.Forms.Panel()
        Me.opt_流用する_2 = New System.Windows.Forms.RadioButton()
        Me.opt_流用しない_2 = New System.Windows.Forms.RadioButton()
        Me.grp_1 = New System.Windows.Forms.Panel()
        Me.opt_流用する_1 = New System.Windows.Forms.RadioButton()
        Me.opt_流用しない_1 = New System.Windows.Forms.RadioButton()
        Me.grp_0 = New System.Windows.Forms.Panel()
        Me.opt_流用しない_0 = New System.Windows.Forms.RadioButton()
        Me.opt_流用する_0 = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me._Label_13 = New System.Windows.Forms.Label()
        Me._Label_12 = New System.Windows.Forms.Label()
        Me._Label_0 = New System.Windows.Forms.Label()
        Me._Label_1 = New System.Windows.Forms.Label()
        Me._Label_2 = New System.Windows.Forms.Label()
        Me._Label_3 = New System.Windows.Forms.Label()
        Me._Label_4 = New System.Windows.Forms.Label()
        Me._Label_5 = New System.Windows.Forms.Label()
        Me._Label_6 = New System.Windows.Forms.Label()
        Me._Label_10 = New System.Windows.Forms.Label()
        Me._Label_11 = New System.Windows.Forms.Label()
        Me._Frame_3 = New System.Windows.Forms.GroupBox()
        Me._Label_15 = New System.Windows.Forms.Label()
        Me._Label_14 = New System.Windows.Forms.Label()
        Me._Label_19 = New System.Windows.Forms.Label()
        Me._Label_18 = New System.Windows.Forms.Label()
        Me._Label_17 = New System.Windows.Forms.Label()
        Me._Label_38 = New System.Windows.Forms.Label()
        Me.grp残土条件_1 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt残土条件_コメント1 = New System.Windows.Forms.TextBox()
        Me.txt残土運搬距離1 = New System.Windows.Forms.TextBox()
        Me.txt第一捨土指定場所 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._Label_7 = New System.Windows.Forms.Label()
        Me._Label_20 = New System.Windows.Forms.Label()
        Me.grp残土条件_2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt第二捨土指定場所 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt残土運搬距離2 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt残土条件_コメント2 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me._Label_23 = New System.Windows.Forms.Label()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.lblタイトル = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me._Label_31 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grp不足土条件.SuspendLayout()
        Me.grp全般.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grp盛土条件.SuspendLayout()
        Me.grp土質流用.SuspendLayout()
        Me.grp_6.SuspendLayout()
        Me.grp_5.SuspendLayout()
        Me.grp_4.SuspendLayout()
        Me.grp_3.SuspendLayout()
        Me.grp_2.SuspendLayout()
        Me.grp_1.SuspendLayout()
        Me.grp_0.SuspendLayout()
        Me.grp残土条件_1.SuspendLayout()
        Me.grp残土条件_2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp不足土条件
        '
        Me.grp不足土条件.BackColor = System.Drawing.Color.Transparent
        Me.grp不足土条件.Controls.Add(Me.txt不足土条件_コメント)
        Me.grp不足土条件.Controls.Add(Me.Label17)
        Me.grp不足土条件.Controls.Add(Me.txt不足土運搬距離)
        Me.grp不足土条件.Controls.Add(Me.Label12)
        Me.grp不足土条件.Controls.Add(Me.opt不足土流用)
        Me.grp不足土条件.Controls.Add(Me.opt不足土購入土)
        Me.grp不足土条件.Controls.Add(Me._Label_26)
        Me.grp不足土条件.Controls.Add(Me._Label_28)
        Me.grp不足土条件.Controls.Add(Me._Label_27)
        Me.grp不足土条件.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp不足土条件.Location = New System.Drawing.Point(412, 261)
        Me.grp不足土条件.Name = "grp不足土条件"
        Me.grp不足土条件.Padding = New System.Windows.Forms.Padding(0)
        Me.grp不足土条件.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp不足土条件.Size = New System.Drawing.Size(346, 138)
        Me.grp不足土条件.TabIndex = 52
        Me.grp不足土条件.TabStop = False
        Me.grp不足土条件.Text = "不足土条件"
        '
        'txt不足土条件_コメント
        '
        Me.txt不足土条件_コメント.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt不足土条件_コメント.Location = New System.Drawing.Point(72, 85)
        Me.txt不足土条件_コメント.Multiline = True
        Me.txt不足土条件_コメント.Name = "txt不足土条件_コメント"
        Me.txt不足土条件_コメント.Size = New System.Drawing.Size(262, 43)
        Me.txt不足土条件_コメント.TabIndex = 58
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Blue
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(6, -2)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 18)
        Me.Label17.TabIndex = 127
        Me.Label17.Text = "不足土条件"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt不足土運搬距離
        '
        Me.txt不足土運搬距離.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt不足土運搬距離.Location = New System.Drawing.Point(132, 58)
        Me.txt不足土運搬距離.Name = "txt不足土運搬距離"
        Me.txt不足土運搬距離.Size = New System.Drawing.Size(54, 19)
        Me.txt不足土運搬距離.TabIndex = 56
        Me.txt不足土運搬距離.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(4, 61)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(122, 12)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "不足土運搬距離(&L)   ："
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'opt不足土流用
        '
        Me.opt不足土流用.BackColor = System.Drawing.Color.Transparent
        Me.opt不足土流用.Checked = True
        Me.opt不足土流用.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt不足土流用.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt不足土流用.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt不足土流用.Location = New System.Drawing.Point(72, 18)
        Me.opt不足土流用.Name = "opt不足土流用"
        Me.opt不足土流用.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt不足土流用.Size = New System.Drawing.Size(196, 16)
        Me.opt不足土流用.TabIndex = 53
        Me.opt不足土流用.TabStop = True
        Me.opt不足土流用.Text = "他の現場（工区）から流用する(&T)"
        Me.opt不足土流用.UseVisualStyleBackColor = False
        '
        'opt不足土購入土
        '
        Me.opt不足土購入土.BackColor = System.Drawing.Color.Transparent
        Me.opt不足土購入土.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt不足土購入土.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt不足土購入土.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt不足土購入土.Location = New System.Drawing.Point(72, 36)
        Me.opt不足土購入土.Name = "opt不足土購入土"
        Me.opt不足土購入土.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt不足土購入土.Size = New System.Drawing.Size(120, 16)
        Me.opt不足土購入土.TabIndex = 54
        Me.opt不足土購入土.TabStop = True
        Me.opt不足土購入土.Text = "購入土とする(&G)"
        Me.opt不足土購入土.UseVisualStyleBackColor = False
        '
        '_Label_26
        '
        Me._Label_26.AutoSize = True
        Me._Label_26.BackColor = System.Drawing.Color.Transparent
        Me._Label_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_26.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_26.Location = New System.Drawing.Point(4, 20)
        Me._Label_26.Name = "_Label_26"
        Me._Label_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_26.Size = New System.Drawing.Size(53, 12)
        Me._Label_26.TabIndex = 85
        Me._Label_26.Text = "不足土は"
        '
        '_Label_28
        '
        Me._Label_28.AutoSize = True
        Me._Label_28.BackColor = System.Drawing.Color.Transparent
        Me._Label_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_28.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_28.Location = New System.Drawing.Point(188, 64)
        Me._Label_28.Name = "_Label_28"
        Me._Label_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_28.Size = New System.Drawing.Size(19, 12)
        Me._Label_28.TabIndex = 83
        Me._Label_28.Text = "km"
        '
        '_Label_27
        '
        Me._Label_27.AutoSize = True
        Me._Label_27.BackColor = System.Drawing.Color.Transparent
        Me._Label_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_27.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_27.Location = New System.Drawing.Point(4, 88)
        Me._Label_27.Name = "_Label_27"
        Me._Label_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_27.Size = New System.Drawing.Size(62, 12)
        Me._Label_27.TabIndex = 57
        Me._Label_27.Text = "コメント(&K)："
        Me._Label_27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VScroll_Renamed
        '
        Me.VScroll_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll_Renamed.LargeChange = 1
        Me.VScroll_Renamed.Location = New System.Drawing.Point(758, 147)
        Me.VScroll_Renamed.Maximum = 1
        Me.VScroll_Renamed.Name = "VScroll_Renamed"
        Me.VScroll_Renamed.Size = New System.Drawing.Size(18, 108)
        Me.VScroll_Renamed.TabIndex = 44
        Me.VScroll_Renamed.TabStop = True
        '
        'grp全般
        '
        Me.grp全般.BackColor = System.Drawing.Color.Transparent
        Me.grp全般.Controls.Add(Me.GroupBox1)
        Me.grp全般.Controls.Add(Me.Panel4)
        Me.grp全般.Controls.Add(Me.Panel2)
        Me.grp全般.Controls.Add(Me.Label13)
        Me.grp全般.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp全般.Location = New System.Drawing.Point(6, 66)
        Me.grp全般.Name = "grp全般"
        Me.grp全般.Padding = New System.Windows.Forms.Padding(0)
        Me.grp全般.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp全般.Size = New System.Drawing.Size(752, 68)
        Me.grp全般.TabIndex = 2
        Me.grp全般.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Location = New System.Drawing.Point(205, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(305, 68)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.opt土積調査計算_する)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.opt土積調査計算_しない)
        Me.Panel3.Controls.Add(Me._Label_30)
        Me.Panel3.Location = New System.Drawing.Point(5, 21)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(296, 42)
        Me.Panel3.TabIndex = 5
        Me.Panel3.TabStop = True
        '
        'opt土積調査計算_する
        '
        Me.opt土積調査計算_する.BackColor = System.Drawing.Color.Transparent
        Me.opt土積調査計算_する.Checked = True
        Me.opt土積調査計算_する.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt土積調査計算_する.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt土積調査計算_する.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt土積調査計算_する.Location = New System.Drawing.Point(219, 0)
        Me.opt土積調査計算_する.Name = "opt土積調査計算_する"
        Me.opt土積調査計算_する.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt土積調査計算_する.Size = New System.Drawing.Size(74, 18)
        Me.opt土積調査計算_する.TabIndex = 8
        Me.opt土積調査計算_する.TabStop = True
        Me.opt土積調査計算_する.Text = "する  (&F)"
        Me.opt土積調査計算_する.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "★"
        '
        'opt土積調査計算_しない
        '
        Me.opt土積調査計算_しない.BackColor = System.Drawing.Color.Transparent
        Me.opt土積調査計算_しない.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt土積調査計算_しない.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt土積調査計算_しない.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt土積調査計算_しない.Location = New System.Drawing.Point(219, 22)
        Me.opt土積調査計算_しない.Name = "opt土積調査計算_しない"
        Me.opt土積調査計算_しない.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt土積調査計算_しない.Size = New System.Drawing.Size(74, 18)
        Me.opt土積調査計算_しない.TabIndex = 9
        Me.opt土積調査計算_しない.TabStop = True
        Me.opt土積調査計算_しない.Text = "しない(&S)"
        Me.opt土積調査計算_しない.UseVisualStyleBackColor = False
        '
        '_Label_30
        '
        Me._Label_30.AutoSize = True
        Me._Label_30.BackColor = System.Drawing.Color.Transparent
        Me._Label_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_30.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_30.ForeColor = System.Drawing.Color.Black
        Me._Label_30.Location = New System.Drawing.Point(19, 3)
        Me._Label_30.Name = "_Label_30"
        Me._Label_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_30.Size = New System.Drawing.Size(189, 12)
        Me._Label_30.TabIndex = 90
        Me._Label_30.Text = "土積調書計算（マスカーブ）まで実行"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.opt発生量入力_する)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.opt発生量入力_しない)
        Me.Panel4.Controls.Add(Me._Label_22)
        Me.Panel4.Location = New System.Drawing.Point(512, 21)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(236, 42)
        Me.Panel4.TabIndex = 6
        Me.Panel4.TabStop = True
        '
        'opt発生量入力_する
        '
        Me.opt発生量入力_する.BackColor = System.Drawing.Color.Transparent
        Me.opt発生量入力_する.Checked = True
        Me.opt発生量入力_する.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt発生量入力_する.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt発生量入力_する.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt発生量入力_する.Location = New System.Drawing.Point(158, 0)
        Me.opt発生量入力_する.Name = "opt発生量入力_する"
        Me.opt発生量入力_する.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt発生量入力_する.Size = New System.Drawing.Size(73, 18)
        Me.opt発生量入力_する.TabIndex = 11
        Me.opt発生量入力_する.TabStop = True
        Me.opt発生量入力_する.Text = "する  (&E)"
        Me.opt発生量入力_する.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "★"
        '
        'opt発生量入力_しない
        '
        Me.opt発生量入力_しない.BackColor = System.Drawing.Color.Transparent
        Me.opt発生量入力_しない.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt発生量入力_しない.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt発生量入力_しない.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt発生量入力_しない.Location = New System.Drawing.Point(158, 22)
        Me.opt発生量入力_しない.Name = "opt発生量入力_しない"
        Me.opt発生量入力_しない.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt発生量入力_しない.Size = New System.Drawing.Size(73, 18)
        Me.opt発生量入力_しない.TabIndex = 12
        Me.opt発生量入力_しない.TabStop = True
        Me.opt発生量入力_しない.Text = "しない(&D)"
        Me.opt発生量入力_しない.UseVisualStyleBackColor = False
        '
        '_Label_22
        '
        Me._Label_22.AutoSize = True
        Me._Label_22.BackColor = System.Drawing.Color.Transparent
        Me._Label_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_22.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_22.Location = New System.Drawing.Point(20, 3)
        Me._Label_22.Name = "_Label_22"
        Me._Label_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_22.Size = New System.Drawing.Size(129, 12)
        Me._Label_22.TabIndex = 89
        Me._Label_22.Text = "切土・盛土発生量入力を"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.opt偏心距離_考慮する)
        Me.Panel2.Controls.Add(Me.opt偏心距離_考慮しない)
        Me.Panel2.Controls.Add(Me._Label_37)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(4, 21)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 42)
        Me.Panel2.TabIndex = 3
        Me.Panel2.TabStop = True
        '
        'opt偏心距離_考慮する
        '
        Me.opt偏心距離_考慮する.BackColor = System.Drawing.Color.Transparent
        Me.opt偏心距離_考慮する.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt偏心距離_考慮する.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt偏心距離_考慮する.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt偏心距離_考慮する.Location = New System.Drawing.Point(94, 22)
        Me.opt偏心距離_考慮する.Name = "opt偏心距離_考慮する"
        Me.opt偏心距離_考慮する.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt偏心距離_考慮する.Size = New System.Drawing.Size(97, 18)
        Me.opt偏心距離_考慮する.TabIndex = 5
        Me.opt偏心距離_考慮する.TabStop = True
        Me.opt偏心距離_考慮する.Text = "考慮する  (&Q)"
        Me.opt偏心距離_考慮する.UseVisualStyleBackColor = False
        '
        'opt偏心距離_考慮しない
        '
        Me.opt偏心距離_考慮しない.BackColor = System.Drawing.Color.Transparent
        Me.opt偏心距離_考慮しない.Checked = True
        Me.opt偏心距離_考慮しない.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt偏心距離_考慮しない.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt偏心距離_考慮しない.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt偏心距離_考慮しない.Location = New System.Drawing.Point(94, 0)
        Me.opt偏心距離_考慮しない.Name = "opt偏心距離_考慮しない"
        Me.opt偏心距離_考慮しない.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt偏心距離_考慮しない.Size = New System.Drawing.Size(97, 18)
        Me.opt偏心距離_考慮しない.TabIndex = 4
        Me.opt偏心距離_考慮しない.TabStop = True
        Me.opt偏心距離_考慮しない.Text = "考慮しない(&A)"
        Me.opt偏心距離_考慮しない.UseVisualStyleBackColor = False
        '
        '_Label_37
        '
        Me._Label_37.AutoSize = True
        Me._Label_37.BackColor = System.Drawing.Color.Transparent
        Me._Label_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_37.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_37.ForeColor = System.Drawing.Color.Black
        Me._Label_37.Location = New System.Drawing.Point(25, 3)
        Me._Label_37.Name = "_Label_37"
        Me._Label_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_37.Size = New System.Drawing.Size(63, 12)
        Me._Label_37.TabIndex = 91
        Me._Label_37.Text = "偏心距離を"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(8, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 115
        Me.Label3.Text = "★"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Blue
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(7, -1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 18)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "全　般"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp盛土条件
        '
        Me.grp盛土条件.BackColor = System.Drawing.Color.Transparent
        Me.grp盛土条件.Controls.Add(Me.opt転圧工法しない)
        Me.grp盛土条件.Controls.Add(Me.opt転圧工法する)
        Me.grp盛土条件.Controls.Add(Me.Label14)
        Me.grp盛土条件.Controls.Add(Me.txt横断流用)
        Me.grp盛土条件.Controls.Add(Me.Label11)
        Me.grp盛土条件.Controls.Add(Me.txt縦断流用)
        Me.grp盛土条件.Controls.Add(Me.Label10)
        Me.grp盛土条件.Controls.Add(Me.Label7)
        Me.grp盛土条件.Controls.Add(Me.Label6)
        Me.grp盛土条件.Controls.Add(Me.Label4)
        Me.grp盛土条件.Controls.Add(Me.btn優先順位)
        Me.grp盛土条件.Controls.Add(Me.cbo土質流用優先方式)
        Me.grp盛土条件.Controls.Add(Me.grp土質流用)
        Me.grp盛土条件.Controls.Add(Me._Frame_3)
        Me.grp盛土条件.Controls.Add(Me._Label_15)
        Me.grp盛土条件.Controls.Add(Me._Label_14)
        Me.grp盛土条件.Controls.Add(Me._Label_19)
        Me.grp盛土条件.Controls.Add(Me._Label_18)
        Me.grp盛土条件.Controls.Add(Me._Label_17)
        Me.grp盛土条件.Controls.Add(Me._Label_38)
        Me.grp盛土条件.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp盛土条件.Location = New System.Drawing.Point(6, 140)
        Me.grp盛土条件.Name = "grp盛土条件"
        Me.grp盛土条件.Padding = New System.Windows.Forms.Padding(0)
        Me.grp盛土条件.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp盛土条件.Size = New System.Drawing.Size(400, 341)
        Me.grp盛土条件.TabIndex = 7
        Me.grp盛土条件.TabStop = False
        '
        'opt転圧工法しない
        '
        Me.opt転圧工法しない.AutoSize = True
        Me.opt転圧工法しない.Location = New System.Drawing.Point(318, 259)
        Me.opt転圧工法しない.Name = "opt転圧工法しない"
        Me.opt転圧工法しない.Size = New System.Drawing.Size(52, 16)
        Me.opt転圧工法しない.TabIndex = 126
        Me.opt転圧工法しない.Text = "しない"
        Me.opt転圧工法しない.UseVisualStyleBackColor = True
        Me.opt転圧工法しない.Visible = False
        '
        'opt転圧工法する
        '
        Me.opt転圧工法する.AutoSize = True
        Me.opt転圧工法する.Checked = True
        Me.opt転圧工法する.Location = New System.Drawing.Point(318, 245)
        Me.opt転圧工法する.Name = "opt転圧工法する"
        Me.opt転圧工法する.Size = New System.Drawing.Size(42, 16)
        Me.opt転圧工法する.TabIndex = 125
        Me.opt転圧工法する.TabStop = True
        Me.opt転圧工法する.Text = "する"
        Me.opt転圧工法する.UseVisualStyleBackColor = True
        Me.opt転圧工法する.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Blue
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(6, -2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 18)
        Me.Label14.TabIndex = 118
        Me.Label14.Text = "盛土条件"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt横断流用
        '
        Me.txt横断流用.Location = New System.Drawing.Point(248, 312)
        Me.txt横断流用.Name = "txt横断流用"
        Me.txt横断流用.Size = New System.Drawing.Size(41, 19)
        Me.txt横断流用.TabIndex = 36
        Me.txt横断流用.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(21, 317)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(222, 12)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "ブルドーザの平均運搬距離(横断流用)(&H)："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt縦断流用
        '
        Me.txt縦断流用.Location = New System.Drawing.Point(248, 285)
        Me.txt縦断流用.Name = "txt縦断流用"
        Me.txt縦断流用.Size = New System.Drawing.Size(41, 19)
        Me.txt縦断流用.TabIndex = 34
        Me.txt縦断流用.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(21, 287)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(220, 12)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "ブルドーザの最大運搬距離(縦断流用)(&Z)："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(5, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 121
        Me.Label7.Text = "★"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(5, 318)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 120
        Me.Label6.Text = "★"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(99, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 118
        Me.Label4.Text = "★"
        '
        'btn優先順位
        '
        Me.btn優先順位.BackColor = System.Drawing.SystemColors.Control
        Me.btn優先順位.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn優先順位.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn優先順位.Location = New System.Drawing.Point(118, 17)
        Me.btn優先順位.Name = "btn優先順位"
        Me.btn優先順位.Size = New System.Drawing.Size(191, 27)
        Me.btn優先順位.TabIndex = 10
        Me.btn優先順位.Text = "土質流用優先順位設定(&X)"
        Me.btn優先順位.UseVisualStyleBackColor = True
        '
        'cbo土質流用優先方式
        '
        Me.cbo土質流用優先方式.BackColor = System.Drawing.Color.White
        Me.cbo土質流用優先方式.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo土質流用優先方式.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo土質流用優先方式.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo土質流用優先方式.ForeColor = System.Drawing.Color.Black
        Me.cbo土質流用優先方式.Items.AddRange(New Object() {"経済性優先順位", "ﾕｰｻﾞｰ優先順位"})
        Me.cbo土質流用優先方式.Location = New System.Drawing.Point(273, 15)
        Me.cbo土質流用優先方式.Name = "cbo土質流用優先方式"
        Me.cbo土質流用優先方式.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo土質流用優先方式.Size = New System.Drawing.Size(124, 20)
        Me.cbo土質流用優先方式.TabIndex = 9
        Me.cbo土質流用優先方式.Visible = False
        '
        'grp土質流用
        '
        Me.grp土質流用.BackColor = System.Drawing.Color.Transparent
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_6)
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_5)
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_4)
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_3)
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_2)
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_1)
        Me.grp土質流用.Controls.Add(Me.lbl土質流用優先順位_0)
        Me.grp土質流用.Controls.Add(Me.grp_6)
        Me.grp土質流用.Controls.Add(Me.grp_5)
        Me.grp土質流用.Controls.Add(Me.grp_4)
        Me.grp土質流用.Controls.Add(Me.grp_3)
        Me.grp土質流用.Controls.Add(Me.grp_2)
        Me.grp土質流用.Controls.Add(Me.grp_1)
        Me.grp土質流用.Controls.Add(Me.grp_0)
        Me.grp土質流用.Controls.Add(Me.Label15)
        Me.grp土質流用.Controls.Add(Me._Label_13)
        Me.grp土質流用.Controls.Add(Me._Label_12)
        Me.grp土質流用.Controls.Add(Me._Label_0)
        Me.grp土質流用.Controls.Add(Me._Label_1)
        Me.grp土質流用.Controls.Add(Me._Label_2)
        Me.grp土質流用.Controls.Add(Me._Label_3)
        Me.grp土質流用.Controls.Add(Me._Label_4)
        Me.grp土質流用.Controls.Add(Me._Label_5)
        Me.grp土質流用.Controls.Add(Me._Label_6)
        Me.grp土質流用.Controls.Add(Me._Label_10)
        Me.grp土質流用.Controls.Add(Me._Label_11)
        Me.grp土質流用.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp土質流用.Location = New System.Drawing.Point(23, 46)
        Me.grp土質流用.Name = "grp土質流用"
        Me.grp土質流用.Padding = New System.Windows.Forms.Padding(0)
        Me.grp土質流用.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp土質流用.Size = New System.Drawing.Size(361, 195)
        Me.grp土質流用.TabIndex = 11
        Me.grp土質流用.TabStop = False
        '
        'lbl土質流用優先順位_6
        '
        Me.lbl土質流用優先順位_6.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_6.Location = New System.Drawing.Point(66, 166)
        Me.lbl土質流用優先順位_6.Name = "lbl土質流用優先順位_6"
        Me.lbl土質流用優先順位_6.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_6.TabIndex = 31
        Me.lbl土質流用優先順位_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl土質流用優先順位_5
        '
        Me.lbl土質流用優先順位_5.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_5.Location = New System.Drawing.Point(66, 146)
        Me.lbl土質流用優先順位_5.Name = "lbl土質流用優先順位_5"
        Me.lbl土質流用優先順位_5.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_5.TabIndex = 28
        Me.lbl土質流用優先順位_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl土質流用優先順位_4
        '
        Me.lbl土質流用優先順位_4.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_4.Location = New System.Drawing.Point(66, 126)
        Me.lbl土質流用優先順位_4.Name = "lbl土質流用優先順位_4"
        Me.lbl土質流用優先順位_4.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_4.TabIndex = 25
        Me.lbl土質流用優先順位_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl土質流用優先順位_3
        '
        Me.lbl土質流用優先順位_3.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_3.Location = New System.Drawing.Point(66, 106)
        Me.lbl土質流用優先順位_3.Name = "lbl土質流用優先順位_3"
        Me.lbl土質流用優先順位_3.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_3.TabIndex = 22
        Me.lbl土質流用優先順位_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl土質流用優先順位_2
        '
        Me.lbl土質流用優先順位_2.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_2.Location = New System.Drawing.Point(66, 86)
        Me.lbl土質流用優先順位_2.Name = "lbl土質流用優先順位_2"
        Me.lbl土質流用優先順位_2.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_2.TabIndex = 19
        Me.lbl土質流用優先順位_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl土質流用優先順位_1
        '
        Me.lbl土質流用優先順位_1.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_1.Location = New System.Drawing.Point(66, 66)
        Me.lbl土質流用優先順位_1.Name = "lbl土質流用優先順位_1"
        Me.lbl土質流用優先順位_1.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_1.TabIndex = 16
        Me.lbl土質流用優先順位_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl土質流用優先順位_0
        '
        Me.lbl土質流用優先順位_0.BackColor = System.Drawing.SystemColors.Control
        Me.lbl土質流用優先順位_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質流用優先順位_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl土質流用優先順位_0.Location = New System.Drawing.Point(66, 46)
        Me.lbl土質流用優先順位_0.Name = "lbl土質流用優先順位_0"
        Me.lbl土質流用優先順位_0.Size = New System.Drawing.Size(150, 19)
        Me.lbl土質流用優先順位_0.TabIndex = 13
        Me.lbl土質流用優先順位_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grp_6
        '
        Me.grp_6.BackColor = System.Drawing.Color.Transparent
        Me.grp_6.Controls.Add(Me.opt_流用する_6)
        Me.grp_6.Controls.Add(Me.opt_流用しない_6)
        Me.grp_6.Enabled = False
        Me.grp_6.Location = New System.Drawing.Point(238, 166)
        Me.grp_6.Name = "grp_6"
        Me.grp_6.Size = New System.Drawing.Size(60, 19)
        Me.grp_6.TabIndex = 32
        Me.grp_6.TabStop = True
        '
        'opt_流用する_6
        '
        Me.opt_流用する_6.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_6.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_6.Name = "opt_流用する_6"
        Me.opt_流用する_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_6.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用する_6.TabIndex = 23
        Me.opt_流用する_6.TabStop = True
        Me.opt_流用する_6.Text = "(&7)"
        Me.opt_流用する_6.UseVisualStyleBackColor = False
        '
        'opt_流用しない_6
        '
        Me.opt_流用しない_6.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_6.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_6.Name = "opt_流用しない_6"
        Me.opt_流用しない_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_6.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用しない_6.TabIndex = 24
        Me.opt_流用しない_6.TabStop = True
        Me.opt_流用しない_6.Text = "(&7)"
        Me.opt_流用しない_6.UseVisualStyleBackColor = False
        '
        'grp_5
        '
        Me.grp_5.BackColor = System.Drawing.Color.Transparent
        Me.grp_5.Controls.Add(Me.opt_流用する_5)
        Me.grp_5.Controls.Add(Me.opt_流用しない_5)
        Me.grp_5.Enabled = False
        Me.grp_5.Location = New System.Drawing.Point(238, 146)
        Me.grp_5.Name = "grp_5"
        Me.grp_5.Size = New System.Drawing.Size(60, 19)
        Me.grp_5.TabIndex = 29
        Me.grp_5.TabStop = True
        '
        'opt_流用する_5
        '
        Me.opt_流用する_5.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_5.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_5.Name = "opt_流用する_5"
        Me.opt_流用する_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_5.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用する_5.TabIndex = 21
        Me.opt_流用する_5.TabStop = True
        Me.opt_流用する_5.Text = "(&6)"
        Me.opt_流用する_5.UseVisualStyleBackColor = False
        '
        'opt_流用しない_5
        '
        Me.opt_流用しない_5.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_5.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_5.Name = "opt_流用しない_5"
        Me.opt_流用しない_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_5.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用しない_5.TabIndex = 22
        Me.opt_流用しない_5.TabStop = True
        Me.opt_流用しない_5.Text = "(&6)"
        Me.opt_流用しない_5.UseVisualStyleBackColor = False
        '
        'grp_4
        '
        Me.grp_4.BackColor = System.Drawing.Color.Transparent
        Me.grp_4.Controls.Add(Me.opt_流用する_4)
        Me.grp_4.Controls.Add(Me.opt_流用しない_4)
        Me.grp_4.Enabled = False
        Me.grp_4.Location = New System.Drawing.Point(238, 126)
        Me.grp_4.Name = "grp_4"
        Me.grp_4.Size = New System.Drawing.Size(60, 19)
        Me.grp_4.TabIndex = 26
        Me.grp_4.TabStop = True
        '
        'opt_流用する_4
        '
        Me.opt_流用する_4.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_4.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_4.Name = "opt_流用する_4"
        Me.opt_流用する_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_4.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用する_4.TabIndex = 19
        Me.opt_流用する_4.TabStop = True
        Me.opt_流用する_4.Text = "(&5)"
        Me.opt_流用する_4.UseVisualStyleBackColor = False
        '
        'opt_流用しない_4
        '
        Me.opt_流用しない_4.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_4.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_4.Name = "opt_流用しない_4"
        Me.opt_流用しない_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_4.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用しない_4.TabIndex = 20
        Me.opt_流用しない_4.TabStop = True
        Me.opt_流用しない_4.Text = "(&5)"
        Me.opt_流用しない_4.UseVisualStyleBackColor = False
        '
        'grp_3
        '
        Me.grp_3.BackColor = System.Drawing.Color.Transparent
        Me.grp_3.Controls.Add(Me.opt_流用する_3)
        Me.grp_3.Controls.Add(Me.opt_流用しない_3)
        Me.grp_3.Enabled = False
        Me.grp_3.Location = New System.Drawing.Point(238, 106)
        Me.grp_3.Name = "grp_3"
        Me.grp_3.Size = New System.Drawing.Size(60, 19)
        Me.grp_3.TabIndex = 23
        Me.grp_3.TabStop = True
        '
        'opt_流用する_3
        '
        Me.opt_流用する_3.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_3.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_3.Name = "opt_流用する_3"
        Me.opt_流用する_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_3.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用する_3.TabIndex = 17
        Me.opt_流用する_3.TabStop = True
        Me.opt_流用する_3.Text = "(&4)"
        Me.opt_流用する_3.UseVisualStyleBackColor = False
        '
        'opt_流用しない_3
        '
        Me.opt_流用しない_3.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_3.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_3.Name = "opt_流用しない_3"
        Me.opt_流用しない_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_3.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用しない_3.TabIndex = 18
        Me.opt_流用しない_3.TabStop = True
        Me.opt_流用しない_3.Text = "(&4)"
        Me.opt_流用しない_3.UseVisualStyleBackColor = False
        '
        'grp_2
        '
        Me.grp_2.BackColor = System.Drawing.Color.Transparent
        Me.grp_2.Controls.Add(Me.opt_流用する_2)
        Me.grp_2.Controls.Add(Me.opt_流用しない_2)
        Me.grp_2.Enabled = False
        Me.grp_2.Location = New System.Drawing.Point(238, 86)
        Me.grp_2.Name = "grp_2"
        Me.grp_2.Size = New System.Drawing.Size(60, 19)
        Me.grp_2.TabIndex = 20
        Me.grp_2.TabStop = True
        '
        'opt_流用する_2
        '
        Me.opt_流用する_2.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_2.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_2.Name = "opt_流用する_2"
        Me.opt_流用する_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_2.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用する_2.TabIndex = 15
        Me.opt_流用する_2.TabStop = True
        Me.opt_流用する_2.Text = "(&3)"
        Me.opt_流用する_2.UseVisualStyleBackColor = False
        '
        'opt_流用しない_2
        '
        Me.opt_流用しない_2.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_2.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_2.Name = "opt_流用しない_2"
        Me.opt_流用しない_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_2.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用しない_2.TabIndex = 16
        Me.opt_流用しない_2.TabStop = True
        Me.opt_流用しない_2.Text = "(&3)"
        Me.opt_流用しない_2.UseVisualStyleBackColor = False
        '
        'grp_1
        '
        Me.grp_1.BackColor = System.Drawing.Color.Transparent
        Me.grp_1.Controls.Add(Me.opt_流用する_1)
        Me.grp_1.Controls.Add(Me.opt_流用しない_1)
        Me.grp_1.Enabled = False
        Me.grp_1.Location = New System.Drawing.Point(238, 66)
        Me.grp_1.Name = "grp_1"
        Me.grp_1.Size = New System.Drawing.Size(60, 19)
        Me.grp_1.TabIndex = 17
        Me.grp_1.TabStop = True
        '
        'opt_流用する_1
        '
        Me.opt_流用する_1.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_1.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_1.Name = "opt_流用する_1"
        Me.opt_流用する_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_1.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用する_1.TabIndex = 13
        Me.opt_流用する_1.TabStop = True
        Me.opt_流用する_1.Text = "(&2)"
        Me.opt_流用する_1.UseVisualStyleBackColor = False
        '
        'opt_流用しない_1
        '
        Me.opt_流用しない_1.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_1.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_1.Name = "opt_流用しない_1"
        Me.opt_流用しない_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_1.Size = New System.Drawing.Size(16, 20)
        Me.opt_流用しない_1.TabIndex = 14
        Me.opt_流用しない_1.TabStop = True
        Me.opt_流用しない_1.Text = "(&2)"
        Me.opt_流用しない_1.UseVisualStyleBackColor = False
        '
        'grp_0
        '
        Me.grp_0.BackColor = System.Drawing.Color.Transparent
        Me.grp_0.Controls.Add(Me.opt_流用しない_0)
        Me.grp_0.Controls.Add(Me.opt_流用する_0)
        Me.grp_0.Enabled = False
        Me.grp_0.Location = New System.Drawing.Point(238, 46)
        Me.grp_0.Name = "grp_0"
        Me.grp_0.Size = New System.Drawing.Size(60, 19)
        Me.grp_0.TabIndex = 14
        Me.grp_0.TabStop = True
        '
        'opt_流用しない_0
        '
        Me.opt_流用しない_0.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用しない_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用しない_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用しない_0.Location = New System.Drawing.Point(43, 1)
        Me.opt_流用しない_0.Name = "opt_流用しない_0"
        Me.opt_流用しない_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用しない_0.Size = New System.Drawing.Size(16, 18)
        Me.opt_流用しない_0.TabIndex = 12
        Me.opt_流用しない_0.TabStop = True
        Me.opt_流用しない_0.Text = "(&1)"
        Me.opt_流用しない_0.UseVisualStyleBackColor = False
        '
        'opt_流用する_0
        '
        Me.opt_流用する_0.BackColor = System.Drawing.Color.Transparent
        Me.opt_流用する_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_流用する_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.opt_流用する_0.Location = New System.Drawing.Point(3, 1)
        Me.opt_流用する_0.Name = "opt_流用する_0"
        Me.opt_流用する_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_流用する_0.Size = New System.Drawing.Size(16, 18)
        Me.opt_流用する_0.TabIndex = 19
        Me.opt_流用する_0.TabStop = True
        Me.opt_流用する_0.Text = "(&1)"
        Me.opt_流用する_0.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Blue
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(6, -2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 18)
        Me.Label15.TabIndex = 125
        Me.Label15.Text = "土質流用"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label_13
        '
        Me._Label_13.AutoSize = True
        Me._Label_13.BackColor = System.Drawing.Color.Transparent
        Me._Label_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_13.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_13.ForeColor = System.Drawing.Color.Black
        Me._Label_13.Location = New System.Drawing.Point(250, 14)
        Me._Label_13.Name = "_Label_13"
        Me._Label_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_13.Size = New System.Drawing.Size(37, 12)
        Me._Label_13.TabIndex = 78
        Me._Label_13.Text = "流  用"
        '
        '_Label_12
        '
        Me._Label_12.AutoSize = True
        Me._Label_12.BackColor = System.Drawing.Color.Transparent
        Me._Label_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_12.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_12.ForeColor = System.Drawing.Color.Black
        Me._Label_12.Location = New System.Drawing.Point(90, 24)
        Me._Label_12.Name = "_Label_12"
        Me._Label_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_12.Size = New System.Drawing.Size(101, 12)
        Me._Label_12.TabIndex = 77
        Me._Label_12.Text = "土質流用優先順位"
        '
        '_Label_0
        '
        Me._Label_0.AutoSize = True
        Me._Label_0.BackColor = System.Drawing.Color.Transparent
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_0.Location = New System.Drawing.Point(52, 50)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(11, 12)
        Me._Label_0.TabIndex = 12
        Me._Label_0.Text = "&1"
        '
        '_Label_1
        '
        Me._Label_1.AutoSize = True
        Me._Label_1.BackColor = System.Drawing.Color.Transparent
        Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_1.Location = New System.Drawing.Point(52, 70)
        Me._Label_1.Name = "_Label_1"
        Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_1.Size = New System.Drawing.Size(11, 12)
        Me._Label_1.TabIndex = 15
        Me._Label_1.Text = "&2"
        '
        '_Label_2
        '
        Me._Label_2.AutoSize = True
        Me._Label_2.BackColor = System.Drawing.Color.Transparent
        Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_2.Location = New System.Drawing.Point(52, 90)
        Me._Label_2.Name = "_Label_2"
        Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_2.Size = New System.Drawing.Size(11, 12)
        Me._Label_2.TabIndex = 18
        Me._Label_2.Text = "&3"
        '
        '_Label_3
        '
        Me._Label_3.AutoSize = True
        Me._Label_3.BackColor = System.Drawing.Color.Transparent
        Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_3.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_3.Location = New System.Drawing.Point(52, 110)
        Me._Label_3.Name = "_Label_3"
        Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_3.Size = New System.Drawing.Size(11, 12)
        Me._Label_3.TabIndex = 21
        Me._Label_3.Text = "&4"
        '
        '_Label_4
        '
        Me._Label_4.AutoSize = True
        Me._Label_4.BackColor = System.Drawing.Color.Transparent
        Me._Label_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_4.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_4.Location = New System.Drawing.Point(52, 130)
        Me._Label_4.Name = "_Label_4"
        Me._Label_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_4.Size = New System.Drawing.Size(11, 12)
        Me._Label_4.TabIndex = 24
        Me._Label_4.Text = "&5"
        '
        '_Label_5
        '
        Me._Label_5.AutoSize = True
        Me._Label_5.BackColor = System.Drawing.Color.Transparent
        Me._Label_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_5.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_5.Location = New System.Drawing.Point(52, 150)
        Me._Label_5.Name = "_Label_5"
        Me._Label_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_5.Size = New System.Drawing.Size(11, 12)
        Me._Label_5.TabIndex = 27
        Me._Label_5.Text = "&6"
        '
        '_Label_6
        '
        Me._Label_6.AutoSize = True
        Me._Label_6.BackColor = System.Drawing.Color.Transparent
        Me._Label_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_6.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_6.Location = New System.Drawing.Point(52, 170)
        Me._Label_6.Name = "_Label_6"
        Me._Label_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_6.Size = New System.Drawing.Size(11, 12)
        Me._Label_6.TabIndex = 30
        Me._Label_6.Text = "&7"
        '
        '_Label_10
        '
        Me._Label_10.AutoSize = True
        Me._Label_10.BackColor = System.Drawing.Color.Transparent
        Me._Label_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_10.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_10.Location = New System.Drawing.Point(233, 31)
        Me._Label_10.Name = "_Label_10"
        Me._Label_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_10.Size = New System.Drawing.Size(27, 12)
        Me._Label_10.TabIndex = 72
        Me._Label_10.Text = "する"
        '
        '_Label_11
        '
        Me._Label_11.AutoSize = True
        Me._Label_11.BackColor = System.Drawing.Color.Transparent
        Me._Label_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_11.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_11.Location = New System.Drawing.Point(272, 31)
        Me._Label_11.Name = "_Label_11"
        Me._Label_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_11.Size = New System.Drawing.Size(36, 12)
        Me._Label_11.TabIndex = 71
        Me._Label_11.Text = "しない"
        '
        '_Frame_3
        '
        Me._Frame_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._Frame_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_3.Location = New System.Drawing.Point(8, 342)
        Me._Frame_3.Name = "_Frame_3"
        Me._Frame_3.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_3.Size = New System.Drawing.Size(349, 45)
        Me._Frame_3.TabIndex = 73
        Me._Frame_3.TabStop = False
        Me._Frame_3.Text = "敷外盛土の工法"
        Me._Frame_3.Visible = False
        '
        '_Label_15
        '
        Me._Label_15.BackColor = System.Drawing.Color.Transparent
        Me._Label_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_15.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_15.Location = New System.Drawing.Point(246, 254)
        Me._Label_15.Name = "_Label_15"
        Me._Label_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_15.Size = New System.Drawing.Size(84, 11)
        Me._Label_15.TabIndex = 94
        Me._Label_15.Text = "地山土量×C"
        '
        '_Label_14
        '
        Me._Label_14.AutoSize = True
        Me._Label_14.BackColor = System.Drawing.Color.Transparent
        Me._Label_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_14.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_14.Location = New System.Drawing.Point(21, 254)
        Me._Label_14.Name = "_Label_14"
        Me._Label_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_14.Size = New System.Drawing.Size(208, 12)
        Me._Label_14.TabIndex = 93
        Me._Label_14.Text = "敷外盛土を路体と同様の転圧工法とする"
        '
        '_Label_19
        '
        Me._Label_19.AutoSize = True
        Me._Label_19.BackColor = System.Drawing.Color.Transparent
        Me._Label_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_19.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_19.ForeColor = System.Drawing.Color.Black
        Me._Label_19.Location = New System.Drawing.Point(292, 318)
        Me._Label_19.Name = "_Label_19"
        Me._Label_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_19.Size = New System.Drawing.Size(13, 12)
        Me._Label_19.TabIndex = 105
        Me._Label_19.Text = "m"
        '
        '_Label_18
        '
        Me._Label_18.BackColor = System.Drawing.Color.Transparent
        Me._Label_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_18.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_18.ForeColor = System.Drawing.Color.Black
        Me._Label_18.Location = New System.Drawing.Point(306, 318)
        Me._Label_18.Name = "_Label_18"
        Me._Label_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_18.Size = New System.Drawing.Size(67, 16)
        Me._Label_18.TabIndex = 104
        Me._Label_18.Text = "（標準仕様）"
        '
        '_Label_17
        '
        Me._Label_17.BackColor = System.Drawing.Color.Transparent
        Me._Label_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_17.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_17.ForeColor = System.Drawing.Color.Black
        Me._Label_17.Location = New System.Drawing.Point(306, 290)
        Me._Label_17.Name = "_Label_17"
        Me._Label_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_17.Size = New System.Drawing.Size(67, 16)
        Me._Label_17.TabIndex = 103
        Me._Label_17.Text = "（標準仕様）"
        '
        '_Label_38
        '
        Me._Label_38.AutoSize = True
        Me._Label_38.BackColor = System.Drawing.Color.Transparent
        Me._Label_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_38.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_38.ForeColor = System.Drawing.Color.Black
        Me._Label_38.Location = New System.Drawing.Point(292, 290)
        Me._Label_38.Name = "_Label_38"
        Me._Label_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_38.Size = New System.Drawing.Size(13, 12)
        Me._Label_38.TabIndex = 92
        Me._Label_38.Text = "m"
        '
        'grp残土条件_1
        '
        Me.grp残土条件_1.BackColor = System.Drawing.Color.Transparent
        Me.grp残土条件_1.Controls.Add(Me.Label16)
        Me.grp残土条件_1.Controls.Add(Me.txt残土条件_コメント1)
        Me.grp残土条件_1.Controls.Add(Me.txt残土運搬距離1)
        Me.grp残土条件_1.Controls.Add(Me.txt第一捨土指定場所)
        Me.grp残土条件_1.Controls.Add(Me.Label9)
        Me.grp残土条件_1.Controls.Add(Me.Label8)
        Me.grp残土条件_1.Controls.Add(Me._Label_7)
        Me.grp残土条件_1.Controls.Add(Me._Label_20)
        Me.grp残土条件_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp残土条件_1.Location = New System.Drawing.Point(412, 140)
        Me.grp残土条件_1.Name = "grp残土条件_1"
        Me.grp残土条件_1.Padding = New System.Windows.Forms.Padding(0)
        Me.grp残土条件_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp残土条件_1.Size = New System.Drawing.Size(346, 115)
        Me.grp残土条件_1.TabIndex = 37
        Me.grp残土条件_1.TabStop = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Blue
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(6, -2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 18)
        Me.Label16.TabIndex = 131
        Me.Label16.Text = "残土条件"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt残土条件_コメント1
        '
        Me.txt残土条件_コメント1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt残土条件_コメント1.Location = New System.Drawing.Point(72, 66)
        Me.txt残土条件_コメント1.Multiline = True
        Me.txt残土条件_コメント1.Name = "txt残土条件_コメント1"
        Me.txt残土条件_コメント1.Size = New System.Drawing.Size(262, 43)
        Me.txt残土条件_コメント1.TabIndex = 43
        '
        'txt残土運搬距離1
        '
        Me.txt残土運搬距離1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt残土運搬距離1.Location = New System.Drawing.Point(133, 41)
        Me.txt残土運搬距離1.Name = "txt残土運搬距離1"
        Me.txt残土運搬距離1.Size = New System.Drawing.Size(54, 19)
        Me.txt残土運搬距離1.TabIndex = 41
        Me.txt残土運搬距離1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt第一捨土指定場所
        '
        Me.txt第一捨土指定場所.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt第一捨土指定場所.Location = New System.Drawing.Point(133, 17)
        Me.txt第一捨土指定場所.Name = "txt第一捨土指定場所"
        Me.txt第一捨土指定場所.Size = New System.Drawing.Size(201, 19)
        Me.txt第一捨土指定場所.TabIndex = 39
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(4, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(125, 12)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "残土運搬距離(&M)      ："
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(4, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(123, 12)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "第一捨土指定場所(&N)："
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label_7
        '
        Me._Label_7.AutoSize = True
        Me._Label_7.BackColor = System.Drawing.Color.Transparent
        Me._Label_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_7.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_7.Location = New System.Drawing.Point(4, 69)
        Me._Label_7.Name = "_Label_7"
        Me._Label_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_7.Size = New System.Drawing.Size(61, 12)
        Me._Label_7.TabIndex = 42
        Me._Label_7.Text = "コメント(&P)："
        Me._Label_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label_20
        '
        Me._Label_20.AutoSize = True
        Me._Label_20.BackColor = System.Drawing.Color.Transparent
        Me._Label_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_20.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_20.Location = New System.Drawing.Point(189, 47)
        Me._Label_20.Name = "_Label_20"
        Me._Label_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_20.Size = New System.Drawing.Size(19, 12)
        Me._Label_20.TabIndex = 48
        Me._Label_20.Text = "km"
        '
        'grp残土条件_2
        '
        Me.grp残土条件_2.BackColor = System.Drawing.Color.Transparent
        Me.grp残土条件_2.Controls.Add(Me.Label5)
        Me.grp残土条件_2.Controls.Add(Me.txt第二捨土指定場所)
        Me.grp残土条件_2.Controls.Add(Me.Label21)
        Me.grp残土条件_2.Controls.Add(Me.txt残土運搬距離2)
        Me.grp残土条件_2.Controls.Add(Me.Label19)
        Me.grp残土条件_2.Controls.Add(Me.txt残土条件_コメント2)
        Me.grp残土条件_2.Controls.Add(Me.Label20)
        Me.grp残土条件_2.Controls.Add(Me._Label_23)
        Me.grp残土条件_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp残土条件_2.Location = New System.Drawing.Point(412, 140)
        Me.grp残土条件_2.Name = "grp残土条件_2"
        Me.grp残土条件_2.Padding = New System.Windows.Forms.Padding(0)
        Me.grp残土条件_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp残土条件_2.Size = New System.Drawing.Size(346, 115)
        Me.grp残土条件_2.TabIndex = 45
        Me.grp残土条件_2.TabStop = False
        Me.grp残土条件_2.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Blue
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(6, -2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 18)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "残土条件"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt第二捨土指定場所
        '
        Me.txt第二捨土指定場所.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt第二捨土指定場所.Location = New System.Drawing.Point(133, 17)
        Me.txt第二捨土指定場所.Name = "txt第二捨土指定場所"
        Me.txt第二捨土指定場所.Size = New System.Drawing.Size(201, 19)
        Me.txt第二捨土指定場所.TabIndex = 47
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(4, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(123, 12)
        Me.Label21.TabIndex = 46
        Me.Label21.Text = "第二捨土指定場所(&N)："
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt残土運搬距離2
        '
        Me.txt残土運搬距離2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt残土運搬距離2.Location = New System.Drawing.Point(133, 41)
        Me.txt残土運搬距離2.Name = "txt残土運搬距離2"
        Me.txt残土運搬距離2.Size = New System.Drawing.Size(54, 19)
        Me.txt残土運搬距離2.TabIndex = 49
        Me.txt残土運搬距離2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(4, 44)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(125, 12)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "残土運搬距離(&M)      ："
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt残土条件_コメント2
        '
        Me.txt残土条件_コメント2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt残土条件_コメント2.Location = New System.Drawing.Point(72, 66)
        Me.txt残土条件_コメント2.Multiline = True
        Me.txt残土条件_コメント2.Name = "txt残土条件_コメント2"
        Me.txt残土条件_コメント2.Size = New System.Drawing.Size(262, 43)
        Me.txt残土条件_コメント2.TabIndex = 51
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(189, 47)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(21, 13)
        Me.Label20.TabIndex = 128
        Me.Label20.Text = "km"
        '
        '_Label_23
        '
        Me._Label_23.AutoSize = True
        Me._Label_23.BackColor = System.Drawing.Color.Transparent
        Me._Label_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_23.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_23.Location = New System.Drawing.Point(4, 69)
        Me._Label_23.Name = "_Label_23"
        Me._Label_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_23.Size = New System.Drawing.Size(61, 12)
        Me._Label_23.TabIndex = 50
        Me._Label_23.Text = "コメント(&P)："
        Me._Label_23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(541, 452)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 0
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(653, 452)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 1
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'lblタイトル
        '
        Me.lblタイトル.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblタイトル.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblタイトル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblタイトル.ForeColor = System.Drawing.Color.Black
        Me.lblタイトル.Location = New System.Drawing.Point(228, 9)
        Me.lblタイトル.Name = "lblタイトル"
        Me.lblタイトル.Size = New System.Drawing.Size(327, 42)
        Me.lblタイトル.TabIndex = 114
        Me.lblタイトル.Text = "計算及び積算条件の設定"
        Me.lblタイトル.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Red
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(561, 14)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(160, 32)
        Me.lblMode.TabIndex = 116
        Me.lblMode.Text = "○○○○○"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label_31
        '
        Me._Label_31.AutoSize = True
        Me._Label_31.BackColor = System.Drawing.Color.Transparent
        Me._Label_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_31.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_31.ForeColor = System.Drawing.Color.Red
        Me._Label_31.Location = New System.Drawing.Point(44, 5)
        Me._Label_31.Name = "_Label_31"
        Me._Label_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_31.Size = New System.Drawing.Size(128, 12)
        Me._Label_31.TabIndex = 118
        Me._Label_31.Text = "★ 印 は必須入力です。"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me._Label_31)
        Me.Panel1.Location = New System.Drawing.Point(541, 422)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(217, 24)
        Me.Panel1.TabIndex = 119
        '
        'frmCalcCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(784, 490)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grp残土条件_1)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.lblタイトル)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.btn終了)
        Me.Controls.Add(Me.grp不足土条件)
        Me.Controls.Add(Me.grp盛土条件)
        Me.Controls.Add(Me.VScroll_Renamed)
        Me.Controls.Add(Me.grp全般)
        Me.Controls.Add(Me.grp残土条件_2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 164)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalcCondition"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "計算及び積算条件の設定"
        Me.grp不足土条件.ResumeLayout(False)
        Me.grp不足土条件.PerformLayout()
        Me.grp全般.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grp盛土条件.ResumeLayout(False)
        Me.grp盛土条件.PerformLayout()
        Me.grp土質流用.ResumeLayout(False)
        Me.grp土質流用.PerformLayout()
        Me.grp_6.ResumeLayout(False)
        Me.grp_5.ResumeLayout(False)
        Me.grp_4.ResumeLayout(False)
        Me.grp_3.ResumeLayout(False)
        Me.grp_2.ResumeLayout(False)
        Me.grp_1.ResumeLayout(False)
        Me.grp_0.ResumeLayout(False)
        Me.grp残土条件_1.ResumeLayout(False)
        Me.grp残土条件_1.PerformLayout()
        Me.grp残土条件_2.ResumeLayout(False)
        Me.grp残土条件_2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region


End Class
