<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrinterSetup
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
	Public WithEvents lblPrinterInfo2 As System.Windows.Forms.Label
	Public WithEvents lblPrinterInfo1 As System.Windows.Forms.Label
	Public WithEvents lblBasho As System.Windows.Forms.Label
	Public WithEvents lblPrinter As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblPrinterInfo2 = New System.Windows.Forms.Label()
        Me.lblPrinterInfo1 = New System.Windows.Forms.Label()
        Me.lblBasho = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.btnHenko = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame1.Controls.Add(Me.lblPrinterInfo2)
        Me.Frame1.Controls.Add(Me.lblPrinterInfo1)
        Me.Frame1.Controls.Add(Me.lblBasho)
        Me.Frame1.Controls.Add(Me.lblPrinter)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(20, 20)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(435, 85)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "現在の設定"
        '
        'lblPrinterInfo2
        '
        Me.lblPrinterInfo2.BackColor = System.Drawing.Color.Transparent
        Me.lblPrinterInfo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrinterInfo2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterInfo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinterInfo2.Location = New System.Drawing.Point(98, 55)
        Me.lblPrinterInfo2.Name = "lblPrinterInfo2"
        Me.lblPrinterInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrinterInfo2.Size = New System.Drawing.Size(330, 13)
        Me.lblPrinterInfo2.TabIndex = 4
        '
        'lblPrinterInfo1
        '
        Me.lblPrinterInfo1.BackColor = System.Drawing.Color.Transparent
        Me.lblPrinterInfo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrinterInfo1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterInfo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinterInfo1.Location = New System.Drawing.Point(98, 27)
        Me.lblPrinterInfo1.Name = "lblPrinterInfo1"
        Me.lblPrinterInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrinterInfo1.Size = New System.Drawing.Size(330, 13)
        Me.lblPrinterInfo1.TabIndex = 3
        '
        'lblBasho
        '
        Me.lblBasho.BackColor = System.Drawing.Color.Transparent
        Me.lblBasho.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBasho.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBasho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBasho.Location = New System.Drawing.Point(28, 55)
        Me.lblBasho.Name = "lblBasho"
        Me.lblBasho.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBasho.Size = New System.Drawing.Size(59, 13)
        Me.lblBasho.TabIndex = 2
        Me.lblBasho.Text = "場所："
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.Transparent
        Me.lblPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinter.Location = New System.Drawing.Point(28, 27)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrinter.Size = New System.Drawing.Size(59, 13)
        Me.lblPrinter.TabIndex = 1
        Me.lblPrinter.Text = "プリンタ名："
        '
        'btnHenko
        '
        Me.btnHenko.BackColor = System.Drawing.SystemColors.Control
        Me.btnHenko.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHenko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHenko.Location = New System.Drawing.Point(279, 111)
        Me.btnHenko.Name = "btnHenko"
        Me.btnHenko.Size = New System.Drawing.Size(85, 25)
        Me.btnHenko.TabIndex = 1
        Me.btnHenko.Text = "変更(&C)"
        Me.btnHenko.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(370, 111)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmPrinterSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(476, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHenko)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(177, 195)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrinterSetup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHenko As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
#End Region 
End Class
