<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubMain
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

        '2016/4/28 追加
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
    Public WithEvents optSubMain1 As System.Windows.Forms.RadioButton
    Public WithEvents optSubMain0 As System.Windows.Forms.RadioButton
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.optSubMain1 = New System.Windows.Forms.RadioButton
        Me.optSubMain0 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnJikko = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.optSubMain1)
        Me.Frame1.Controls.Add(Me.optSubMain0)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.Black
        Me.Frame1.Location = New System.Drawing.Point(63, 78)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(373, 117)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "工事種別"
        '
        'optSubMain1
        '
        Me.optSubMain1.BackColor = System.Drawing.Color.Transparent
        Me.optSubMain1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSubMain1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSubMain1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSubMain1.Location = New System.Drawing.Point(118, 75)
        Me.optSubMain1.Name = "optSubMain1"
        Me.optSubMain1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSubMain1.Size = New System.Drawing.Size(146, 22)
        Me.optSubMain1.TabIndex = 1
        Me.optSubMain1.TabStop = True
        Me.optSubMain1.Text = "河川土工(&K)"
        Me.optSubMain1.UseVisualStyleBackColor = False
        '
        'optSubMain0
        '
        Me.optSubMain0.BackColor = System.Drawing.Color.Transparent
        Me.optSubMain0.Checked = True
        Me.optSubMain0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSubMain0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSubMain0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSubMain0.Location = New System.Drawing.Point(118, 36)
        Me.optSubMain0.Name = "optSubMain0"
        Me.optSubMain0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSubMain0.Size = New System.Drawing.Size(146, 22)
        Me.optSubMain0.TabIndex = 0
        Me.optSubMain0.TabStop = True
        Me.optSubMain0.Text = "道路土工(&R)"
        Me.optSubMain0.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(152, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 41)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "工事種別選択"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnJikko
        '
        Me.btnJikko.BackColor = System.Drawing.SystemColors.Control
        Me.btnJikko.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJikko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnJikko.Location = New System.Drawing.Point(25, 229)
        Me.btnJikko.Name = "btnJikko"
        Me.btnJikko.Size = New System.Drawing.Size(217, 49)
        Me.btnJikko.TabIndex = 8
        Me.btnJikko.Text = "実　行(&O)"
        Me.btnJikko.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.SystemColors.Control
        Me.btnExit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExit.Location = New System.Drawing.Point(257, 229)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(217, 49)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "The Earth Worksの終了(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmSubMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(498, 308)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnJikko)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "工事種別選択"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnJikko As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
#End Region
End Class
