<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalcCondition2
#Region "Windows フォーム デザイナで生成されたコード "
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
    Public WithEvents Lst順位決定 As System.Windows.Forms.ListBox
    Public WithEvents _Label_0 As System.Windows.Forms.Label
    Public WithEvents _Label_21 As System.Windows.Forms.Label
    Public WithEvents _Label_7 As System.Windows.Forms.Label
    Public WithEvents _Label_8 As System.Windows.Forms.Label
    Public WithEvents grp土質流用優先順位 As System.Windows.Forms.GroupBox
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grp土質流用優先順位 = New System.Windows.Forms.GroupBox()
        Me.btn戻す = New System.Windows.Forms.Button()
        Me.btn設定 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Lst選択土質名 = New System.Windows.Forms.ListBox()
        Me.Lst順位決定 = New System.Windows.Forms.ListBox()
        Me._Label_0 = New System.Windows.Forms.Label()
        Me._Label_21 = New System.Windows.Forms.Label()
        Me._Label_7 = New System.Windows.Forms.Label()
        Me._Label_8 = New System.Windows.Forms.Label()
        Me.lblタイトル = New System.Windows.Forms.Label()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.Lst順位決定_ID = New System.Windows.Forms.ListBox()
        Me.Lst選択土質_ID = New System.Windows.Forms.ListBox()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.grp土質流用優先順位.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp土質流用優先順位
        '
        Me.grp土質流用優先順位.BackColor = System.Drawing.Color.Transparent
        Me.grp土質流用優先順位.Controls.Add(Me.btn戻す)
        Me.grp土質流用優先順位.Controls.Add(Me.btn設定)
        Me.grp土質流用優先順位.Controls.Add(Me.Label13)
        Me.grp土質流用優先順位.Controls.Add(Me.Lst選択土質名)
        Me.grp土質流用優先順位.Controls.Add(Me.Lst順位決定)
        Me.grp土質流用優先順位.Controls.Add(Me._Label_0)
        Me.grp土質流用優先順位.Controls.Add(Me._Label_21)
        Me.grp土質流用優先順位.Controls.Add(Me._Label_7)
        Me.grp土質流用優先順位.Controls.Add(Me._Label_8)
        Me.grp土質流用優先順位.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grp土質流用優先順位.Location = New System.Drawing.Point(7, 70)
        Me.grp土質流用優先順位.Name = "grp土質流用優先順位"
        Me.grp土質流用優先順位.Padding = New System.Windows.Forms.Padding(0)
        Me.grp土質流用優先順位.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grp土質流用優先順位.Size = New System.Drawing.Size(395, 139)
        Me.grp土質流用優先順位.TabIndex = 2
        Me.grp土質流用優先順位.TabStop = False
        Me.grp土質流用優先順位.Text = "土質流用優先順位"
        '
        'btn戻す
        '
        Me.btn戻す.BackColor = System.Drawing.SystemColors.Control
        Me.btn戻す.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn戻す.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn戻す.Location = New System.Drawing.Point(160, 88)
        Me.btn戻す.Name = "btn戻す"
        Me.btn戻す.Size = New System.Drawing.Size(58, 35)
        Me.btn戻す.TabIndex = 8
        Me.btn戻す.Text = "戻す(&F)"
        Me.btn戻す.UseVisualStyleBackColor = True
        '
        'btn設定
        '
        Me.btn設定.BackColor = System.Drawing.SystemColors.Control
        Me.btn設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn設定.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn設定.Location = New System.Drawing.Point(160, 44)
        Me.btn設定.Name = "btn設定"
        Me.btn設定.Size = New System.Drawing.Size(58, 35)
        Me.btn設定.TabIndex = 7
        Me.btn設定.Text = "設定(&G)"
        Me.btn設定.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Blue
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(7, -2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(109, 20)
        Me.Label13.TabIndex = 116
        Me.Label13.Text = "土質流用優先順位"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lst選択土質名
        '
        Me.Lst選択土質名.BackColor = System.Drawing.SystemColors.Window
        Me.Lst選択土質名.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lst選択土質名.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lst選択土質名.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lst選択土質名.ItemHeight = 12
        Me.Lst選択土質名.Location = New System.Drawing.Point(6, 38)
        Me.Lst選択土質名.Name = "Lst選択土質名"
        Me.Lst選択土質名.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lst選択土質名.Size = New System.Drawing.Size(151, 88)
        Me.Lst選択土質名.TabIndex = 4
        '
        'Lst順位決定
        '
        Me.Lst順位決定.BackColor = System.Drawing.SystemColors.Window
        Me.Lst順位決定.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lst順位決定.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lst順位決定.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lst順位決定.ItemHeight = 12
        Me.Lst順位決定.Location = New System.Drawing.Point(238, 38)
        Me.Lst順位決定.Name = "Lst順位決定"
        Me.Lst順位決定.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lst順位決定.Size = New System.Drawing.Size(151, 88)
        Me.Lst順位決定.TabIndex = 6
        '
        '_Label_0
        '
        Me._Label_0.BackColor = System.Drawing.Color.Transparent
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_0.ForeColor = System.Drawing.Color.Red
        Me._Label_0.Location = New System.Drawing.Point(219, 23)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(24, 12)
        Me._Label_0.TabIndex = 12
        Me._Label_0.Text = "順位"
        Me._Label_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label_21
        '
        Me._Label_21.BackColor = System.Drawing.Color.Transparent
        Me._Label_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_21.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_21.ForeColor = System.Drawing.Color.Red
        Me._Label_21.Location = New System.Drawing.Point(214, 40)
        Me._Label_21.Name = "_Label_21"
        Me._Label_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_21.Size = New System.Drawing.Size(22, 85)
        Me._Label_21.TabIndex = 11
        Me._Label_21.Text = " 1  2  3  4  5  6  7  8  9 10  "
        Me._Label_21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label_7
        '
        Me._Label_7.BackColor = System.Drawing.Color.Transparent
        Me._Label_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_7.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_7.Location = New System.Drawing.Point(7, 22)
        Me._Label_7.Name = "_Label_7"
        Me._Label_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_7.Size = New System.Drawing.Size(150, 16)
        Me._Label_7.TabIndex = 3
        Me._Label_7.Text = "選択土質名(&A)"
        Me._Label_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label_8
        '
        Me._Label_8.BackColor = System.Drawing.Color.Transparent
        Me._Label_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_8.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_8.ForeColor = System.Drawing.Color.Red
        Me._Label_8.Location = New System.Drawing.Point(238, 22)
        Me._Label_8.Name = "_Label_8"
        Me._Label_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_8.Size = New System.Drawing.Size(150, 16)
        Me._Label_8.TabIndex = 5
        Me._Label_8.Text = "順位決定(&S)"
        Me._Label_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblタイトル
        '
        Me.lblタイトル.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblタイトル.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblタイトル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblタイトル.ForeColor = System.Drawing.Color.Black
        Me.lblタイトル.Location = New System.Drawing.Point(54, 9)
        Me.lblタイトル.Name = "lblタイトル"
        Me.lblタイトル.Size = New System.Drawing.Size(303, 42)
        Me.lblタイトル.TabIndex = 115
        Me.lblタイトル.Text = "ユーザ優先順位の設定"
        Me.lblタイトル.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(182, 229)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 0
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'Lst順位決定_ID
        '
        Me.Lst順位決定_ID.FormattingEnabled = True
        Me.Lst順位決定_ID.ItemHeight = 12
        Me.Lst順位決定_ID.Location = New System.Drawing.Point(507, 92)
        Me.Lst順位決定_ID.Name = "Lst順位決定_ID"
        Me.Lst順位決定_ID.Size = New System.Drawing.Size(88, 88)
        Me.Lst順位決定_ID.TabIndex = 118
        Me.Lst順位決定_ID.TabStop = False
        '
        'Lst選択土質_ID
        '
        Me.Lst選択土質_ID.FormattingEnabled = True
        Me.Lst選択土質_ID.ItemHeight = 12
        Me.Lst選択土質_ID.Location = New System.Drawing.Point(416, 92)
        Me.Lst選択土質_ID.Name = "Lst選択土質_ID"
        Me.Lst選択土質_ID.Size = New System.Drawing.Size(85, 88)
        Me.Lst選択土質_ID.TabIndex = 119
        Me.Lst選択土質_ID.TabStop = False
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(293, 229)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 117
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'frmCalcCondition2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(410, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.Lst選択土質_ID)
        Me.Controls.Add(Me.Lst順位決定_ID)
        Me.Controls.Add(Me.btn終了)
        Me.Controls.Add(Me.lblタイトル)
        Me.Controls.Add(Me.grp土質流用優先順位)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalcCondition2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ユーザ優先順位の設定"
        Me.grp土質流用優先順位.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Lst選択土質名 As System.Windows.Forms.ListBox
    Friend WithEvents lblタイトル As System.Windows.Forms.Label
    Friend WithEvents btn戻す As System.Windows.Forms.Button
    Friend WithEvents btn設定 As System.Windows.Forms.Button
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Friend WithEvents Lst順位決定_ID As System.Windows.Forms.ListBox
    Friend WithEvents Lst選択土質_ID As System.Windows.Forms.ListBox
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
#End Region 
End Class
