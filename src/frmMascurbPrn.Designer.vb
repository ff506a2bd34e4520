<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMascurbPrn
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CSComboBox1_0 As System.Windows.Forms.ComboBox
	Public WithEvents CSComboBox1_1 As System.Windows.Forms.ComboBox
	Public WithEvents _LblScope_0 As System.Windows.Forms.Label
	Public WithEvents _LblScope_3 As System.Windows.Forms.Label
	Public WithEvents _Label3_5 As System.Windows.Forms.Label
	Public WithEvents _LblScope_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_4 As System.Windows.Forms.Label
	Public WithEvents _LblScope_1 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _Label3_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Label2_5 As System.Windows.Forms.Label
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txt_L_ruikaShuryo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_L_ruikaKaishi = New System.Windows.Forms.TextBox()
        Me.CSComboBox1_0 = New System.Windows.Forms.ComboBox()
        Me.CSComboBox1_1 = New System.Windows.Forms.ComboBox()
        Me._LblScope_0 = New System.Windows.Forms.Label()
        Me._LblScope_3 = New System.Windows.Forms.Label()
        Me._Label3_5 = New System.Windows.Forms.Label()
        Me._LblScope_2 = New System.Windows.Forms.Label()
        Me._Label3_4 = New System.Windows.Forms.Label()
        Me._LblScope_1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txt_L_Doryo = New System.Windows.Forms.TextBox()
        Me.txt_L_MSaidai = New System.Windows.Forms.TextBox()
        Me.txt_L_PSaidai = New System.Windows.Forms.TextBox()
        Me.txt_L_zentai = New System.Windows.Forms.TextBox()
        Me._Label3_3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me._Label3_2 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label2_5 = New System.Windows.Forms.Label()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblSekkeisho = New System.Windows.Forms.Label()
        Me.btnInsatsu = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnShuryo = New System.Windows.Forms.Button()
        Me.txtYoko = New System.Windows.Forms.TextBox()
        Me.txtPage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_L_sansho = New System.Windows.Forms.TextBox()
        Me.txt_L_Page = New System.Windows.Forms.TextBox()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame2.Controls.Add(Me.txt_L_ruikaShuryo)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.txt_L_ruikaKaishi)
        Me.Frame2.Controls.Add(Me.CSComboBox1_0)
        Me.Frame2.Controls.Add(Me.CSComboBox1_1)
        Me.Frame2.Controls.Add(Me._LblScope_0)
        Me.Frame2.Controls.Add(Me._LblScope_3)
        Me.Frame2.Controls.Add(Me._Label3_5)
        Me.Frame2.Controls.Add(Me._LblScope_2)
        Me.Frame2.Controls.Add(Me._Label3_4)
        Me.Frame2.Controls.Add(Me._LblScope_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(70, 201)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(439, 99)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'txt_L_ruikaShuryo
        '
        Me.txt_L_ruikaShuryo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_ruikaShuryo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_ruikaShuryo.Location = New System.Drawing.Point(316, 60)
        Me.txt_L_ruikaShuryo.Name = "txt_L_ruikaShuryo"
        Me.txt_L_ruikaShuryo.ReadOnly = True
        Me.txt_L_ruikaShuryo.Size = New System.Drawing.Size(91, 19)
        Me.txt_L_ruikaShuryo.TabIndex = 56
        Me.txt_L_ruikaShuryo.TabStop = False
        Me.txt_L_ruikaShuryo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_ruikaShuryo.WordWrap = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Blue
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(10, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 18)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "印刷範囲"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_L_ruikaKaishi
        '
        Me.txt_L_ruikaKaishi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_ruikaKaishi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_ruikaKaishi.Location = New System.Drawing.Point(316, 28)
        Me.txt_L_ruikaKaishi.Name = "txt_L_ruikaKaishi"
        Me.txt_L_ruikaKaishi.ReadOnly = True
        Me.txt_L_ruikaKaishi.Size = New System.Drawing.Size(91, 19)
        Me.txt_L_ruikaKaishi.TabIndex = 55
        Me.txt_L_ruikaKaishi.TabStop = False
        Me.txt_L_ruikaKaishi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_ruikaKaishi.WordWrap = False
        '
        'CSComboBox1_0
        '
        Me.CSComboBox1_0.BackColor = System.Drawing.SystemColors.Window
        Me.CSComboBox1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.CSComboBox1_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CSComboBox1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CSComboBox1_0.Location = New System.Drawing.Point(108, 28)
        Me.CSComboBox1_0.Name = "CSComboBox1_0"
        Me.CSComboBox1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CSComboBox1_0.Size = New System.Drawing.Size(142, 20)
        Me.CSComboBox1_0.TabIndex = 1
        '
        'CSComboBox1_1
        '
        Me.CSComboBox1_1.BackColor = System.Drawing.SystemColors.Window
        Me.CSComboBox1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CSComboBox1_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CSComboBox1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CSComboBox1_1.Location = New System.Drawing.Point(108, 60)
        Me.CSComboBox1_1.Name = "CSComboBox1_1"
        Me.CSComboBox1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CSComboBox1_1.Size = New System.Drawing.Size(142, 20)
        Me.CSComboBox1_1.TabIndex = 3
        '
        '_LblScope_0
        '
        Me._LblScope_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._LblScope_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._LblScope_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblScope_0.ForeColor = System.Drawing.Color.White
        Me._LblScope_0.Location = New System.Drawing.Point(18, 30)
        Me._LblScope_0.Name = "_LblScope_0"
        Me._LblScope_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblScope_0.Size = New System.Drawing.Size(88, 16)
        Me._LblScope_0.TabIndex = 0
        Me._LblScope_0.Text = "印刷開始点(&S)"
        Me._LblScope_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LblScope_3
        '
        Me._LblScope_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._LblScope_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._LblScope_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblScope_3.ForeColor = System.Drawing.Color.White
        Me._LblScope_3.Location = New System.Drawing.Point(256, 62)
        Me._LblScope_3.Name = "_LblScope_3"
        Me._LblScope_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblScope_3.Size = New System.Drawing.Size(58, 16)
        Me._LblScope_3.TabIndex = 29
        Me._LblScope_3.Text = "累加距離"
        Me._LblScope_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_5
        '
        Me._Label3_5.BackColor = System.Drawing.Color.Transparent
        Me._Label3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label3_5.Location = New System.Drawing.Point(409, 63)
        Me._Label3_5.Name = "_Label3_5"
        Me._Label3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_5.Size = New System.Drawing.Size(20, 17)
        Me._Label3_5.TabIndex = 27
        Me._Label3_5.Text = "ｍ"
        Me._Label3_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LblScope_2
        '
        Me._LblScope_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._LblScope_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._LblScope_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblScope_2.ForeColor = System.Drawing.Color.White
        Me._LblScope_2.Location = New System.Drawing.Point(256, 30)
        Me._LblScope_2.Name = "_LblScope_2"
        Me._LblScope_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblScope_2.Size = New System.Drawing.Size(58, 16)
        Me._LblScope_2.TabIndex = 26
        Me._LblScope_2.Text = "累加距離"
        Me._LblScope_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_4
        '
        Me._Label3_4.BackColor = System.Drawing.Color.Transparent
        Me._Label3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label3_4.Location = New System.Drawing.Point(409, 31)
        Me._Label3_4.Name = "_Label3_4"
        Me._Label3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_4.Size = New System.Drawing.Size(20, 17)
        Me._Label3_4.TabIndex = 24
        Me._Label3_4.Text = "ｍ"
        Me._Label3_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LblScope_1
        '
        Me._LblScope_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._LblScope_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._LblScope_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblScope_1.ForeColor = System.Drawing.Color.White
        Me._LblScope_1.Location = New System.Drawing.Point(18, 62)
        Me._LblScope_1.Name = "_LblScope_1"
        Me._LblScope_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblScope_1.Size = New System.Drawing.Size(88, 16)
        Me._LblScope_1.TabIndex = 2
        Me._LblScope_1.Text = "印刷終了点(&F)"
        Me._LblScope_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame1.Controls.Add(Me.txt_L_Doryo)
        Me.Frame1.Controls.Add(Me.txt_L_MSaidai)
        Me.Frame1.Controls.Add(Me.txt_L_PSaidai)
        Me.Frame1.Controls.Add(Me.txt_L_zentai)
        Me.Frame1.Controls.Add(Me._Label3_3)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me._Label2_3)
        Me.Frame1.Controls.Add(Me._Label3_2)
        Me.Frame1.Controls.Add(Me._Label2_2)
        Me.Frame1.Controls.Add(Me._Label3_1)
        Me.Frame1.Controls.Add(Me._Label2_1)
        Me.Frame1.Controls.Add(Me._Label3_0)
        Me.Frame1.Controls.Add(Me._Label2_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(70, 64)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(439, 131)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        '
        'txt_L_Doryo
        '
        Me.txt_L_Doryo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_Doryo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_Doryo.Location = New System.Drawing.Point(93, 90)
        Me.txt_L_Doryo.Name = "txt_L_Doryo"
        Me.txt_L_Doryo.ReadOnly = True
        Me.txt_L_Doryo.Size = New System.Drawing.Size(115, 19)
        Me.txt_L_Doryo.TabIndex = 54
        Me.txt_L_Doryo.TabStop = False
        Me.txt_L_Doryo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_Doryo.WordWrap = False
        '
        'txt_L_MSaidai
        '
        Me.txt_L_MSaidai.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_MSaidai.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_MSaidai.Location = New System.Drawing.Point(93, 70)
        Me.txt_L_MSaidai.Name = "txt_L_MSaidai"
        Me.txt_L_MSaidai.ReadOnly = True
        Me.txt_L_MSaidai.Size = New System.Drawing.Size(115, 19)
        Me.txt_L_MSaidai.TabIndex = 53
        Me.txt_L_MSaidai.TabStop = False
        Me.txt_L_MSaidai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_MSaidai.WordWrap = False
        '
        'txt_L_PSaidai
        '
        Me.txt_L_PSaidai.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_PSaidai.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_PSaidai.Location = New System.Drawing.Point(93, 50)
        Me.txt_L_PSaidai.Name = "txt_L_PSaidai"
        Me.txt_L_PSaidai.ReadOnly = True
        Me.txt_L_PSaidai.Size = New System.Drawing.Size(115, 19)
        Me.txt_L_PSaidai.TabIndex = 52
        Me.txt_L_PSaidai.TabStop = False
        Me.txt_L_PSaidai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_PSaidai.WordWrap = False
        '
        'txt_L_zentai
        '
        Me.txt_L_zentai.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_zentai.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_zentai.Location = New System.Drawing.Point(93, 30)
        Me.txt_L_zentai.Name = "txt_L_zentai"
        Me.txt_L_zentai.ReadOnly = True
        Me.txt_L_zentai.Size = New System.Drawing.Size(115, 19)
        Me.txt_L_zentai.TabIndex = 51
        Me.txt_L_zentai.TabStop = False
        Me.txt_L_zentai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_zentai.WordWrap = False
        '
        '_Label3_3
        '
        Me._Label3_3.BackColor = System.Drawing.Color.Transparent
        Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label3_3.Location = New System.Drawing.Point(210, 92)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_3.Size = New System.Drawing.Size(29, 17)
        Me._Label3_3.TabIndex = 20
        Me._Label3_3.Text = "ｍ3"
        Me._Label3_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Blue
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(10, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 18)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "マスカーブ情報"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label2_3
        '
        Me._Label2_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label2_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.Color.White
        Me._Label2_3.Location = New System.Drawing.Point(18, 92)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(73, 16)
        Me._Label2_3.TabIndex = 19
        Me._Label2_3.Text = "土量範囲"
        Me._Label2_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.Color.Transparent
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label3_2.Location = New System.Drawing.Point(210, 72)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(29, 17)
        Me._Label3_2.TabIndex = 17
        Me._Label3_2.Text = "ｍ3"
        Me._Label3_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label2_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.Color.White
        Me._Label2_2.Location = New System.Drawing.Point(18, 72)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(73, 16)
        Me._Label2_2.TabIndex = 16
        Me._Label2_2.Text = "－最大土量"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.Color.Transparent
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label3_1.Location = New System.Drawing.Point(210, 52)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(29, 17)
        Me._Label3_1.TabIndex = 14
        Me._Label3_1.Text = "ｍ3"
        Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.Color.White
        Me._Label2_1.Location = New System.Drawing.Point(18, 52)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(73, 16)
        Me._Label2_1.TabIndex = 13
        Me._Label2_1.Text = "＋最大土量"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.Transparent
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label3_0.Location = New System.Drawing.Point(210, 32)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(29, 17)
        Me._Label3_0.TabIndex = 11
        Me._Label3_0.Text = "ｍ"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label2_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.Color.White
        Me._Label2_0.Location = New System.Drawing.Point(18, 32)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(73, 16)
        Me._Label2_0.TabIndex = 10
        Me._Label2_0.Text = "全体距離"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_5
        '
        Me._Label2_5.BackColor = System.Drawing.Color.Transparent
        Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_5.ForeColor = System.Drawing.Color.Black
        Me._Label2_5.Location = New System.Drawing.Point(71, 341)
        Me._Label2_5.Name = "_Label2_5"
        Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_5.Size = New System.Drawing.Size(130, 17)
        Me._Label2_5.TabIndex = 37
        Me._Label2_5.Text = "頁を指定して印刷"
        '
        '_Label2_4
        '
        Me._Label2_4.BackColor = System.Drawing.Color.Transparent
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_4.ForeColor = System.Drawing.Color.Black
        Me._Label2_4.Location = New System.Drawing.Point(71, 316)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(136, 17)
        Me._Label2_4.TabIndex = 34
        Me._Label2_4.Text = "横方向（距離）　 1／"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(22, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(369, 42)
        Me.lblTitle.TabIndex = 48
        Me.lblTitle.Text = "マスカーブ プリンタ印刷設定"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSekkeisho
        '
        Me.lblSekkeisho.BackColor = System.Drawing.Color.SandyBrown
        Me.lblSekkeisho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSekkeisho.ForeColor = System.Drawing.Color.White
        Me.lblSekkeisho.Location = New System.Drawing.Point(397, 14)
        Me.lblSekkeisho.Name = "lblSekkeisho"
        Me.lblSekkeisho.Size = New System.Drawing.Size(160, 32)
        Me.lblSekkeisho.TabIndex = 49
        Me.lblSekkeisho.Text = "当初設計書"
        Me.lblSekkeisho.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnInsatsu
        '
        Me.btnInsatsu.BackColor = System.Drawing.SystemColors.Control
        Me.btnInsatsu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnInsatsu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnInsatsu.Location = New System.Drawing.Point(181, 380)
        Me.btnInsatsu.Name = "btnInsatsu"
        Me.btnInsatsu.Size = New System.Drawing.Size(105, 28)
        Me.btnInsatsu.TabIndex = 3
        Me.btnInsatsu.Text = "印刷(&P)"
        Me.btnInsatsu.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.BackColor = System.Drawing.SystemColors.Control
        Me.btnPreview.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreview.Location = New System.Drawing.Point(292, 380)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(105, 28)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "プレビュー(&D)"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnShuryo
        '
        Me.btnShuryo.BackColor = System.Drawing.SystemColors.Control
        Me.btnShuryo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnShuryo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnShuryo.Location = New System.Drawing.Point(452, 380)
        Me.btnShuryo.Name = "btnShuryo"
        Me.btnShuryo.Size = New System.Drawing.Size(105, 28)
        Me.btnShuryo.TabIndex = 5
        Me.btnShuryo.Text = "終了(&O)"
        Me.btnShuryo.UseVisualStyleBackColor = True
        '
        'txtYoko
        '
        Me.txtYoko.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYoko.Location = New System.Drawing.Point(196, 313)
        Me.txtYoko.Name = "txtYoko"
        Me.txtYoko.Size = New System.Drawing.Size(71, 19)
        Me.txtYoko.TabIndex = 1
        '
        'txtPage
        '
        Me.txtPage.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPage.Location = New System.Drawing.Point(196, 338)
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(27, 19)
        Me.txtPage.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(270, 316)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "（参照値"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(399, 316)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(20, 17)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "）"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(418, 316)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "ページ数"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(226, 341)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(270, 17)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "頁を印刷（空白又は0で全ての頁を印刷します）"
        '
        'txt_L_sansho
        '
        Me.txt_L_sansho.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_sansho.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_sansho.Location = New System.Drawing.Point(326, 313)
        Me.txt_L_sansho.Name = "txt_L_sansho"
        Me.txt_L_sansho.ReadOnly = True
        Me.txt_L_sansho.Size = New System.Drawing.Size(71, 19)
        Me.txt_L_sansho.TabIndex = 57
        Me.txt_L_sansho.TabStop = False
        Me.txt_L_sansho.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_sansho.WordWrap = False
        '
        'txt_L_Page
        '
        Me.txt_L_Page.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_L_Page.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_L_Page.Location = New System.Drawing.Point(473, 313)
        Me.txt_L_Page.Name = "txt_L_Page"
        Me.txt_L_Page.ReadOnly = True
        Me.txt_L_Page.Size = New System.Drawing.Size(34, 19)
        Me.txt_L_Page.TabIndex = 59
        Me.txt_L_Page.TabStop = False
        Me.txt_L_Page.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_L_Page.WordWrap = False
        '
        'frmMascurbPrn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(579, 426)
        Me.ControlBox = False
        Me.Controls.Add(Me.txt_L_Page)
        Me.Controls.Add(Me.txt_L_sansho)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPage)
        Me.Controls.Add(Me.txtYoko)
        Me.Controls.Add(Me.btnShuryo)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnInsatsu)
        Me.Controls.Add(Me.lblSekkeisho)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._Label2_5)
        Me.Controls.Add(Me._Label2_4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(163, 124)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMascurbPrn"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "マスカーブプリンタ設定"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSekkeisho As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents btnInsatsu As System.Windows.Forms.Button
	Friend WithEvents btnPreview As System.Windows.Forms.Button
	Friend WithEvents btnShuryo As System.Windows.Forms.Button
    Friend WithEvents txtYoko As System.Windows.Forms.TextBox
    Friend WithEvents txtPage As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_L_zentai As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_Doryo As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_MSaidai As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_PSaidai As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_ruikaShuryo As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_ruikaKaishi As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_sansho As System.Windows.Forms.TextBox
    Friend WithEvents txt_L_Page As System.Windows.Forms.TextBox
#End Region
End Class
