<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKosyuItiran3
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = frmMother
		frmMother.Show()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents cbo移動 As System.Windows.Forms.ComboBox
	Public WithEvents txt工種番号_移動先 As System.Windows.Forms.TextBox
	Public WithEvents txt工種番号_移動元 As System.Windows.Forms.TextBox
	Public WithEvents _Label_3 As System.Windows.Forms.Label
	Public WithEvents _Label_2 As System.Windows.Forms.Label
	Public WithEvents _Label_1 As System.Windows.Forms.Label
	Public WithEvents _Label_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cbo移動 = New System.Windows.Forms.ComboBox
		Me.txt工種番号_移動先 = New System.Windows.Forms.TextBox
		Me.txt工種番号_移動元 = New System.Windows.Forms.TextBox
		Me._Label_3 = New System.Windows.Forms.Label
		Me._Label_2 = New System.Windows.Forms.Label
		Me._Label_1 = New System.Windows.Forms.Label
		Me._Label_0 = New System.Windows.Forms.Label
		Me.btn閉じる = New System.Windows.Forms.Button
		Me.btn実行 = New System.Windows.Forms.Button
		Me.lbl初期設定 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cbo移動
		'
		Me.cbo移動.BackColor = System.Drawing.SystemColors.Window
		Me.cbo移動.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbo移動.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbo移動.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cbo移動.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbo移動.Items.AddRange(New Object() {"上", "下"})
		Me.cbo移動.Location = New System.Drawing.Point(255, 74)
		Me.cbo移動.Name = "cbo移動"
		Me.cbo移動.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbo移動.Size = New System.Drawing.Size(41, 20)
		Me.cbo移動.TabIndex = 5
		'
		'txt工種番号_移動先
		'
		Me.txt工種番号_移動先.AcceptsReturn = True
		Me.txt工種番号_移動先.BackColor = System.Drawing.SystemColors.Window
		Me.txt工種番号_移動先.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txt工種番号_移動先.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt工種番号_移動先.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt工種番号_移動先.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.txt工種番号_移動先.Location = New System.Drawing.Point(174, 74)
		Me.txt工種番号_移動先.MaxLength = 3
		Me.txt工種番号_移動先.Name = "txt工種番号_移動先"
		Me.txt工種番号_移動先.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txt工種番号_移動先.Size = New System.Drawing.Size(39, 19)
		Me.txt工種番号_移動先.TabIndex = 3
		Me.txt工種番号_移動先.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txt工種番号_移動元
		'
		Me.txt工種番号_移動元.AcceptsReturn = True
		Me.txt工種番号_移動元.BackColor = System.Drawing.SystemColors.Window
		Me.txt工種番号_移動元.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txt工種番号_移動元.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt工種番号_移動元.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt工種番号_移動元.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.txt工種番号_移動元.Location = New System.Drawing.Point(94, 74)
		Me.txt工種番号_移動元.MaxLength = 3
		Me.txt工種番号_移動元.Name = "txt工種番号_移動元"
		Me.txt工種番号_移動元.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txt工種番号_移動元.Size = New System.Drawing.Size(39, 19)
		Me.txt工種番号_移動元.TabIndex = 1
		Me.txt工種番号_移動元.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_Label_3
		'
		Me._Label_3.AutoSize = True
		Me._Label_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_3.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_3.Location = New System.Drawing.Point(302, 78)
		Me._Label_3.Name = "_Label_3"
		Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_3.Size = New System.Drawing.Size(79, 12)
		Me._Label_3.TabIndex = 9
		Me._Label_3.Text = "に移動します。"
		'
		'_Label_2
		'
		Me._Label_2.AutoSize = True
		Me._Label_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_2.Location = New System.Drawing.Point(218, 78)
		Me._Label_2.Name = "_Label_2"
		Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_2.Size = New System.Drawing.Size(31, 12)
		Me._Label_2.TabIndex = 4
		Me._Label_2.Text = "の(&L)"
		'
		'_Label_1
		'
		Me._Label_1.AutoSize = True
		Me._Label_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_1.Location = New System.Drawing.Point(138, 78)
		Me._Label_1.Name = "_Label_1"
		Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_1.Size = New System.Drawing.Size(31, 12)
		Me._Label_1.TabIndex = 2
		Me._Label_1.Text = "を(&T)"
		'
		'_Label_0
		'
		Me._Label_0.AutoSize = True
		Me._Label_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_0.Location = New System.Drawing.Point(15, 78)
		Me._Label_0.Name = "_Label_0"
		Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_0.Size = New System.Drawing.Size(74, 12)
		Me._Label_0.TabIndex = 0
		Me._Label_0.Text = "工種番号：(&F)"
		'
		'btn閉じる
		'
		Me.btn閉じる.BackColor = System.Drawing.SystemColors.Control
		Me.btn閉じる.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btn閉じる.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btn閉じる.Location = New System.Drawing.Point(271, 118)
		Me.btn閉じる.Name = "btn閉じる"
		Me.btn閉じる.Size = New System.Drawing.Size(105, 25)
		Me.btn閉じる.TabIndex = 7
		Me.btn閉じる.Text = "閉じる(&C)"
		Me.btn閉じる.UseVisualStyleBackColor = True
		'
		'btn実行
		'
		Me.btn実行.BackColor = System.Drawing.SystemColors.Control
		Me.btn実行.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btn実行.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btn実行.Location = New System.Drawing.Point(159, 118)
		Me.btn実行.Name = "btn実行"
		Me.btn実行.Size = New System.Drawing.Size(105, 25)
		Me.btn実行.TabIndex = 6
		Me.btn実行.Text = "実行(&O)"
		Me.btn実行.UseVisualStyleBackColor = True
		'
		'lbl初期設定
		'
		Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
		Me.lbl初期設定.Location = New System.Drawing.Point(93, 9)
		Me.lbl初期設定.Name = "lbl初期設定"
		Me.lbl初期設定.Size = New System.Drawing.Size(208, 41)
		Me.lbl初期設定.TabIndex = 117
		Me.lbl初期設定.Text = "行移動の指定"
		Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmKosyuItiran3
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(395, 152)
		Me.ControlBox = False
		Me.Controls.Add(Me.lbl初期設定)
		Me.Controls.Add(Me.btn閉じる)
		Me.Controls.Add(Me.btn実行)
		Me.Controls.Add(Me.cbo移動)
		Me.Controls.Add(Me.txt工種番号_移動先)
		Me.Controls.Add(Me.txt工種番号_移動元)
		Me.Controls.Add(Me._Label_3)
		Me.Controls.Add(Me._Label_2)
		Me.Controls.Add(Me._Label_1)
		Me.Controls.Add(Me._Label_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmKosyuItiran3"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "行移動の指定"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents btn閉じる As System.Windows.Forms.Button
	Friend WithEvents btn実行 As System.Windows.Forms.Button
	Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
#End Region 
End Class
