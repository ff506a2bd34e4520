<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSection3
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで必要です。"

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents CSComboBox0 As System.Windows.Forms.ComboBox
    Public WithEvents CSComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents _LblScope_0 As System.Windows.Forms.Label
    Public WithEvents _LblScope_1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CSComboBox0 = New System.Windows.Forms.ComboBox
        Me.CSComboBox1 = New System.Windows.Forms.ComboBox
        Me._LblScope_0 = New System.Windows.Forms.Label
        Me._LblScope_1 = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnJikko = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CSComboBox0
        '
        Me.CSComboBox0.BackColor = System.Drawing.SystemColors.Window
        Me.CSComboBox0.Cursor = System.Windows.Forms.Cursors.Default
        Me.CSComboBox0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CSComboBox0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CSComboBox0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CSComboBox0.Location = New System.Drawing.Point(83, 75)
        Me.CSComboBox0.Name = "CSComboBox0"
        Me.CSComboBox0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CSComboBox0.Size = New System.Drawing.Size(200, 20)
        Me.CSComboBox0.TabIndex = 1
        '
        'CSComboBox1
        '
        Me.CSComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.CSComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CSComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CSComboBox1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CSComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CSComboBox1.Location = New System.Drawing.Point(83, 106)
        Me.CSComboBox1.Name = "CSComboBox1"
        Me.CSComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CSComboBox1.Size = New System.Drawing.Size(200, 20)
        Me.CSComboBox1.TabIndex = 3
        '
        '_LblScope_0
        '
        Me._LblScope_0.BackColor = System.Drawing.Color.Transparent
        Me._LblScope_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblScope_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LblScope_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LblScope_0.Location = New System.Drawing.Point(25, 79)
        Me._LblScope_0.Name = "_LblScope_0"
        Me._LblScope_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblScope_0.Size = New System.Drawing.Size(55, 11)
        Me._LblScope_0.TabIndex = 0
        Me._LblScope_0.Text = "開始(&S)："
        '
        '_LblScope_1
        '
        Me._LblScope_1.BackColor = System.Drawing.Color.Transparent
        Me._LblScope_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblScope_1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LblScope_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LblScope_1.Location = New System.Drawing.Point(25, 110)
        Me._LblScope_1.Name = "_LblScope_1"
        Me._LblScope_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblScope_1.Size = New System.Drawing.Size(55, 15)
        Me._LblScope_1.TabIndex = 2
        Me._LblScope_1.Text = "終了(&F)："
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(47, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(214, 42)
        Me.lblTitle.TabIndex = 124
        Me.lblTitle.Text = "削除範囲の指定"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnJikko
        '
        Me.btnJikko.BackColor = System.Drawing.SystemColors.Control
        Me.btnJikko.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJikko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnJikko.Location = New System.Drawing.Point(41, 152)
        Me.btnJikko.Name = "btnJikko"
        Me.btnJikko.Size = New System.Drawing.Size(105, 25)
        Me.btnJikko.TabIndex = 125
        Me.btnJikko.Text = "実行(&O)"
        Me.btnJikko.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(163, 152)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(105, 25)
        Me.btnClose.TabIndex = 126
        Me.btnClose.Text = "閉じる(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSection3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(308, 204)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnJikko)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.CSComboBox0)
        Me.Controls.Add(Me.CSComboBox1)
        Me.Controls.Add(Me._LblScope_0)
        Me.Controls.Add(Me._LblScope_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSection3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "削除範囲の指定"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnJikko As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
#End Region
End Class
