<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKOSYUSENTAKU
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = frmMother
		frmMother.Show()
	End Sub

	'フォームは コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

	Public WithEvents chk行移動 As System.Windows.Forms.CheckBox
	Public WithEvents chk精度変更 As System.Windows.Forms.CheckBox
	Public WithEvents chk単位変更 As System.Windows.Forms.CheckBox
	Public WithEvents Picture2 As System.Windows.Forms.Panel
	Public WithEvents Picture3 As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKOSYUSENTAKU))
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.btn行削除 = New System.Windows.Forms.Button()
        Me.btn行挿入 = New System.Windows.Forms.Button()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.chk行移動 = New System.Windows.Forms.CheckBox()
        Me.chk精度変更 = New System.Windows.Forms.CheckBox()
        Me.chk単位変更 = New System.Windows.Forms.CheckBox()
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblコメント = New System.Windows.Forms.Label()
        Me.lblMaru = New System.Windows.Forms.Label()
        Me.lbl普通土 = New System.Windows.Forms.Label()
        Me.lbl初期設定 = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.TDBGrid工種名選択 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.Picture2.SuspendLayout()
        Me.Picture3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TDBGrid工種名選択, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.Transparent
        Me.Picture2.Controls.Add(Me.btn行削除)
        Me.Picture2.Controls.Add(Me.btn行挿入)
        Me.Picture2.Controls.Add(Me.btnキャンセル)
        Me.Picture2.Controls.Add(Me.btn終了)
        Me.Picture2.Controls.Add(Me.chk行移動)
        Me.Picture2.Controls.Add(Me.chk精度変更)
        Me.Picture2.Controls.Add(Me.chk単位変更)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(0, 430)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(560, 82)
        Me.Picture2.TabIndex = 3
        '
        'btn行削除
        '
        Me.btn行削除.BackColor = System.Drawing.SystemColors.Control
        Me.btn行削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行削除.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行削除.Location = New System.Drawing.Point(218, 6)
        Me.btn行削除.Name = "btn行削除"
        Me.btn行削除.Size = New System.Drawing.Size(99, 25)
        Me.btn行削除.TabIndex = 6
        Me.btn行削除.Text = "行削除(&D)"
        Me.btn行削除.UseVisualStyleBackColor = True
        '
        'btn行挿入
        '
        Me.btn行挿入.BackColor = System.Drawing.SystemColors.Control
        Me.btn行挿入.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行挿入.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行挿入.Location = New System.Drawing.Point(12, 6)
        Me.btn行挿入.Name = "btn行挿入"
        Me.btn行挿入.Size = New System.Drawing.Size(99, 25)
        Me.btn行挿入.TabIndex = 4
        Me.btn行挿入.Text = "行挿入(&P)"
        Me.btn行挿入.UseVisualStyleBackColor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(443, 45)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 10
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(332, 45)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 9
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'chk行移動
        '
        Me.chk行移動.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk行移動.BackColor = System.Drawing.SystemColors.Control
        Me.chk行移動.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk行移動.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk行移動.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk行移動.Location = New System.Drawing.Point(117, 6)
        Me.chk行移動.Name = "chk行移動"
        Me.chk行移動.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk行移動.Size = New System.Drawing.Size(95, 25)
        Me.chk行移動.TabIndex = 5
        Me.chk行移動.Text = "行移動(&M）"
        Me.chk行移動.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk行移動.UseVisualStyleBackColor = True
        '
        'chk精度変更
        '
        Me.chk精度変更.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk精度変更.BackColor = System.Drawing.SystemColors.Control
        Me.chk精度変更.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk精度変更.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk精度変更.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk精度変更.Location = New System.Drawing.Point(447, 6)
        Me.chk精度変更.Name = "chk精度変更"
        Me.chk精度変更.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk精度変更.Size = New System.Drawing.Size(95, 25)
        Me.chk精度変更.TabIndex = 8
        Me.chk精度変更.Text = "精度変更(&S)"
        Me.chk精度変更.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk精度変更.UseVisualStyleBackColor = True
        '
        'chk単位変更
        '
        Me.chk単位変更.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk単位変更.BackColor = System.Drawing.SystemColors.Control
        Me.chk単位変更.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk単位変更.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk単位変更.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk単位変更.Location = New System.Drawing.Point(346, 6)
        Me.chk単位変更.Name = "chk単位変更"
        Me.chk単位変更.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk単位変更.Size = New System.Drawing.Size(95, 25)
        Me.chk単位変更.TabIndex = 7
        Me.chk単位変更.Text = "単位変更(&T)"
        Me.chk単位変更.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk単位変更.UseVisualStyleBackColor = True
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.Transparent
        Me.Picture3.Controls.Add(Me.Panel1)
        Me.Picture3.Controls.Add(Me.lbl普通土)
        Me.Picture3.Controls.Add(Me.lbl初期設定)
        Me.Picture3.Controls.Add(Me.lblMode)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture3.Location = New System.Drawing.Point(0, 0)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(560, 100)
        Me.Picture3.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblコメント)
        Me.Panel1.Controls.Add(Me.lblMaru)
        Me.Panel1.Location = New System.Drawing.Point(33, 58)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(216, 22)
        Me.Panel1.TabIndex = 118
        '
        'lblコメント
        '
        Me.lblコメント.AutoSize = True
        Me.lblコメント.BackColor = System.Drawing.Color.Transparent
        Me.lblコメント.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblコメント.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblコメント.ForeColor = System.Drawing.Color.Black
        Me.lblコメント.Location = New System.Drawing.Point(28, 5)
        Me.lblコメント.Name = "lblコメント"
        Me.lblコメント.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblコメント.Size = New System.Drawing.Size(179, 12)
        Me.lblコメント.TabIndex = 15
        Me.lblコメント.Text = "印は土積調書への適用工種です。"
        '
        'lblMaru
        '
        Me.lblMaru.AutoSize = True
        Me.lblMaru.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMaru.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaru.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMaru.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMaru.Location = New System.Drawing.Point(11, 5)
        Me.lblMaru.Name = "lblMaru"
        Me.lblMaru.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaru.Size = New System.Drawing.Size(17, 12)
        Me.lblMaru.TabIndex = 16
        Me.lblMaru.Text = "●"
        '
        'lbl普通土
        '
        Me.lbl普通土.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl普通土.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl普通土.ForeColor = System.Drawing.Color.White
        Me.lbl普通土.Location = New System.Drawing.Point(0, 82)
        Me.lbl普通土.Name = "lbl普通土"
        Me.lbl普通土.Size = New System.Drawing.Size(560, 18)
        Me.lbl普通土.TabIndex = 1
        Me.lbl普通土.Text = "数量計算対象工種名"
        Me.lbl普通土.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(185, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(191, 42)
        Me.lbl初期設定.TabIndex = 116
        Me.lbl初期設定.Text = "工種名選択"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Red
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(382, 14)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(160, 32)
        Me.lblMode.TabIndex = 115
        Me.lblMode.Text = "○○○○○"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDBGrid工種名選択
        '
        Me.TDBGrid工種名選択.AllowAddNew = True
        Me.TDBGrid工種名選択.AllowColMove = False
        Me.TDBGrid工種名選択.AllowColSelect = False
        Me.TDBGrid工種名選択.AllowDrag = True
        Me.TDBGrid工種名選択.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid工種名選択.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TDBGrid工種名選択.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid工種名選択.Dock = System.Windows.Forms.DockStyle.Left
        Me.TDBGrid工種名選択.EmptyRows = True
        Me.TDBGrid工種名選択.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid工種名選択.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid工種名選択.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid工種名選択.Images.Add(CType(resources.GetObject("TDBGrid工種名選択.Images"), System.Drawing.Image))
        Me.TDBGrid工種名選択.Location = New System.Drawing.Point(0, 100)
        Me.TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid工種名選択.Name = "TDBGrid工種名選択"
        Me.TDBGrid工種名選択.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid工種名選択.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid工種名選択.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid工種名選択.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid工種名選択.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid工種名選択.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid工種名選択.PropBag = resources.GetString("TDBGrid工種名選択.PropBag")
        ' Columns of the lost PropBag layout, as the code addresses them by position and name (column n feeds dat_Kosyu field n, loInsert).
        For Each c As String In New String() {"設計状態", "順番", "工種番号", "土積調書", "工種名", "上段名称", "中段名称", "下段名称", "単位", "精度", "10", "11", "12", "13", "14", "15", "16", "順", "偏心距離", "積算分類", "施工単価ｺｰﾄﾞ"}
            Me.TDBGrid工種名選択.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(c, GetType(String)))
        Next
        Me.TDBGrid工種名選択.RecordSelectors = False
        Me.TDBGrid工種名選択.Size = New System.Drawing.Size(560, 330)
        Me.TDBGrid工種名選択.TabIndex = 2
        Me.TDBGrid工種名選択.Text = "C1TrueDBGrid1"
        Me.TDBGrid工種名選択.UseCompatibleTextRendering = False
        '
        'frmKOSYUSENTAKU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(560, 512)
        Me.ControlBox = False
        Me.Controls.Add(Me.TDBGrid工種名選択)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.Picture3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(1, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKOSYUSENTAKU"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "工種名選択"
        Me.Picture2.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.TDBGrid工種名選択, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents lbl普通土 As System.Windows.Forms.Label
	Friend WithEvents btnキャンセル As System.Windows.Forms.Button
	Friend WithEvents btn終了 As System.Windows.Forms.Button
	Friend WithEvents btn行削除 As System.Windows.Forms.Button
	Friend WithEvents btn行挿入 As System.Windows.Forms.Button
	Public WithEvents lblMaru As System.Windows.Forms.Label
	Public WithEvents lblコメント As System.Windows.Forms.Label
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TDBGrid工種名選択 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
#End Region
End Class
