<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKOSYUSENTAKU3
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblタイトル = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt移動元 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt移動先 = New System.Windows.Forms.TextBox()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.btn実行 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblタイトル
        '
        Me.lblタイトル.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblタイトル.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblタイトル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblタイトル.ForeColor = System.Drawing.Color.Black
        Me.lblタイトル.Location = New System.Drawing.Point(40, 9)
        Me.lblタイトル.Name = "lblタイトル"
        Me.lblタイトル.Size = New System.Drawing.Size(223, 42)
        Me.lblタイトル.TabIndex = 116
        Me.lblタイトル.Text = "移動位置の指定"
        Me.lblタイトル.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "移動元順番(&M)："
        '
        'txt移動元
        '
        Me.txt移動元.AcceptsReturn = True
        Me.txt移動元.BackColor = System.Drawing.SystemColors.Window
        Me.txt移動元.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt移動元.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt移動元.Location = New System.Drawing.Point(106, 76)
        Me.txt移動元.MaxLength = 3
        Me.txt移動元.Name = "txt移動元"
        Me.txt移動元.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt移動元.Size = New System.Drawing.Size(43, 19)
        Me.txt移動元.TabIndex = 1
        Me.txt移動元.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "移動先順番(&S)："
        '
        'txt移動先
        '
        Me.txt移動先.AcceptsReturn = True
        Me.txt移動先.BackColor = System.Drawing.SystemColors.Window
        Me.txt移動先.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt移動先.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt移動先.Location = New System.Drawing.Point(106, 107)
        Me.txt移動先.MaxLength = 3
        Me.txt移動先.Name = "txt移動先"
        Me.txt移動先.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt移動先.Size = New System.Drawing.Size(43, 19)
        Me.txt移動先.TabIndex = 3
        Me.txt移動先.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn閉じる
        '
        Me.btn閉じる.BackColor = System.Drawing.SystemColors.Control
        Me.btn閉じる.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn閉じる.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn閉じる.Location = New System.Drawing.Point(182, 105)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(105, 25)
        Me.btn閉じる.TabIndex = 5
        Me.btn閉じる.Text = "閉じる(&C)"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'btn実行
        '
        Me.btn実行.BackColor = System.Drawing.SystemColors.Control
        Me.btn実行.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn実行.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn実行.Location = New System.Drawing.Point(182, 74)
        Me.btn実行.Name = "btn実行"
        Me.btn実行.Size = New System.Drawing.Size(105, 25)
        Me.btn実行.TabIndex = 4
        Me.btn実行.Text = "実行(&O)"
        Me.btn実行.UseVisualStyleBackColor = True
        '
        'frmKOSYUSENTAKU3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(303, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.btn実行)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt移動先)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt移動元)
        Me.Controls.Add(Me.lblタイトル)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKOSYUSENTAKU3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "移動位置の指定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblタイトル As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txt移動元 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txt移動先 As System.Windows.Forms.TextBox
    Friend WithEvents btn閉じる As System.Windows.Forms.Button
    Friend WithEvents btn実行 As System.Windows.Forms.Button
End Class
