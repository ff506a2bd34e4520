Partial Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyudanRyuyou))
        Me._Picture1_2 = New System.Windows.Forms.Panel()
        Me.lblSJ = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PicMain = New System.Windows.Forms.PictureBox()
        Me.pnlBtns = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnHidari = New System.Windows.Forms.Button()
        Me.btnMigi = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnInitDsp = New System.Windows.Forms.Button()
        Me.btnRHenko = New System.Windows.Forms.Button()
        Me.btnRCancel = New System.Windows.Forms.Button()
        Me._Label1_17 = New System.Windows.Forms.Label()
        Me._Label1_15 = New System.Windows.Forms.Label()
        Me._Label1_14 = New System.Windows.Forms.Label()
        Me._Label1_13 = New System.Windows.Forms.Label()
        Me._Label1_12 = New System.Windows.Forms.Label()
        Me._Label1_11 = New System.Windows.Forms.Label()
        Me._Label1_10 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._lblryu_7 = New System.Windows.Forms.Label()
        Me._lblryu_6 = New System.Windows.Forms.Label()
        Me._lblryu_5 = New System.Windows.Forms.Label()
        Me._lblryu_4 = New System.Windows.Forms.Label()
        Me._lblryu_3 = New System.Windows.Forms.Label()
        Me._lblryu_2 = New System.Windows.Forms.Label()
        Me._lblryu_1 = New System.Windows.Forms.Label()
        Me._lblryu_0 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.btnRyuyoAllCancel = New System.Windows.Forms.Button()
        Me.btnRL = New System.Windows.Forms.Button()
        Me.btnRR = New System.Windows.Forms.Button()
        Me.btnHani = New System.Windows.Forms.Button()
        Me.btn_prevPage = New System.Windows.Forms.Button()
        Me.btn_nextpage = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Picture1_2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBtns.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Picture1_2
        '
        Me._Picture1_2.BackColor = System.Drawing.Color.Transparent
        Me._Picture1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_2.Controls.Add(Me.lblSJ)
        Me._Picture1_2.Controls.Add(Me.lblTitle)
        Me._Picture1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_2.Dock = System.Windows.Forms.DockStyle.Top
        Me._Picture1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_2.Location = New System.Drawing.Point(0, 0)
        Me._Picture1_2.Name = "_Picture1_2"
        Me._Picture1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_2.Size = New System.Drawing.Size(904, 50)
        Me._Picture1_2.TabIndex = 15
        '
        'lblSJ
        '
        Me.lblSJ.BackColor = System.Drawing.Color.SandyBrown
        Me.lblSJ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSJ.ForeColor = System.Drawing.Color.White
        Me.lblSJ.Location = New System.Drawing.Point(563, 7)
        Me.lblSJ.Name = "lblSJ"
        Me.lblSJ.Size = New System.Drawing.Size(160, 32)
        Me.lblSJ.TabIndex = 50
        Me.lblSJ.Text = "当初設計書"
        Me.lblSJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(344, 2)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(213, 42)
        Me.lblTitle.TabIndex = 49
        Me.lblTitle.Text = "縦断流用設定"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Location = New System.Drawing.Point(0, 352)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(904, 70)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(904, 70)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'PicMain
        '
        Me.PicMain.BackColor = System.Drawing.Color.White
        Me.PicMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicMain.Location = New System.Drawing.Point(0, 50)
        Me.PicMain.Name = "PicMain"
        Me.PicMain.Size = New System.Drawing.Size(904, 302)
        Me.PicMain.TabIndex = 19
        Me.PicMain.TabStop = False
        '
        'pnlBtns
        '
        Me.pnlBtns.BackColor = System.Drawing.Color.Transparent
        Me.pnlBtns.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBtns.Controls.Add(Me.Label1)
        Me.pnlBtns.Controls.Add(Me.btnHidari)
        Me.pnlBtns.Controls.Add(Me.btnMigi)
        Me.pnlBtns.Controls.Add(Me.btnCancel)
        Me.pnlBtns.Controls.Add(Me.btnEnd)
        Me.pnlBtns.Controls.Add(Me.btnInitDsp)
        Me.pnlBtns.Controls.Add(Me.btnRHenko)
        Me.pnlBtns.Controls.Add(Me.btnRCancel)
        Me.pnlBtns.Controls.Add(Me._Label1_17)
        Me.pnlBtns.Controls.Add(Me._Label1_15)
        Me.pnlBtns.Controls.Add(Me._Label1_14)
        Me.pnlBtns.Controls.Add(Me._Label1_13)
        Me.pnlBtns.Controls.Add(Me._Label1_12)
        Me.pnlBtns.Controls.Add(Me._Label1_11)
        Me.pnlBtns.Controls.Add(Me._Label1_10)
        Me.pnlBtns.Controls.Add(Me._Label1_2)
        Me.pnlBtns.Controls.Add(Me._lblryu_7)
        Me.pnlBtns.Controls.Add(Me._lblryu_6)
        Me.pnlBtns.Controls.Add(Me._lblryu_5)
        Me.pnlBtns.Controls.Add(Me._lblryu_4)
        Me.pnlBtns.Controls.Add(Me._lblryu_3)
        Me.pnlBtns.Controls.Add(Me._lblryu_2)
        Me.pnlBtns.Controls.Add(Me._lblryu_1)
        Me.pnlBtns.Controls.Add(Me._lblryu_0)
        Me.pnlBtns.Controls.Add(Me._Label1_3)
        Me.pnlBtns.Controls.Add(Me._Label1_0)
        Me.pnlBtns.Controls.Add(Me.btnRyuyoAllCancel)
        Me.pnlBtns.Controls.Add(Me.btnRL)
        Me.pnlBtns.Controls.Add(Me.btnRR)
        Me.pnlBtns.Controls.Add(Me.btnHani)
        Me.pnlBtns.Controls.Add(Me.btn_prevPage)
        Me.pnlBtns.Controls.Add(Me.btn_nextpage)
        Me.pnlBtns.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlBtns.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBtns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlBtns.Location = New System.Drawing.Point(0, 422)
        Me.pnlBtns.Name = "pnlBtns"
        Me.pnlBtns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlBtns.Size = New System.Drawing.Size(904, 110)
        Me.pnlBtns.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Green
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(116, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 15)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "測点カーソルの移動"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHidari
        '
        Me.btnHidari.BackColor = System.Drawing.SystemColors.Control
        Me.btnHidari.BackgroundImage = CType(resources.GetObject("btnHidari.BackgroundImage"), System.Drawing.Image)
        Me.btnHidari.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHidari.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHidari.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHidari.Location = New System.Drawing.Point(116, 82)
        Me.btnHidari.Name = "btnHidari"
        Me.btnHidari.Size = New System.Drawing.Size(104, 24)
        Me.btnHidari.TabIndex = 7
        Me.btnHidari.UseVisualStyleBackColor = False
        '
        'btnMigi
        '
        Me.btnMigi.BackColor = System.Drawing.SystemColors.Control
        Me.btnMigi.BackgroundImage = CType(resources.GetObject("btnMigi.BackgroundImage"), System.Drawing.Image)
        Me.btnMigi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMigi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMigi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMigi.Location = New System.Drawing.Point(218, 82)
        Me.btnMigi.Name = "btnMigi"
        Me.btnMigi.Size = New System.Drawing.Size(104, 24)
        Me.btnMigi.TabIndex = 8
        Me.btnMigi.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(681, 74)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 24)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.SystemColors.Control
        Me.btnEnd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEnd.Location = New System.Drawing.Point(575, 74)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(100, 24)
        Me.btnEnd.TabIndex = 11
        Me.btnEnd.Text = "終了(&O)"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnInitDsp
        '
        Me.btnInitDsp.BackColor = System.Drawing.SystemColors.Control
        Me.btnInitDsp.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnInitDsp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnInitDsp.Location = New System.Drawing.Point(681, 39)
        Me.btnInitDsp.Name = "btnInitDsp"
        Me.btnInitDsp.Size = New System.Drawing.Size(100, 24)
        Me.btnInitDsp.TabIndex = 6
        Me.btnInitDsp.Text = "元に戻す(&Z)"
        Me.btnInitDsp.UseVisualStyleBackColor = True
        '
        'btnRHenko
        '
        Me.btnRHenko.BackColor = System.Drawing.SystemColors.Control
        Me.btnRHenko.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRHenko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRHenko.Location = New System.Drawing.Point(10, 39)
        Me.btnRHenko.Name = "btnRHenko"
        Me.btnRHenko.Size = New System.Drawing.Size(100, 24)
        Me.btnRHenko.TabIndex = 0
        Me.btnRHenko.Text = "流用変更(&M)"
        Me.btnRHenko.UseVisualStyleBackColor = True
        '
        'btnRCancel
        '
        Me.btnRCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnRCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRCancel.Location = New System.Drawing.Point(116, 39)
        Me.btnRCancel.Name = "btnRCancel"
        Me.btnRCancel.Size = New System.Drawing.Size(100, 24)
        Me.btnRCancel.TabIndex = 1
        Me.btnRCancel.Text = "流用取消(&D)"
        Me.btnRCancel.UseVisualStyleBackColor = True
        '
        '_Label1_17
        '
        Me._Label1_17.BackColor = System.Drawing.Color.Transparent
        Me._Label1_17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_17.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_17.ForeColor = System.Drawing.Color.Black
        Me._Label1_17.Location = New System.Drawing.Point(83, 1)
        Me._Label1_17.Name = "_Label1_17"
        Me._Label1_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_17.Size = New System.Drawing.Size(67, 17)
        Me._Label1_17.TabIndex = 61
        Me._Label1_17.Text = "測点名"
        Me._Label1_17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_15
        '
        Me._Label1_15.BackColor = System.Drawing.Color.Transparent
        Me._Label1_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_15.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_15.ForeColor = System.Drawing.Color.Black
        Me._Label1_15.Location = New System.Drawing.Point(83, 19)
        Me._Label1_15.Name = "_Label1_15"
        Me._Label1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_15.Size = New System.Drawing.Size(67, 17)
        Me._Label1_15.TabIndex = 60
        Me._Label1_15.Text = "流用番号"
        Me._Label1_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_14
        '
        Me._Label1_14.BackColor = System.Drawing.Color.Transparent
        Me._Label1_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_14.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_14.ForeColor = System.Drawing.Color.Black
        Me._Label1_14.Location = New System.Drawing.Point(250, 1)
        Me._Label1_14.Name = "_Label1_14"
        Me._Label1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_14.Size = New System.Drawing.Size(67, 17)
        Me._Label1_14.TabIndex = 59
        Me._Label1_14.Text = "累加距離"
        Me._Label1_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_13
        '
        Me._Label1_13.BackColor = System.Drawing.Color.Transparent
        Me._Label1_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_13.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_13.ForeColor = System.Drawing.Color.Black
        Me._Label1_13.Location = New System.Drawing.Point(250, 19)
        Me._Label1_13.Name = "_Label1_13"
        Me._Label1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_13.Size = New System.Drawing.Size(67, 17)
        Me._Label1_13.TabIndex = 58
        Me._Label1_13.Text = "流用工法"
        Me._Label1_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_12
        '
        Me._Label1_12.BackColor = System.Drawing.Color.Transparent
        Me._Label1_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_12.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_12.ForeColor = System.Drawing.Color.Black
        Me._Label1_12.Location = New System.Drawing.Point(416, 1)
        Me._Label1_12.Name = "_Label1_12"
        Me._Label1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_12.Size = New System.Drawing.Size(70, 17)
        Me._Label1_12.TabIndex = 57
        Me._Label1_12.Text = "交点迄距離"
        Me._Label1_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_11
        '
        Me._Label1_11.BackColor = System.Drawing.Color.Transparent
        Me._Label1_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_11.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_11.ForeColor = System.Drawing.Color.Black
        Me._Label1_11.Location = New System.Drawing.Point(416, 19)
        Me._Label1_11.Name = "_Label1_11"
        Me._Label1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_11.Size = New System.Drawing.Size(70, 17)
        Me._Label1_11.TabIndex = 56
        Me._Label1_11.Text = "最大距離"
        Me._Label1_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_10
        '
        Me._Label1_10.BackColor = System.Drawing.Color.Transparent
        Me._Label1_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_10.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_10.ForeColor = System.Drawing.Color.Black
        Me._Label1_10.Location = New System.Drawing.Point(585, 1)
        Me._Label1_10.Name = "_Label1_10"
        Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_10.Size = New System.Drawing.Size(67, 17)
        Me._Label1_10.TabIndex = 55
        Me._Label1_10.Text = "累加土量"
        Me._Label1_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_2.ForeColor = System.Drawing.Color.Black
        Me._Label1_2.Location = New System.Drawing.Point(585, 19)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(67, 17)
        Me._Label1_2.TabIndex = 54
        Me._Label1_2.Text = "平均距離"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblryu_7
        '
        Me._lblryu_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_7.Location = New System.Drawing.Point(653, 19)
        Me._lblryu_7.Name = "_lblryu_7"
        Me._lblryu_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_7.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_7.TabIndex = 53
        Me._lblryu_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblryu_6
        '
        Me._lblryu_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_6.Location = New System.Drawing.Point(487, 19)
        Me._lblryu_6.Name = "_lblryu_6"
        Me._lblryu_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_6.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_6.TabIndex = 52
        Me._lblryu_6.Text = "100"
        Me._lblryu_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblryu_5
        '
        Me._lblryu_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_5.Location = New System.Drawing.Point(318, 19)
        Me._lblryu_5.Name = "_lblryu_5"
        Me._lblryu_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_5.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_5.TabIndex = 51
        Me._lblryu_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblryu_4
        '
        Me._lblryu_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_4.Location = New System.Drawing.Point(151, 19)
        Me._lblryu_4.Name = "_lblryu_4"
        Me._lblryu_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_4.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_4.TabIndex = 50
        Me._lblryu_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblryu_3
        '
        Me._lblryu_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_3.Location = New System.Drawing.Point(653, 1)
        Me._lblryu_3.Name = "_lblryu_3"
        Me._lblryu_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_3.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_3.TabIndex = 49
        Me._lblryu_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblryu_2
        '
        Me._lblryu_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_2.Location = New System.Drawing.Point(487, 1)
        Me._lblryu_2.Name = "_lblryu_2"
        Me._lblryu_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_2.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_2.TabIndex = 48
        Me._lblryu_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblryu_1
        '
        Me._lblryu_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_1.Location = New System.Drawing.Point(318, 1)
        Me._lblryu_1.Name = "_lblryu_1"
        Me._lblryu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_1.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_1.TabIndex = 47
        Me._lblryu_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblryu_0
        '
        Me._lblryu_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblryu_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblryu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblryu_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblryu_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblryu_0.Location = New System.Drawing.Point(151, 1)
        Me._lblryu_0.Name = "_lblryu_0"
        Me._lblryu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblryu_0.Size = New System.Drawing.Size(97, 17)
        Me._lblryu_0.TabIndex = 46
        Me._lblryu_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("ＭＳ 明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_3.ForeColor = System.Drawing.Color.Yellow
        Me._Label1_3.Location = New System.Drawing.Point(3, 19)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(78, 17)
        Me._Label1_3.TabIndex = 45
        Me._Label1_3.Text = "流用情報"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ 明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.Color.Yellow
        Me._Label1_0.Location = New System.Drawing.Point(3, 1)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(78, 17)
        Me._Label1_0.TabIndex = 44
        Me._Label1_0.Text = "流用位置"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnRyuyoAllCancel
        '
        Me.btnRyuyoAllCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnRyuyoAllCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRyuyoAllCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRyuyoAllCancel.Location = New System.Drawing.Point(222, 39)
        Me.btnRyuyoAllCancel.Name = "btnRyuyoAllCancel"
        Me.btnRyuyoAllCancel.Size = New System.Drawing.Size(100, 24)
        Me.btnRyuyoAllCancel.TabIndex = 2
        Me.btnRyuyoAllCancel.Text = "全部取消(&N)"
        Me.btnRyuyoAllCancel.UseVisualStyleBackColor = True
        '
        'btnRL
        '
        Me.btnRL.BackColor = System.Drawing.Color.LightGreen
        Me.btnRL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRL.Location = New System.Drawing.Point(345, 39)
        Me.btnRL.Name = "btnRL"
        Me.btnRL.Size = New System.Drawing.Size(100, 24)
        Me.btnRL.TabIndex = 3
        Me.btnRL.Text = "左へ引線(&L)"
        Me.btnRL.UseVisualStyleBackColor = False
        '
        'btnRR
        '
        Me.btnRR.BackColor = System.Drawing.Color.LightGreen
        Me.btnRR.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRR.Location = New System.Drawing.Point(451, 39)
        Me.btnRR.Name = "btnRR"
        Me.btnRR.Size = New System.Drawing.Size(100, 24)
        Me.btnRR.TabIndex = 4
        Me.btnRR.Text = "右へ引線(&R)"
        Me.btnRR.UseVisualStyleBackColor = False
        '
        'btnHani
        '
        Me.btnHani.BackColor = System.Drawing.SystemColors.Control
        Me.btnHani.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHani.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHani.Location = New System.Drawing.Point(575, 39)
        Me.btnHani.Name = "btnHani"
        Me.btnHani.Size = New System.Drawing.Size(100, 24)
        Me.btnHani.TabIndex = 5
        Me.btnHani.Text = "表示・拡大(&B)"
        Me.btnHani.UseVisualStyleBackColor = True
        '
        'btn_prevPage
        '
        Me.btn_prevPage.BackColor = System.Drawing.SystemColors.Control
        Me.btn_prevPage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_prevPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_prevPage.Location = New System.Drawing.Point(345, 74)
        Me.btn_prevPage.Name = "btn_prevPage"
        Me.btn_prevPage.Size = New System.Drawing.Size(100, 24)
        Me.btn_prevPage.TabIndex = 9
        Me.btn_prevPage.Text = "前頁へ(&P)"
        Me.btn_prevPage.UseVisualStyleBackColor = True
        '
        'btn_nextpage
        '
        Me.btn_nextpage.BackColor = System.Drawing.SystemColors.Control
        Me.btn_nextpage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_nextpage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_nextpage.Location = New System.Drawing.Point(451, 74)
        Me.btn_nextpage.Name = "btn_nextpage"
        Me.btn_nextpage.Size = New System.Drawing.Size(100, 24)
        Me.btn_nextpage.TabIndex = 10
        Me.btn_nextpage.Text = "次頁へ（&G）"
        Me.btn_nextpage.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 150
        '
        'Timer2
        '
        Me.Timer2.Interval = 150
        '
        'frmJyudanRyuyou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(904, 532)
        Me.Controls.Add(Me.PicMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me._Picture1_2)
        Me.Controls.Add(Me.pnlBtns)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmJyudanRyuyou"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "縦断流用設定"
        Me._Picture1_2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBtns.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
