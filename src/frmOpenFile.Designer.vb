<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenFile
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		InitializeComponent()
	End Sub
	'Form は コンポーネント一覧をクリーンアップするために dispose をオーバーロードします。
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
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Picture As System.Windows.Forms.Panel
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Picture1 As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenFile))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Picture = New System.Windows.Forms.Panel()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSekkeiDelete = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblSekkeishoSakusei = New System.Windows.Forms.Label()
        Me.btn_S_Seisan = New System.Windows.Forms.Button()
        Me.btn_S_Hen2 = New System.Windows.Forms.Button()
        Me.btn_S_Hen1 = New System.Windows.Forms.Button()
        Me.btn_S_Tosho = New System.Windows.Forms.Button()
        Me.lblSekkeishoShubetsu = New System.Windows.Forms.Label()
        Me.lblTosho = New System.Windows.Forms.Label()
        Me.lblHenko1 = New System.Windows.Forms.Label()
        Me.lblHenko2 = New System.Windows.Forms.Label()
        Me.lblSeisan = New System.Windows.Forms.Label()
        Me.grdFileIchiran = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.Picture.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.grdFileIchiran, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture
        '
        Me.Picture.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Picture.Controls.Add(Me.btnFolder)
        Me.Picture.Controls.Add(Me.lblTitle)
        Me.Picture.Controls.Add(Me.Text1)
        Me.Picture.Controls.Add(Me.Label1)
        Me.Picture.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture.Location = New System.Drawing.Point(0, 0)
        Me.Picture.Name = "Picture"
        Me.Picture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture.Size = New System.Drawing.Size(826, 88)
        Me.Picture.TabIndex = 3
        '
        'btnFolder
        '
        Me.btnFolder.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFolder.Location = New System.Drawing.Point(554, 55)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(155, 25)
        Me.btnFolder.TabIndex = 0
        Me.btnFolder.Text = "データフォルダ変更(&R)"
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(292, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(243, 41)
        Me.lblTitle.TabIndex = 21
        Me.lblTitle.Text = "既存ファイル一覧"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Text1
        '
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Text1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(94, 58)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(441, 19)
        Me.Text1.TabIndex = 20
        Me.Text1.TabStop = False
        Me.Text1.Text = "現在のﾌｫﾙﾀﾞ:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "現在のﾌｫﾙﾀﾞ:"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Picture1.Controls.Add(Me.btnCancel)
        Me.Picture1.Controls.Add(Me.btnSekkeiDelete)
        Me.Picture1.Controls.Add(Me.Frame1)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(0, 487)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(826, 73)
        Me.Picture1.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(702, 29)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(105, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSekkeiDelete
        '
        Me.btnSekkeiDelete.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSekkeiDelete.Location = New System.Drawing.Point(66, 30)
        Me.btnSekkeiDelete.Name = "btnSekkeiDelete"
        Me.btnSekkeiDelete.Size = New System.Drawing.Size(109, 25)
        Me.btnSekkeiDelete.TabIndex = 1
        Me.btnSekkeiDelete.Text = "設計書削除(&D)"
        Me.btnSekkeiDelete.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame1.Controls.Add(Me.lblSekkeishoSakusei)
        Me.Frame1.Controls.Add(Me.btn_S_Seisan)
        Me.Frame1.Controls.Add(Me.btn_S_Hen2)
        Me.Frame1.Controls.Add(Me.btn_S_Hen1)
        Me.Frame1.Controls.Add(Me.btn_S_Tosho)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(236, 11)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(449, 55)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'lblSekkeishoSakusei
        '
        Me.lblSekkeishoSakusei.BackColor = System.Drawing.Color.Blue
        Me.lblSekkeishoSakusei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSekkeishoSakusei.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSekkeishoSakusei.ForeColor = System.Drawing.Color.White
        Me.lblSekkeishoSakusei.Location = New System.Drawing.Point(12, -1)
        Me.lblSekkeishoSakusei.Name = "lblSekkeishoSakusei"
        Me.lblSekkeishoSakusei.Size = New System.Drawing.Size(115, 18)
        Me.lblSekkeishoSakusei.TabIndex = 25
        Me.lblSekkeishoSakusei.Text = "設計書の作成・変更"
        Me.lblSekkeishoSakusei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_S_Seisan
        '
        Me.btn_S_Seisan.BackColor = System.Drawing.Color.Green
        Me.btn_S_Seisan.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_S_Seisan.ForeColor = System.Drawing.Color.White
        Me.btn_S_Seisan.Location = New System.Drawing.Point(333, 19)
        Me.btn_S_Seisan.Name = "btn_S_Seisan"
        Me.btn_S_Seisan.Size = New System.Drawing.Size(95, 25)
        Me.btn_S_Seisan.TabIndex = 3
        Me.btn_S_Seisan.Text = "精算(&E）"
        Me.btn_S_Seisan.UseVisualStyleBackColor = False
        '
        'btn_S_Hen2
        '
        Me.btn_S_Hen2.BackColor = System.Drawing.Color.Orange
        Me.btn_S_Hen2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_S_Hen2.ForeColor = System.Drawing.Color.Black
        Me.btn_S_Hen2.Location = New System.Drawing.Point(229, 19)
        Me.btn_S_Hen2.Name = "btn_S_Hen2"
        Me.btn_S_Hen2.Size = New System.Drawing.Size(95, 25)
        Me.btn_S_Hen2.TabIndex = 2
        Me.btn_S_Hen2.Text = "変２(&S)"
        Me.btn_S_Hen2.UseVisualStyleBackColor = False
        '
        'btn_S_Hen1
        '
        Me.btn_S_Hen1.BackColor = System.Drawing.Color.Aquamarine
        Me.btn_S_Hen1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_S_Hen1.ForeColor = System.Drawing.Color.Black
        Me.btn_S_Hen1.Location = New System.Drawing.Point(125, 19)
        Me.btn_S_Hen1.Name = "btn_S_Hen1"
        Me.btn_S_Hen1.Size = New System.Drawing.Size(95, 25)
        Me.btn_S_Hen1.TabIndex = 1
        Me.btn_S_Hen1.Text = "変１(&F)"
        Me.btn_S_Hen1.UseVisualStyleBackColor = False
        '
        'btn_S_Tosho
        '
        Me.btn_S_Tosho.BackColor = System.Drawing.Color.Red
        Me.btn_S_Tosho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_S_Tosho.ForeColor = System.Drawing.Color.White
        Me.btn_S_Tosho.Location = New System.Drawing.Point(21, 19)
        Me.btn_S_Tosho.Name = "btn_S_Tosho"
        Me.btn_S_Tosho.Size = New System.Drawing.Size(95, 25)
        Me.btn_S_Tosho.TabIndex = 0
        Me.btn_S_Tosho.Text = "当初(&T）"
        Me.btn_S_Tosho.UseVisualStyleBackColor = False
        '
        'lblSekkeishoShubetsu
        '
        Me.lblSekkeishoShubetsu.BackColor = System.Drawing.Color.Silver
        Me.lblSekkeishoShubetsu.ForeColor = System.Drawing.Color.Black
        Me.lblSekkeishoShubetsu.Location = New System.Drawing.Point(663, 90)
        Me.lblSekkeishoShubetsu.Name = "lblSekkeishoShubetsu"
        Me.lblSekkeishoShubetsu.Size = New System.Drawing.Size(144, 21)
        Me.lblSekkeishoShubetsu.TabIndex = 16
        Me.lblSekkeishoShubetsu.Text = "設計書種別"
        Me.lblSekkeishoShubetsu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTosho
        '
        Me.lblTosho.BackColor = System.Drawing.Color.Red
        Me.lblTosho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTosho.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTosho.ForeColor = System.Drawing.Color.White
        Me.lblTosho.Location = New System.Drawing.Point(663, 111)
        Me.lblTosho.Name = "lblTosho"
        Me.lblTosho.Size = New System.Drawing.Size(36, 22)
        Me.lblTosho.TabIndex = 17
        Me.lblTosho.Text = "当初"
        Me.lblTosho.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHenko1
        '
        Me.lblHenko1.BackColor = System.Drawing.Color.Aquamarine
        Me.lblHenko1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHenko1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHenko1.ForeColor = System.Drawing.Color.Black
        Me.lblHenko1.Location = New System.Drawing.Point(699, 111)
        Me.lblHenko1.Name = "lblHenko1"
        Me.lblHenko1.Size = New System.Drawing.Size(36, 22)
        Me.lblHenko1.TabIndex = 18
        Me.lblHenko1.Text = "変１"
        Me.lblHenko1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHenko2
        '
        Me.lblHenko2.BackColor = System.Drawing.Color.Orange
        Me.lblHenko2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHenko2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHenko2.ForeColor = System.Drawing.Color.Black
        Me.lblHenko2.Location = New System.Drawing.Point(735, 111)
        Me.lblHenko2.Name = "lblHenko2"
        Me.lblHenko2.Size = New System.Drawing.Size(36, 22)
        Me.lblHenko2.TabIndex = 19
        Me.lblHenko2.Text = "変２"
        Me.lblHenko2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeisan
        '
        Me.lblSeisan.BackColor = System.Drawing.Color.Green
        Me.lblSeisan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeisan.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeisan.ForeColor = System.Drawing.Color.White
        Me.lblSeisan.Location = New System.Drawing.Point(771, 111)
        Me.lblSeisan.Name = "lblSeisan"
        Me.lblSeisan.Size = New System.Drawing.Size(36, 22)
        Me.lblSeisan.TabIndex = 20
        Me.lblSeisan.Text = "清算"
        Me.lblSeisan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdFileIchiran
        '
        Me.grdFileIchiran.AllowColMove = False
        Me.grdFileIchiran.AllowColSelect = False
        Me.grdFileIchiran.AllowDrag = True
        Me.grdFileIchiran.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.grdFileIchiran.AllowUpdate = False
        Me.grdFileIchiran.AlternatingRows = True
        Me.grdFileIchiran.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdFileIchiran.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.grdFileIchiran.Dock = System.Windows.Forms.DockStyle.Left
        Me.grdFileIchiran.EmptyRows = True
        Me.grdFileIchiran.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Flat
        Me.grdFileIchiran.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grdFileIchiran.Images.Add(CType(resources.GetObject("grdFileIchiran.Images"), System.Drawing.Image))
        Me.grdFileIchiran.Location = New System.Drawing.Point(0, 88)
        Me.grdFileIchiran.Name = "grdFileIchiran"
        Me.grdFileIchiran.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.grdFileIchiran.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.grdFileIchiran.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.grdFileIchiran.PreviewInfo.ZoomFactor = 75.0R
        Me.grdFileIchiran.PrintInfo.PageSettings = CType(resources.GetObject("grdFileIchiran.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.grdFileIchiran.PropBag = resources.GetString("grdFileIchiran.PropBag")
        ' The column layout the PropBag holds (the stub does not read it): stages are columns 6 to 9.
        For Each c As String In New String() {"番号", "ファイル名", "年度", "道路種別", "路線名", "工区名", "当初", "変１", "変２", "清算", "更新日"}
            Me.grdFileIchiran.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(c, GetType(String)))
        Next
        Me.grdFileIchiran.RecordSelectors = False
        Me.grdFileIchiran.Size = New System.Drawing.Size(826, 399)
        Me.grdFileIchiran.TabIndex = 1
        Me.grdFileIchiran.Text = "C1TrueDBGrid1"
        '
        'frmOpenFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(826, 560)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSeisan)
        Me.Controls.Add(Me.lblHenko2)
        Me.Controls.Add(Me.lblHenko1)
        Me.Controls.Add(Me.lblTosho)
        Me.Controls.Add(Me.lblSekkeishoShubetsu)
        Me.Controls.Add(Me.grdFileIchiran)
        Me.Controls.Add(Me.Picture)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(12, 44)
        Me.MinimumSize = New System.Drawing.Size(640, 400)
        Me.Name = "frmOpenFile"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "既存ファイル読込み"
        Me.Picture.ResumeLayout(False)
        Me.Picture.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.grdFileIchiran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSekkeiDelete As System.Windows.Forms.Button
    Friend WithEvents lblSekkeishoSakusei As System.Windows.Forms.Label
    Friend WithEvents btn_S_Seisan As System.Windows.Forms.Button
    Friend WithEvents btn_S_Hen2 As System.Windows.Forms.Button
    Friend WithEvents btn_S_Hen1 As System.Windows.Forms.Button
    Friend WithEvents btn_S_Tosho As System.Windows.Forms.Button
    Friend WithEvents lblSekkeishoShubetsu As System.Windows.Forms.Label
    Friend WithEvents lblTosho As System.Windows.Forms.Label
    Friend WithEvents lblHenko1 As System.Windows.Forms.Label
    Friend WithEvents lblHenko2 As System.Windows.Forms.Label
    Friend WithEvents lblSeisan As System.Windows.Forms.Label
    Friend WithEvents grdFileIchiran As C1.Win.C1TrueDBGrid.C1TrueDBGrid
#End Region
End Class
