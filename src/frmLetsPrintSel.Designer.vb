<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLetsPrintSel
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblSekkeisho = New System.Windows.Forms.Label()
        Me.btn_A_Rpt1 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt2 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt3 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt4 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt5 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt6 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt7 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt8 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt9 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt10 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt11 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt12 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt13 = New System.Windows.Forms.Button()
        Me.btn_A_Rpt14 = New System.Windows.Forms.Button()
        Me.pnl_A_Reports = New System.Windows.Forms.Panel()
        Me.lbl_A_15 = New System.Windows.Forms.Label()
        Me.btn_A_Rpt15 = New System.Windows.Forms.Button()
        Me.lbl_A_14 = New System.Windows.Forms.Label()
        Me.lbl_A_13 = New System.Windows.Forms.Label()
        Me.lbl_A_12 = New System.Windows.Forms.Label()
        Me.lbl_A_11 = New System.Windows.Forms.Label()
        Me.lbl_A_10 = New System.Windows.Forms.Label()
        Me.lbl_A_9 = New System.Windows.Forms.Label()
        Me.lbl_A_8 = New System.Windows.Forms.Label()
        Me.lbl_A_7 = New System.Windows.Forms.Label()
        Me.lbl_A_6 = New System.Windows.Forms.Label()
        Me.lbl_A_5 = New System.Windows.Forms.Label()
        Me.lbl_A_4 = New System.Windows.Forms.Label()
        Me.lbl_A_3 = New System.Windows.Forms.Label()
        Me.lbl_A_2 = New System.Windows.Forms.Label()
        Me.lbl_A_1 = New System.Windows.Forms.Label()
        Me.lblInsatsuA = New System.Windows.Forms.Label()
        Me.pnl_B_Reports = New System.Windows.Forms.Panel()
        Me.lblInsatsuB = New System.Windows.Forms.Label()
        Me.btn_B_Rpt3 = New System.Windows.Forms.Button()
        Me.btn_B_Rpt2 = New System.Windows.Forms.Button()
        Me.btn_B_Rpt1 = New System.Windows.Forms.Button()
        Me.lbl_B_3 = New System.Windows.Forms.Label()
        Me.lbl_B_2 = New System.Windows.Forms.Label()
        Me.lbl_B_1 = New System.Windows.Forms.Label()
        Me.pnlSelectRpt = New System.Windows.Forms.Panel()
        Me.btnIkkatsu = New System.Windows.Forms.Button()
        Me.btnAllKaijho = New System.Windows.Forms.Button()
        Me.btnAllSentaku = New System.Windows.Forms.Button()
        Me.btnMascurbPrn = New System.Windows.Forms.Button()
        Me.btnPrinter = New System.Windows.Forms.Button()
        Me.btnJikko = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnl_A_Reports.SuspendLayout()
        Me.pnl_B_Reports.SuspendLayout()
        Me.pnlSelectRpt.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(172, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(177, 42)
        Me.lblTitle.TabIndex = 47
        Me.lblTitle.Text = "帳票印刷"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSekkeisho
        '
        Me.lblSekkeisho.BackColor = System.Drawing.Color.SandyBrown
        Me.lblSekkeisho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSekkeisho.ForeColor = System.Drawing.Color.White
        Me.lblSekkeisho.Location = New System.Drawing.Point(357, 17)
        Me.lblSekkeisho.Name = "lblSekkeisho"
        Me.lblSekkeisho.Size = New System.Drawing.Size(160, 32)
        Me.lblSekkeisho.TabIndex = 48
        Me.lblSekkeisho.Text = "当初設計書"
        Me.lblSekkeisho.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_A_Rpt1
        '
        Me.btn_A_Rpt1.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt1.Location = New System.Drawing.Point(47, 21)
        Me.btn_A_Rpt1.Name = "btn_A_Rpt1"
        Me.btn_A_Rpt1.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt1.TabIndex = 49
        Me.btn_A_Rpt1.Text = "Button1"
        Me.btn_A_Rpt1.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt2
        '
        Me.btn_A_Rpt2.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt2.Location = New System.Drawing.Point(47, 51)
        Me.btn_A_Rpt2.Name = "btn_A_Rpt2"
        Me.btn_A_Rpt2.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt2.TabIndex = 50
        Me.btn_A_Rpt2.Text = "Button1"
        Me.btn_A_Rpt2.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt3
        '
        Me.btn_A_Rpt3.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt3.Location = New System.Drawing.Point(47, 81)
        Me.btn_A_Rpt3.Name = "btn_A_Rpt3"
        Me.btn_A_Rpt3.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt3.TabIndex = 51
        Me.btn_A_Rpt3.Text = "Button1"
        Me.btn_A_Rpt3.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt4
        '
        Me.btn_A_Rpt4.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt4.Location = New System.Drawing.Point(47, 111)
        Me.btn_A_Rpt4.Name = "btn_A_Rpt4"
        Me.btn_A_Rpt4.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt4.TabIndex = 52
        Me.btn_A_Rpt4.Text = "Button1"
        Me.btn_A_Rpt4.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt5
        '
        Me.btn_A_Rpt5.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt5.Location = New System.Drawing.Point(47, 141)
        Me.btn_A_Rpt5.Name = "btn_A_Rpt5"
        Me.btn_A_Rpt5.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt5.TabIndex = 53
        Me.btn_A_Rpt5.Text = "Button1"
        Me.btn_A_Rpt5.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt6
        '
        Me.btn_A_Rpt6.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt6.Location = New System.Drawing.Point(47, 171)
        Me.btn_A_Rpt6.Name = "btn_A_Rpt6"
        Me.btn_A_Rpt6.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt6.TabIndex = 54
        Me.btn_A_Rpt6.Text = "Button1"
        Me.btn_A_Rpt6.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt7
        '
        Me.btn_A_Rpt7.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt7.Location = New System.Drawing.Point(47, 201)
        Me.btn_A_Rpt7.Name = "btn_A_Rpt7"
        Me.btn_A_Rpt7.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt7.TabIndex = 55
        Me.btn_A_Rpt7.Text = "Button1"
        Me.btn_A_Rpt7.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt8
        '
        Me.btn_A_Rpt8.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt8.Location = New System.Drawing.Point(47, 231)
        Me.btn_A_Rpt8.Name = "btn_A_Rpt8"
        Me.btn_A_Rpt8.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt8.TabIndex = 56
        Me.btn_A_Rpt8.Text = "Button1"
        Me.btn_A_Rpt8.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt9
        '
        Me.btn_A_Rpt9.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt9.Location = New System.Drawing.Point(47, 261)
        Me.btn_A_Rpt9.Name = "btn_A_Rpt9"
        Me.btn_A_Rpt9.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt9.TabIndex = 57
        Me.btn_A_Rpt9.Text = "Button1"
        Me.btn_A_Rpt9.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt10
        '
        Me.btn_A_Rpt10.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt10.Location = New System.Drawing.Point(47, 291)
        Me.btn_A_Rpt10.Name = "btn_A_Rpt10"
        Me.btn_A_Rpt10.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt10.TabIndex = 58
        Me.btn_A_Rpt10.Text = "Button1"
        Me.btn_A_Rpt10.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt11
        '
        Me.btn_A_Rpt11.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt11.Location = New System.Drawing.Point(47, 321)
        Me.btn_A_Rpt11.Name = "btn_A_Rpt11"
        Me.btn_A_Rpt11.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt11.TabIndex = 59
        Me.btn_A_Rpt11.Text = "Button1"
        Me.btn_A_Rpt11.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt12
        '
        Me.btn_A_Rpt12.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt12.Location = New System.Drawing.Point(47, 351)
        Me.btn_A_Rpt12.Name = "btn_A_Rpt12"
        Me.btn_A_Rpt12.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt12.TabIndex = 60
        Me.btn_A_Rpt12.Text = "Button1"
        Me.btn_A_Rpt12.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt13
        '
        Me.btn_A_Rpt13.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt13.Location = New System.Drawing.Point(47, 381)
        Me.btn_A_Rpt13.Name = "btn_A_Rpt13"
        Me.btn_A_Rpt13.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt13.TabIndex = 61
        Me.btn_A_Rpt13.Text = "Button1"
        Me.btn_A_Rpt13.UseVisualStyleBackColor = True
        '
        'btn_A_Rpt14
        '
        Me.btn_A_Rpt14.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt14.Location = New System.Drawing.Point(47, 411)
        Me.btn_A_Rpt14.Name = "btn_A_Rpt14"
        Me.btn_A_Rpt14.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt14.TabIndex = 62
        Me.btn_A_Rpt14.Text = "Button1"
        Me.btn_A_Rpt14.UseVisualStyleBackColor = True
        '
        'pnl_A_Reports
        '
        Me.pnl_A_Reports.BackColor = System.Drawing.Color.Transparent
        Me.pnl_A_Reports.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_15)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt15)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_14)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_13)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_12)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_11)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_10)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_9)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_8)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_7)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_6)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_5)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_4)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_3)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_2)
        Me.pnl_A_Reports.Controls.Add(Me.lbl_A_1)
        Me.pnl_A_Reports.Controls.Add(Me.lblInsatsuA)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt1)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt2)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt14)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt3)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt13)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt4)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt12)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt5)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt11)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt6)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt7)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt9)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt8)
        Me.pnl_A_Reports.Controls.Add(Me.btn_A_Rpt10)
        Me.pnl_A_Reports.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnl_A_Reports.Location = New System.Drawing.Point(20, 76)
        Me.pnl_A_Reports.Name = "pnl_A_Reports"
        Me.pnl_A_Reports.Size = New System.Drawing.Size(286, 487)
        Me.pnl_A_Reports.TabIndex = 64
        '
        'lbl_A_15
        '
        Me.lbl_A_15.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_15.Location = New System.Drawing.Point(15, 443)
        Me.lbl_A_15.Name = "lbl_A_15"
        Me.lbl_A_15.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_15.TabIndex = 80
        Me.lbl_A_15.Text = "9"
        Me.lbl_A_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_A_Rpt15
        '
        Me.btn_A_Rpt15.BackColor = System.Drawing.SystemColors.Control
        Me.btn_A_Rpt15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_A_Rpt15.Location = New System.Drawing.Point(47, 441)
        Me.btn_A_Rpt15.Name = "btn_A_Rpt15"
        Me.btn_A_Rpt15.Size = New System.Drawing.Size(220, 25)
        Me.btn_A_Rpt15.TabIndex = 79
        Me.btn_A_Rpt15.Text = "Button1"
        Me.btn_A_Rpt15.UseVisualStyleBackColor = True
        '
        'lbl_A_14
        '
        Me.lbl_A_14.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_14.Location = New System.Drawing.Point(15, 413)
        Me.lbl_A_14.Name = "lbl_A_14"
        Me.lbl_A_14.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_14.TabIndex = 78
        Me.lbl_A_14.Text = "9"
        Me.lbl_A_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_13
        '
        Me.lbl_A_13.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_13.Location = New System.Drawing.Point(15, 383)
        Me.lbl_A_13.Name = "lbl_A_13"
        Me.lbl_A_13.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_13.TabIndex = 77
        Me.lbl_A_13.Text = "9"
        Me.lbl_A_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_12
        '
        Me.lbl_A_12.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_12.Location = New System.Drawing.Point(15, 353)
        Me.lbl_A_12.Name = "lbl_A_12"
        Me.lbl_A_12.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_12.TabIndex = 76
        Me.lbl_A_12.Text = "9"
        Me.lbl_A_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_11
        '
        Me.lbl_A_11.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_11.Location = New System.Drawing.Point(15, 323)
        Me.lbl_A_11.Name = "lbl_A_11"
        Me.lbl_A_11.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_11.TabIndex = 75
        Me.lbl_A_11.Text = "9"
        Me.lbl_A_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_10
        '
        Me.lbl_A_10.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_10.Location = New System.Drawing.Point(15, 293)
        Me.lbl_A_10.Name = "lbl_A_10"
        Me.lbl_A_10.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_10.TabIndex = 74
        Me.lbl_A_10.Text = "9"
        Me.lbl_A_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_9
        '
        Me.lbl_A_9.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_9.Location = New System.Drawing.Point(15, 263)
        Me.lbl_A_9.Name = "lbl_A_9"
        Me.lbl_A_9.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_9.TabIndex = 73
        Me.lbl_A_9.Text = "9"
        Me.lbl_A_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_8
        '
        Me.lbl_A_8.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_8.Location = New System.Drawing.Point(15, 233)
        Me.lbl_A_8.Name = "lbl_A_8"
        Me.lbl_A_8.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_8.TabIndex = 72
        Me.lbl_A_8.Text = "9"
        Me.lbl_A_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_7
        '
        Me.lbl_A_7.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_7.Location = New System.Drawing.Point(15, 203)
        Me.lbl_A_7.Name = "lbl_A_7"
        Me.lbl_A_7.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_7.TabIndex = 71
        Me.lbl_A_7.Text = "9"
        Me.lbl_A_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_6
        '
        Me.lbl_A_6.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_6.Location = New System.Drawing.Point(15, 173)
        Me.lbl_A_6.Name = "lbl_A_6"
        Me.lbl_A_6.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_6.TabIndex = 70
        Me.lbl_A_6.Text = "9"
        Me.lbl_A_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_5
        '
        Me.lbl_A_5.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_5.Location = New System.Drawing.Point(15, 143)
        Me.lbl_A_5.Name = "lbl_A_5"
        Me.lbl_A_5.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_5.TabIndex = 69
        Me.lbl_A_5.Text = "9"
        Me.lbl_A_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_4
        '
        Me.lbl_A_4.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_4.Location = New System.Drawing.Point(15, 113)
        Me.lbl_A_4.Name = "lbl_A_4"
        Me.lbl_A_4.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_4.TabIndex = 68
        Me.lbl_A_4.Text = "9"
        Me.lbl_A_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_3
        '
        Me.lbl_A_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_3.Location = New System.Drawing.Point(15, 83)
        Me.lbl_A_3.Name = "lbl_A_3"
        Me.lbl_A_3.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_3.TabIndex = 67
        Me.lbl_A_3.Text = "9"
        Me.lbl_A_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_2
        '
        Me.lbl_A_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_2.Location = New System.Drawing.Point(15, 53)
        Me.lbl_A_2.Name = "lbl_A_2"
        Me.lbl_A_2.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_2.TabIndex = 66
        Me.lbl_A_2.Text = "9"
        Me.lbl_A_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_A_1
        '
        Me.lbl_A_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_A_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_A_1.Location = New System.Drawing.Point(15, 23)
        Me.lbl_A_1.Name = "lbl_A_1"
        Me.lbl_A_1.Size = New System.Drawing.Size(24, 21)
        Me.lbl_A_1.TabIndex = 65
        Me.lbl_A_1.Text = "99"
        Me.lbl_A_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInsatsuA
        '
        Me.lblInsatsuA.AutoSize = True
        Me.lblInsatsuA.Location = New System.Drawing.Point(3, 0)
        Me.lblInsatsuA.Name = "lblInsatsuA"
        Me.lblInsatsuA.Size = New System.Drawing.Size(49, 13)
        Me.lblInsatsuA.TabIndex = 64
        Me.lblInsatsuA.Text = "印刷順"
        '
        'pnl_B_Reports
        '
        Me.pnl_B_Reports.BackColor = System.Drawing.Color.Transparent
        Me.pnl_B_Reports.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_B_Reports.Controls.Add(Me.lblInsatsuB)
        Me.pnl_B_Reports.Controls.Add(Me.btn_B_Rpt3)
        Me.pnl_B_Reports.Controls.Add(Me.btn_B_Rpt2)
        Me.pnl_B_Reports.Controls.Add(Me.btn_B_Rpt1)
        Me.pnl_B_Reports.Controls.Add(Me.lbl_B_3)
        Me.pnl_B_Reports.Controls.Add(Me.lbl_B_2)
        Me.pnl_B_Reports.Controls.Add(Me.lbl_B_1)
        Me.pnl_B_Reports.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnl_B_Reports.Location = New System.Drawing.Point(20, 76)
        Me.pnl_B_Reports.Name = "pnl_B_Reports"
        Me.pnl_B_Reports.Size = New System.Drawing.Size(286, 487)
        Me.pnl_B_Reports.TabIndex = 65
        '
        'lblInsatsuB
        '
        Me.lblInsatsuB.AutoSize = True
        Me.lblInsatsuB.Location = New System.Drawing.Point(3, 117)
        Me.lblInsatsuB.Name = "lblInsatsuB"
        Me.lblInsatsuB.Size = New System.Drawing.Size(49, 13)
        Me.lblInsatsuB.TabIndex = 72
        Me.lblInsatsuB.Text = "印刷順"
        '
        'btn_B_Rpt3
        '
        Me.btn_B_Rpt3.Location = New System.Drawing.Point(47, 301)
        Me.btn_B_Rpt3.Name = "btn_B_Rpt3"
        Me.btn_B_Rpt3.Size = New System.Drawing.Size(220, 39)
        Me.btn_B_Rpt3.TabIndex = 71
        Me.btn_B_Rpt3.Text = "Button1"
        Me.btn_B_Rpt3.UseVisualStyleBackColor = True
        '
        'btn_B_Rpt2
        '
        Me.btn_B_Rpt2.Location = New System.Drawing.Point(47, 220)
        Me.btn_B_Rpt2.Name = "btn_B_Rpt2"
        Me.btn_B_Rpt2.Size = New System.Drawing.Size(220, 39)
        Me.btn_B_Rpt2.TabIndex = 70
        Me.btn_B_Rpt2.Text = "Button1"
        Me.btn_B_Rpt2.UseVisualStyleBackColor = True
        '
        'btn_B_Rpt1
        '
        Me.btn_B_Rpt1.Location = New System.Drawing.Point(47, 139)
        Me.btn_B_Rpt1.Name = "btn_B_Rpt1"
        Me.btn_B_Rpt1.Size = New System.Drawing.Size(220, 39)
        Me.btn_B_Rpt1.TabIndex = 69
        Me.btn_B_Rpt1.Text = "Button1"
        Me.btn_B_Rpt1.UseVisualStyleBackColor = True
        '
        'lbl_B_3
        '
        Me.lbl_B_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_B_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_B_3.Location = New System.Drawing.Point(15, 310)
        Me.lbl_B_3.Name = "lbl_B_3"
        Me.lbl_B_3.Size = New System.Drawing.Size(24, 21)
        Me.lbl_B_3.TabIndex = 68
        Me.lbl_B_3.Text = "9"
        Me.lbl_B_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_B_2
        '
        Me.lbl_B_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_B_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_B_2.Location = New System.Drawing.Point(15, 229)
        Me.lbl_B_2.Name = "lbl_B_2"
        Me.lbl_B_2.Size = New System.Drawing.Size(24, 21)
        Me.lbl_B_2.TabIndex = 67
        Me.lbl_B_2.Text = "9"
        Me.lbl_B_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_B_1
        '
        Me.lbl_B_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_B_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_B_1.Location = New System.Drawing.Point(15, 148)
        Me.lbl_B_1.Name = "lbl_B_1"
        Me.lbl_B_1.Size = New System.Drawing.Size(24, 21)
        Me.lbl_B_1.TabIndex = 66
        Me.lbl_B_1.Text = "9"
        Me.lbl_B_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSelectRpt
        '
        Me.pnlSelectRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlSelectRpt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSelectRpt.Controls.Add(Me.btnIkkatsu)
        Me.pnlSelectRpt.Controls.Add(Me.btnAllKaijho)
        Me.pnlSelectRpt.Controls.Add(Me.btnAllSentaku)
        Me.pnlSelectRpt.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlSelectRpt.Location = New System.Drawing.Point(337, 99)
        Me.pnlSelectRpt.Name = "pnlSelectRpt"
        Me.pnlSelectRpt.Size = New System.Drawing.Size(161, 174)
        Me.pnlSelectRpt.TabIndex = 66
        '
        'btnIkkatsu
        '
        Me.btnIkkatsu.BackColor = System.Drawing.SystemColors.Control
        Me.btnIkkatsu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnIkkatsu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIkkatsu.Location = New System.Drawing.Point(25, 122)
        Me.btnIkkatsu.Name = "btnIkkatsu"
        Me.btnIkkatsu.Size = New System.Drawing.Size(109, 34)
        Me.btnIkkatsu.TabIndex = 2
        Me.btnIkkatsu.Text = "一括印刷(&Z)"
        Me.btnIkkatsu.UseVisualStyleBackColor = True
        '
        'btnAllKaijho
        '
        Me.btnAllKaijho.BackColor = System.Drawing.SystemColors.Control
        Me.btnAllKaijho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAllKaijho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllKaijho.Location = New System.Drawing.Point(25, 58)
        Me.btnAllKaijho.Name = "btnAllKaijho"
        Me.btnAllKaijho.Size = New System.Drawing.Size(109, 34)
        Me.btnAllKaijho.TabIndex = 1
        Me.btnAllKaijho.Text = "すべて解除(&U)"
        Me.btnAllKaijho.UseVisualStyleBackColor = True
        '
        'btnAllSentaku
        '
        Me.btnAllSentaku.BackColor = System.Drawing.SystemColors.Control
        Me.btnAllSentaku.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAllSentaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllSentaku.Location = New System.Drawing.Point(24, 14)
        Me.btnAllSentaku.Name = "btnAllSentaku"
        Me.btnAllSentaku.Size = New System.Drawing.Size(109, 34)
        Me.btnAllSentaku.TabIndex = 0
        Me.btnAllSentaku.Text = "すべて選択(&L)"
        Me.btnAllSentaku.UseVisualStyleBackColor = True
        '
        'btnMascurbPrn
        '
        Me.btnMascurbPrn.BackColor = System.Drawing.SystemColors.Control
        Me.btnMascurbPrn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMascurbPrn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMascurbPrn.Location = New System.Drawing.Point(325, 318)
        Me.btnMascurbPrn.Name = "btnMascurbPrn"
        Me.btnMascurbPrn.Size = New System.Drawing.Size(184, 30)
        Me.btnMascurbPrn.TabIndex = 67
        Me.btnMascurbPrn.Text = "マスカーブ印刷設定(&M)"
        Me.btnMascurbPrn.UseVisualStyleBackColor = True
        '
        'btnPrinter
        '
        Me.btnPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrinter.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrinter.Location = New System.Drawing.Point(325, 362)
        Me.btnPrinter.Name = "btnPrinter"
        Me.btnPrinter.Size = New System.Drawing.Size(184, 30)
        Me.btnPrinter.TabIndex = 68
        Me.btnPrinter.Text = "プリンタ設定(&S)"
        Me.btnPrinter.UseVisualStyleBackColor = True
        '
        'btnJikko
        '
        Me.btnJikko.BackColor = System.Drawing.SystemColors.Control
        Me.btnJikko.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJikko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnJikko.Location = New System.Drawing.Point(325, 446)
        Me.btnJikko.Name = "btnJikko"
        Me.btnJikko.Size = New System.Drawing.Size(184, 38)
        Me.btnJikko.TabIndex = 69
        Me.btnJikko.Text = "実行(&R)"
        Me.btnJikko.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(325, 506)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(184, 38)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = "キャンセル(&Q)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmLetsPrintSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(534, 580)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnJikko)
        Me.Controls.Add(Me.btnPrinter)
        Me.Controls.Add(Me.btnMascurbPrn)
        Me.Controls.Add(Me.pnlSelectRpt)
        Me.Controls.Add(Me.lblSekkeisho)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pnl_A_Reports)
        Me.Controls.Add(Me.pnl_B_Reports)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLetsPrintSel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "帳票印刷"
        Me.pnl_A_Reports.ResumeLayout(False)
        Me.pnl_A_Reports.PerformLayout()
        Me.pnl_B_Reports.ResumeLayout(False)
        Me.pnl_B_Reports.PerformLayout()
        Me.pnlSelectRpt.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
#End Region
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSekkeisho As System.Windows.Forms.Label
    Friend WithEvents btn_A_Rpt1 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt2 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt3 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt4 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt5 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt6 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt7 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt8 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt9 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt10 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt11 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt12 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt13 As System.Windows.Forms.Button
    Friend WithEvents btn_A_Rpt14 As System.Windows.Forms.Button
    Friend WithEvents pnl_A_Reports As System.Windows.Forms.Panel
    Friend WithEvents lbl_A_1 As System.Windows.Forms.Label
    Friend WithEvents lblInsatsuA As System.Windows.Forms.Label
    Friend WithEvents lbl_A_14 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_13 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_12 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_11 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_10 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_9 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_8 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_7 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_6 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_5 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_4 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_3 As System.Windows.Forms.Label
    Friend WithEvents lbl_A_2 As System.Windows.Forms.Label
    Friend WithEvents pnl_B_Reports As System.Windows.Forms.Panel
    Friend WithEvents lblInsatsuB As System.Windows.Forms.Label
    Friend WithEvents btn_B_Rpt3 As System.Windows.Forms.Button
    Friend WithEvents btn_B_Rpt2 As System.Windows.Forms.Button
    Friend WithEvents btn_B_Rpt1 As System.Windows.Forms.Button
    Friend WithEvents lbl_B_3 As System.Windows.Forms.Label
    Friend WithEvents lbl_B_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_B_1 As System.Windows.Forms.Label
    Friend WithEvents pnlSelectRpt As System.Windows.Forms.Panel
    Friend WithEvents btnIkkatsu As System.Windows.Forms.Button
    Friend WithEvents btnAllKaijho As System.Windows.Forms.Button
    Friend WithEvents btnAllSentaku As System.Windows.Forms.Button
    Friend WithEvents btnMascurbPrn As System.Windows.Forms.Button
    Friend WithEvents btnPrinter As System.Windows.Forms.Button
    Friend WithEvents btnJikko As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lbl_A_15 As System.Windows.Forms.Label
    Friend WithEvents btn_A_Rpt15 As System.Windows.Forms.Button
End Class
