<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllSuryoChk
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

    Public WithEvents _Label1_7 As System.Windows.Forms.Label
    Public WithEvents lbl_OKNG_1 As System.Windows.Forms.Label
    Public WithEvents lbl_OKNG_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents Label1_2 As System.Windows.Forms.Label
    Public WithEvents Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._Label1_7 = New System.Windows.Forms.Label
        Me.lbl_OKNG_1 = New System.Windows.Forms.Label
        Me.lbl_OKNG_0 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me.Label1_2 = New System.Windows.Forms.Label
        Me.Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.CSCmdBtn_1 = New System.Windows.Forms.Button
        Me.CSCmdBtn_0 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        '_Label1_7
        '
        Me._Label1_7.BackColor = System.Drawing.Color.Transparent
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_7.ForeColor = System.Drawing.Color.Blue
        Me._Label1_7.Location = New System.Drawing.Point(24, 264)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(547, 25)
        Me._Label1_7.TabIndex = 11
        Me._Label1_7.Text = "［原因］③  切土工が全くない場合は、[ＯＫ]ボタンをクリックして下さい。"
        '
        'lbl_OKNG_1
        '
        Me.lbl_OKNG_1.BackColor = System.Drawing.Color.Cyan
        Me.lbl_OKNG_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_OKNG_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_OKNG_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_OKNG_1.ForeColor = System.Drawing.Color.Red
        Me.lbl_OKNG_1.Location = New System.Drawing.Point(536, 99)
        Me.lbl_OKNG_1.Name = "lbl_OKNG_1"
        Me.lbl_OKNG_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_OKNG_1.Size = New System.Drawing.Size(45, 21)
        Me.lbl_OKNG_1.TabIndex = 10
        Me.lbl_OKNG_1.Text = "ＯＫ"
        Me.lbl_OKNG_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_OKNG_0
        '
        Me.lbl_OKNG_0.BackColor = System.Drawing.Color.Cyan
        Me.lbl_OKNG_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_OKNG_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_OKNG_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_OKNG_0.ForeColor = System.Drawing.Color.Red
        Me.lbl_OKNG_0.Location = New System.Drawing.Point(536, 63)
        Me.lbl_OKNG_0.Name = "lbl_OKNG_0"
        Me.lbl_OKNG_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_OKNG_0.Size = New System.Drawing.Size(45, 21)
        Me.lbl_OKNG_0.TabIndex = 9
        Me.lbl_OKNG_0.Text = "ＯＫ"
        Me.lbl_OKNG_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_6
        '
        Me._Label1_6.BackColor = System.Drawing.Color.Transparent
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label1_6.Location = New System.Drawing.Point(24, 292)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(534, 21)
        Me._Label1_6.TabIndex = 6
        Me._Label1_6.Text = "［対策］そのまま続行　　　　　　　　　 　　　→　[ＯＫ]を選択"
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.Color.Transparent
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_5.ForeColor = System.Drawing.Color.Blue
        Me._Label1_5.Location = New System.Drawing.Point(24, 228)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(534, 42)
        Me._Label1_5.TabIndex = 5
        Me._Label1_5.Text = "［原因］②　①による異常が認められない場合は、端数調整計算による                  誤差集合が考えられます。"
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label1_4.Location = New System.Drawing.Point(24, 174)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(532, 22)
        Me._Label1_4.TabIndex = 4
        Me._Label1_4.Text = "［対策］「９ 縦断流用設定及び後計算」に戻る　→　[ＮＧ]を選択"
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_3.ForeColor = System.Drawing.Color.Blue
        Me._Label1_3.Location = New System.Drawing.Point(24, 144)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(535, 22)
        Me._Label1_3.TabIndex = 3
        Me._Label1_3.Text = "［原因］①　縦断流用の設定に、誤認はありませんか？"
        '
        'Label1_2
        '
        Me.Label1_2.BackColor = System.Drawing.Color.Transparent
        Me.Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1_2.Location = New System.Drawing.Point(12, 100)
        Me.Label1_2.Name = "Label1_2"
        Me.Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_2.Size = New System.Drawing.Size(521, 21)
        Me.Label1_2.TabIndex = 2
        Me.Label1_2.Text = "切土量チェック"
        '
        'Label1_1
        '
        Me.Label1_1.BackColor = System.Drawing.Color.Transparent
        Me.Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1_1.Location = New System.Drawing.Point(12, 64)
        Me.Label1_1.Name = "Label1_1"
        Me.Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_1.Size = New System.Drawing.Size(521, 21)
        Me.Label1_1.TabIndex = 1
        Me.Label1_1.Text = "盛土量チェック"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.Color.Red
        Me._Label1_0.Location = New System.Drawing.Point(62, 12)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(454, 38)
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Text = "盛土量のチェック及び切土量のチェックにおいて３．０m3 以上の数値異常が、発生して" & _
            "います。　"
        '
        'CSCmdBtn_1
        '
        Me.CSCmdBtn_1.BackColor = System.Drawing.SystemColors.Control
        Me.CSCmdBtn_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CSCmdBtn_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CSCmdBtn_1.Location = New System.Drawing.Point(441, 198)
        Me.CSCmdBtn_1.Name = "CSCmdBtn_1"
        Me.CSCmdBtn_1.Size = New System.Drawing.Size(115, 24)
        Me.CSCmdBtn_1.TabIndex = 1
        Me.CSCmdBtn_1.Text = "ＮＧ(&N)"
        Me.CSCmdBtn_1.UseVisualStyleBackColor = True
        '
        'CSCmdBtn_0
        '
        Me.CSCmdBtn_0.BackColor = System.Drawing.SystemColors.Control
        Me.CSCmdBtn_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CSCmdBtn_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CSCmdBtn_0.Location = New System.Drawing.Point(441, 316)
        Me.CSCmdBtn_0.Name = "CSCmdBtn_0"
        Me.CSCmdBtn_0.Size = New System.Drawing.Size(115, 24)
        Me.CSCmdBtn_0.TabIndex = 0
        Me.CSCmdBtn_0.Text = "ＯＫ(&O)"
        Me.CSCmdBtn_0.UseVisualStyleBackColor = True
        '
        'frmAllSuryoChk
        '
        Me.AcceptButton = Me.CSCmdBtn_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(596, 355)
        Me.ControlBox = False
        Me.Controls.Add(Me.CSCmdBtn_0)
        Me.Controls.Add(Me.CSCmdBtn_1)
        Me.Controls.Add(Me._Label1_7)
        Me.Controls.Add(Me.lbl_OKNG_1)
        Me.Controls.Add(Me.lbl_OKNG_0)
        Me.Controls.Add(Me._Label1_6)
        Me.Controls.Add(Me._Label1_5)
        Me.Controls.Add(Me._Label1_4)
        Me.Controls.Add(Me._Label1_3)
        Me.Controls.Add(Me.Label1_2)
        Me.Controls.Add(Me.Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(160, 188)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAllSuryoChk"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "全体数量チェック"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CSCmdBtn_1 As System.Windows.Forms.Button
    Friend WithEvents CSCmdBtn_0 As System.Windows.Forms.Button
End Class
