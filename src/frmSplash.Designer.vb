<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSplash
	Inherits System.Windows.Forms.Form
    Public WithEvents Timer1 As System.Windows.Forms.Timer
#Region "Windows フォーム デザイナで生成されたコード "
	'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	'コード エディタを使って変更しないで下さい。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Timer1 = New System.Windows.Forms.Timer(components)
        Me.lblProduct2 = New System.Windows.Forms.Label()
        Me.lblProduct1 = New System.Windows.Forms.Label()
        Me.lblProductJP = New System.Windows.Forms.Label()
        Me.lblGuide = New System.Windows.Forms.Label()
        Me.lblLicense0 = New System.Windows.Forms.Label()
        Me.lblLicense1 = New System.Windows.Forms.Label()
        Me.lblSeisaku = New System.Windows.Forms.Label()
        Me.lblKansyu = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.lblKansyuName = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblVar = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 800
        '
        'lblProduct2
        '
        Me.lblProduct2.BackColor = System.Drawing.Color.Transparent
        Me.lblProduct2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProduct2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProduct2.ForeColor = System.Drawing.Color.LightSeaGreen
        Me.lblProduct2.Location = New System.Drawing.Point(49, 435)
        Me.lblProduct2.Name = "lblProduct2"
        Me.lblProduct2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProduct2.Size = New System.Drawing.Size(350, 62)
        Me.lblProduct2.TabIndex = 18
        Me.lblProduct2.Text = "The Earth Works"
        '
        'lblProduct1
        '
        Me.lblProduct1.BackColor = System.Drawing.Color.Transparent
        Me.lblProduct1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProduct1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProduct1.ForeColor = System.Drawing.Color.Lime
        Me.lblProduct1.Location = New System.Drawing.Point(49, 435)
        Me.lblProduct1.Name = "lblProduct1"
        Me.lblProduct1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProduct1.Size = New System.Drawing.Size(338, 49)
        Me.lblProduct1.TabIndex = 19
        Me.lblProduct1.Text = "The Earth Works"
        '
        'lblProductJP
        '
        Me.lblProductJP.AutoSize = True
        Me.lblProductJP.BackColor = System.Drawing.Color.Transparent
        Me.lblProductJP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductJP.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProductJP.ForeColor = System.Drawing.Color.Cyan
        Me.lblProductJP.Location = New System.Drawing.Point(27, 404)
        Me.lblProductJP.Name = "lblProductJP"
        Me.lblProductJP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductJP.Size = New System.Drawing.Size(76, 21)
        Me.lblProductJP.TabIndex = 20
        Me.lblProductJP.Text = "製品名"
        '
        'lblGuide
        '
        Me.lblGuide.BackColor = System.Drawing.Color.Transparent
        Me.lblGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGuide.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGuide.ForeColor = System.Drawing.Color.Lime
        Me.lblGuide.Location = New System.Drawing.Point(12, 518)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGuide.Size = New System.Drawing.Size(311, 15)
        Me.lblGuide.TabIndex = 21
        Me.lblGuide.Text = "クリックするか、何かキーを押してください。"
        '
        'lblLicense0
        '
        Me.lblLicense0.BackColor = System.Drawing.Color.Transparent
        Me.lblLicense0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLicense0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicense0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLicense0.Location = New System.Drawing.Point(544, 9)
        Me.lblLicense0.Name = "lblLicense0"
        Me.lblLicense0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLicense0.Size = New System.Drawing.Size(67, 13)
        Me.lblLicense0.TabIndex = 23
        Me.lblLicense0.Text = "User No."
        '
        'lblLicense1
        '
        Me.lblLicense1.AutoSize = True
        Me.lblLicense1.BackColor = System.Drawing.Color.Transparent
        Me.lblLicense1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLicense1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicense1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLicense1.Location = New System.Drawing.Point(598, 9)
        Me.lblLicense1.Name = "lblLicense1"
        Me.lblLicense1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLicense1.Size = New System.Drawing.Size(43, 13)
        Me.lblLicense1.TabIndex = 24
        Me.lblLicense1.Text = "XXXX"
        '
        'lblSeisaku
        '
        Me.lblSeisaku.BackColor = System.Drawing.Color.Transparent
        Me.lblSeisaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSeisaku.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeisaku.ForeColor = System.Drawing.Color.Cyan
        Me.lblSeisaku.Location = New System.Drawing.Point(323, 504)
        Me.lblSeisaku.Name = "lblSeisaku"
        Me.lblSeisaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSeisaku.Size = New System.Drawing.Size(63, 14)
        Me.lblSeisaku.TabIndex = 28
        Me.lblSeisaku.Text = "制作・著作"
        '
        'lblKansyu
        '
        Me.lblKansyu.BackColor = System.Drawing.Color.Transparent
        Me.lblKansyu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKansyu.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKansyu.ForeColor = System.Drawing.Color.Cyan
        Me.lblKansyu.Location = New System.Drawing.Point(326, 521)
        Me.lblKansyu.Name = "lblKansyu"
        Me.lblKansyu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKansyu.Size = New System.Drawing.Size(54, 12)
        Me.lblKansyu.TabIndex = 29
        Me.lblKansyu.Text = "監      修"
        Me.lblKansyu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompanyName.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCompanyName.ForeColor = System.Drawing.Color.Cyan
        Me.lblCompanyName.Location = New System.Drawing.Point(389, 503)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompanyName.Size = New System.Drawing.Size(46, 13)
        Me.lblCompanyName.TabIndex = 30
        Me.lblCompanyName.Text = "会社名"
        '
        'lblKansyuName
        '
        Me.lblKansyuName.AutoSize = True
        Me.lblKansyuName.BackColor = System.Drawing.Color.Transparent
        Me.lblKansyuName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKansyuName.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKansyuName.ForeColor = System.Drawing.Color.Cyan
        Me.lblKansyuName.Location = New System.Drawing.Point(389, 520)
        Me.lblKansyuName.Name = "lblKansyuName"
        Me.lblKansyuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKansyuName.Size = New System.Drawing.Size(202, 13)
        Me.lblKansyuName.TabIndex = 31
        Me.lblKansyuName.Text = "架空県建設局品質管理係"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Lime
        Me.lblVersion.Location = New System.Drawing.Point(425, 450)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(80, 19)
        Me.lblVersion.TabIndex = 32
        Me.lblVersion.Text = "ﾊﾞｰｼﾞｮﾝ"
        '
        'lblVar
        '
        Me.lblVar.AutoSize = True
        Me.lblVar.BackColor = System.Drawing.Color.Transparent
        Me.lblVar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVar.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVar.ForeColor = System.Drawing.Color.Cyan
        Me.lblVar.Location = New System.Drawing.Point(344, 450)
        Me.lblVar.Name = "lblVar"
        Me.lblVar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVar.Size = New System.Drawing.Size(85, 19)
        Me.lblVar.TabIndex = 33
        Me.lblVar.Text = "ﾊﾞｰｼﾞｮﾝ."
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = My.Resources.Resources.Yacht
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(652, 542)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLicense1)
        Me.Controls.Add(Me.lblVar)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblProduct1)
        Me.Controls.Add(Me.lblProductJP)
        Me.Controls.Add(Me.lblProduct2)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.lblKansyuName)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.lblKansyu)
        Me.Controls.Add(Me.lblSeisaku)
        Me.Controls.Add(Me.lblLicense0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(14, 91)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "The Earth Works"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Public WithEvents lblProduct2 As System.Windows.Forms.Label
    Public WithEvents lblProduct1 As System.Windows.Forms.Label
    Public WithEvents lblProductJP As System.Windows.Forms.Label
    Public WithEvents lblGuide As System.Windows.Forms.Label
    Public WithEvents lblLicense0 As System.Windows.Forms.Label
    Public WithEvents lblLicense1 As System.Windows.Forms.Label
    Public WithEvents lblSeisaku As System.Windows.Forms.Label
    Public WithEvents lblKansyu As System.Windows.Forms.Label
    Public WithEvents lblCompanyName As System.Windows.Forms.Label
    Public WithEvents lblKansyuName As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents lblVar As System.Windows.Forms.Label
#End Region
End Class
