<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalcScope1
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
		Me.MdiParent = frmMother
	End Sub
	'Form1 は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents _LblScope_6 As System.Windows.Forms.Label
	Public WithEvents _LblScope_2 As System.Windows.Forms.Label
	Public WithEvents _LblScope_3 As System.Windows.Forms.Label
	Public WithEvents lbl_Syuten As System.Windows.Forms.Label
	Public WithEvents lbl_Siten As System.Windows.Forms.Label
	Public WithEvents _LblScope_4 As System.Windows.Forms.Label
	Public WithEvents lbl_Entyo_0 As System.Windows.Forms.Label
	Public WithEvents Frame1_0 As System.Windows.Forms.GroupBox
	Public WithEvents CSComboBox1_1 As System.Windows.Forms.ComboBox
	Public WithEvents CSComboBox1_0 As System.Windows.Forms.ComboBox
	Public WithEvents lbl_Entyo_1 As System.Windows.Forms.Label
	Public WithEvents _LblScope_1 As System.Windows.Forms.Label
	Public WithEvents _LblScope_0 As System.Windows.Forms.Label
	Public WithEvents _LblScope_5 As System.Windows.Forms.Label
	Public WithEvents _LblScope_7 As System.Windows.Forms.Label
	Public WithEvents Frame1_1 As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Option1_1 = New System.Windows.Forms.RadioButton
		Me.Option1_0 = New System.Windows.Forms.RadioButton
		Me.Frame1_0 = New System.Windows.Forms.GroupBox
		Me._LblScope_6 = New System.Windows.Forms.Label
		Me._LblScope_2 = New System.Windows.Forms.Label
		Me._LblScope_3 = New System.Windows.Forms.Label
		Me.lbl_Syuten = New System.Windows.Forms.Label
		Me.lbl_Siten = New System.Windows.Forms.Label
		Me._LblScope_4 = New System.Windows.Forms.Label
		Me.lbl_Entyo_0 = New System.Windows.Forms.Label
		Me.Frame1_1 = New System.Windows.Forms.GroupBox
		Me.CSComboBox1_1 = New System.Windows.Forms.ComboBox
		Me.CSComboBox1_0 = New System.Windows.Forms.ComboBox
		Me.lbl_Entyo_1 = New System.Windows.Forms.Label
		Me._LblScope_1 = New System.Windows.Forms.Label
		Me._LblScope_0 = New System.Windows.Forms.Label
		Me._LblScope_5 = New System.Windows.Forms.Label
		Me._LblScope_7 = New System.Windows.Forms.Label
		Me.Button2 = New System.Windows.Forms.Button
		Me.Button1 = New System.Windows.Forms.Button
		Me.lblTitle = New System.Windows.Forms.Label
		Me.lblSJ = New System.Windows.Forms.Label
		Me.Frame1_0.SuspendLayout()
		Me.Frame1_1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Option1_1
		'
		Me.Option1_1.AutoSize = True
		Me.Option1_1.BackColor = System.Drawing.Color.Transparent
		Me.Option1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option1_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Option1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Option1_1.Location = New System.Drawing.Point(30, 203)
		Me.Option1_1.Name = "Option1_1"
		Me.Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option1_1.Size = New System.Drawing.Size(172, 17)
		Me.Option1_1.TabIndex = 1
		Me.Option1_1.TabStop = True
		Me.Option1_1.Text = "指定区間を計算する(&K)"
		Me.Option1_1.UseVisualStyleBackColor = False
		'
		'Option1_0
		'
		Me.Option1_0.AutoSize = True
		Me.Option1_0.BackColor = System.Drawing.Color.Transparent
		Me.Option1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option1_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Option1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Option1_0.Location = New System.Drawing.Point(30, 64)
		Me.Option1_0.Name = "Option1_0"
		Me.Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option1_0.Size = New System.Drawing.Size(158, 17)
		Me.Option1_0.TabIndex = 0
		Me.Option1_0.TabStop = True
		Me.Option1_0.Text = "全区間を計算する(&Z)"
		Me.Option1_0.UseVisualStyleBackColor = False
		'
		'Frame1_0
		'
		Me.Frame1_0.BackColor = System.Drawing.Color.Transparent
		Me.Frame1_0.Controls.Add(Me._LblScope_6)
		Me.Frame1_0.Controls.Add(Me._LblScope_2)
		Me.Frame1_0.Controls.Add(Me._LblScope_3)
		Me.Frame1_0.Controls.Add(Me.lbl_Syuten)
		Me.Frame1_0.Controls.Add(Me.lbl_Siten)
		Me.Frame1_0.Controls.Add(Me._LblScope_4)
		Me.Frame1_0.Controls.Add(Me.lbl_Entyo_0)
		Me.Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1_0.Location = New System.Drawing.Point(20, 67)
		Me.Frame1_0.Name = "Frame1_0"
		Me.Frame1_0.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1_0.Size = New System.Drawing.Size(381, 121)
		Me.Frame1_0.TabIndex = 5
		Me.Frame1_0.TabStop = False
		Me.Frame1_0.Text = "    "
		'
		'_LblScope_6
		'
		Me._LblScope_6.AutoSize = True
		Me._LblScope_6.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_6.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_6.Location = New System.Drawing.Point(338, 91)
		Me._LblScope_6.Name = "_LblScope_6"
		Me._LblScope_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_6.Size = New System.Drawing.Size(16, 12)
		Me._LblScope_6.TabIndex = 16
		Me._LblScope_6.Text = "ｍ"
		'
		'_LblScope_2
		'
		Me._LblScope_2.AutoSize = True
		Me._LblScope_2.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_2.Location = New System.Drawing.Point(168, 58)
		Me._LblScope_2.Name = "_LblScope_2"
		Me._LblScope_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_2.Size = New System.Drawing.Size(61, 12)
		Me._LblScope_2.TabIndex = 15
		Me._LblScope_2.Text = "終   点    :"
		'
		'_LblScope_3
		'
		Me._LblScope_3.AutoSize = True
		Me._LblScope_3.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_3.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_3.Location = New System.Drawing.Point(168, 26)
		Me._LblScope_3.Name = "_LblScope_3"
		Me._LblScope_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_3.Size = New System.Drawing.Size(61, 12)
		Me._LblScope_3.TabIndex = 14
		Me._LblScope_3.Text = "始   点    :"
		'
		'lbl_Syuten
		'
		Me.lbl_Syuten.BackColor = System.Drawing.Color.White
		Me.lbl_Syuten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbl_Syuten.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_Syuten.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbl_Syuten.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl_Syuten.Location = New System.Drawing.Point(235, 54)
		Me.lbl_Syuten.Name = "lbl_Syuten"
		Me.lbl_Syuten.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_Syuten.Size = New System.Drawing.Size(99, 20)
		Me.lbl_Syuten.TabIndex = 13
		Me.lbl_Syuten.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lbl_Siten
		'
		Me.lbl_Siten.BackColor = System.Drawing.Color.White
		Me.lbl_Siten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbl_Siten.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_Siten.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbl_Siten.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl_Siten.Location = New System.Drawing.Point(235, 22)
		Me.lbl_Siten.Name = "lbl_Siten"
		Me.lbl_Siten.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_Siten.Size = New System.Drawing.Size(99, 20)
		Me.lbl_Siten.TabIndex = 12
		Me.lbl_Siten.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_LblScope_4
		'
		Me._LblScope_4.AutoSize = True
		Me._LblScope_4.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_4.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_4.Location = New System.Drawing.Point(168, 90)
		Me._LblScope_4.Name = "_LblScope_4"
		Me._LblScope_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_4.Size = New System.Drawing.Size(61, 12)
		Me._LblScope_4.TabIndex = 11
		Me._LblScope_4.Text = "区間延長 :"
		'
		'lbl_Entyo_0
		'
		Me.lbl_Entyo_0.BackColor = System.Drawing.Color.White
		Me.lbl_Entyo_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbl_Entyo_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_Entyo_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbl_Entyo_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl_Entyo_0.Location = New System.Drawing.Point(235, 86)
		Me.lbl_Entyo_0.Name = "lbl_Entyo_0"
		Me.lbl_Entyo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_Entyo_0.Size = New System.Drawing.Size(99, 20)
		Me.lbl_Entyo_0.TabIndex = 10
		Me.lbl_Entyo_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame1_1
		'
		Me.Frame1_1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1_1.Controls.Add(Me.CSComboBox1_1)
		Me.Frame1_1.Controls.Add(Me.CSComboBox1_0)
		Me.Frame1_1.Controls.Add(Me.lbl_Entyo_1)
		Me.Frame1_1.Controls.Add(Me._LblScope_1)
		Me.Frame1_1.Controls.Add(Me._LblScope_0)
		Me.Frame1_1.Controls.Add(Me._LblScope_5)
		Me.Frame1_1.Controls.Add(Me._LblScope_7)
		Me.Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1_1.Location = New System.Drawing.Point(20, 206)
		Me.Frame1_1.Name = "Frame1_1"
		Me.Frame1_1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1_1.Size = New System.Drawing.Size(381, 121)
		Me.Frame1_1.TabIndex = 2
		Me.Frame1_1.TabStop = False
		Me.Frame1_1.Text = "    "
		'
		'CSComboBox1_1
		'
		Me.CSComboBox1_1.BackColor = System.Drawing.SystemColors.Window
		Me.CSComboBox1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CSComboBox1_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CSComboBox1_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.CSComboBox1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CSComboBox1_1.Location = New System.Drawing.Point(235, 55)
		Me.CSComboBox1_1.Name = "CSComboBox1_1"
		Me.CSComboBox1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CSComboBox1_1.Size = New System.Drawing.Size(117, 20)
		Me.CSComboBox1_1.TabIndex = 3
		'
		'CSComboBox1_0
		'
		Me.CSComboBox1_0.BackColor = System.Drawing.SystemColors.Window
		Me.CSComboBox1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.CSComboBox1_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CSComboBox1_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.CSComboBox1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CSComboBox1_0.Location = New System.Drawing.Point(235, 23)
		Me.CSComboBox1_0.Name = "CSComboBox1_0"
		Me.CSComboBox1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CSComboBox1_0.Size = New System.Drawing.Size(117, 20)
		Me.CSComboBox1_0.TabIndex = 1
		'
		'lbl_Entyo_1
		'
		Me.lbl_Entyo_1.BackColor = System.Drawing.Color.White
		Me.lbl_Entyo_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbl_Entyo_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_Entyo_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbl_Entyo_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl_Entyo_1.Location = New System.Drawing.Point(235, 86)
		Me.lbl_Entyo_1.Name = "lbl_Entyo_1"
		Me.lbl_Entyo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_Entyo_1.Size = New System.Drawing.Size(99, 20)
		Me.lbl_Entyo_1.TabIndex = 21
		Me.lbl_Entyo_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_LblScope_1
		'
		Me._LblScope_1.AutoSize = True
		Me._LblScope_1.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_1.Location = New System.Drawing.Point(164, 58)
		Me._LblScope_1.Name = "_LblScope_1"
		Me._LblScope_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_1.Size = New System.Drawing.Size(65, 12)
		Me._LblScope_1.TabIndex = 2
		Me._LblScope_1.Text = "終  点(&F):"
		'
		'_LblScope_0
		'
		Me._LblScope_0.AutoSize = True
		Me._LblScope_0.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_0.Location = New System.Drawing.Point(164, 26)
		Me._LblScope_0.Name = "_LblScope_0"
		Me._LblScope_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_0.Size = New System.Drawing.Size(65, 12)
		Me._LblScope_0.TabIndex = 0
		Me._LblScope_0.Text = "始  点(&S):"
		'
		'_LblScope_5
		'
		Me._LblScope_5.AutoSize = True
		Me._LblScope_5.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_5.Location = New System.Drawing.Point(164, 90)
		Me._LblScope_5.Name = "_LblScope_5"
		Me._LblScope_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_5.Size = New System.Drawing.Size(65, 12)
		Me._LblScope_5.TabIndex = 18
		Me._LblScope_5.Text = "区間延長 :"
		'
		'_LblScope_7
		'
		Me._LblScope_7.AutoSize = True
		Me._LblScope_7.BackColor = System.Drawing.Color.Transparent
		Me._LblScope_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._LblScope_7.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._LblScope_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LblScope_7.Location = New System.Drawing.Point(338, 93)
		Me._LblScope_7.Name = "_LblScope_7"
		Me._LblScope_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LblScope_7.Size = New System.Drawing.Size(16, 12)
		Me._LblScope_7.TabIndex = 17
		Me._LblScope_7.Text = "ｍ"
		'
		'Button2
		'
		Me.Button2.BackColor = System.Drawing.SystemColors.Control
		Me.Button2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button2.Location = New System.Drawing.Point(298, 346)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(112, 28)
		Me.Button2.TabIndex = 4
		Me.Button2.Text = "キャンセル(&C)"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(180, 346)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(112, 28)
		Me.Button1.TabIndex = 3
		Me.Button1.Text = "計算開始(&O)"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'lblTitle
		'
		Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblTitle.Location = New System.Drawing.Point(49, 9)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(195, 42)
		Me.lblTitle.TabIndex = 12
		Me.lblTitle.Text = "前計算の実行"
		Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblSJ
		'
		Me.lblSJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblSJ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblSJ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblSJ.Location = New System.Drawing.Point(250, 14)
		Me.lblSJ.Name = "lblSJ"
		Me.lblSJ.Size = New System.Drawing.Size(160, 32)
		Me.lblSJ.TabIndex = 13
		Me.lblSJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmCalcScope1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.ClientSize = New System.Drawing.Size(422, 386)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblSJ)
		Me.Controls.Add(Me.lblTitle)
		Me.Controls.Add(Me.Option1_1)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.Option1_0)
		Me.Controls.Add(Me.Frame1_0)
		Me.Controls.Add(Me.Frame1_1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(141, 126)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmCalcScope1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "前計算の実行"
		Me.Frame1_0.ResumeLayout(False)
		Me.Frame1_0.PerformLayout()
		Me.Frame1_1.ResumeLayout(False)
		Me.Frame1_1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lblSJ As System.Windows.Forms.Label
#End Region 
End Class
