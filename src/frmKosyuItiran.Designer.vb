<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKosyuItiran
    Inherits System.Windows.Forms.Form

    'フォームオーバーライドは、コンポーネント一覧をクリーンアップするために dispos を実行します。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents lbl_Ver As System.Windows.Forms.Label
    Public WithEvents _Label_2 As System.Windows.Forms.Label
    Public WithEvents _Label_0 As System.Windows.Forms.Label
    Public WithEvents Picture As System.Windows.Forms.Panel
    Public WithEvents Picture1 As System.Windows.Forms.Panel

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKosyuItiran))
        Me.Picture = New System.Windows.Forms.Panel()
        Me._Label_1 = New System.Windows.Forms.Label()
        Me._Label_0 = New System.Windows.Forms.Label()
        Me._Label_2 = New System.Windows.Forms.Label()
        Me.lbl初期設定 = New System.Windows.Forms.Label()
        Me.lbl_Ver = New System.Windows.Forms.Label()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.btn新規追加 = New System.Windows.Forms.Button()
        Me.btn行移動 = New System.Windows.Forms.Button()
        Me.btn印刷 = New System.Windows.Forms.Button()
        Me.btn行削除 = New System.Windows.Forms.Button()
        Me.TDBGrid = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Picture.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.TDBGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture
        '
        Me.Picture.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Picture.Controls.Add(Me.Panel2)
        Me.Picture.Controls.Add(Me.Panel1)
        Me.Picture.Controls.Add(Me.lbl初期設定)
        Me.Picture.Controls.Add(Me.lbl_Ver)
        Me.Picture.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture.Location = New System.Drawing.Point(0, 0)
        Me.Picture.Name = "Picture"
        Me.Picture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture.Size = New System.Drawing.Size(763, 66)
        Me.Picture.TabIndex = 7
        '
        '_Label_1
        '
        Me._Label_1.AutoSize = True
        Me._Label_1.BackColor = System.Drawing.Color.Transparent
        Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_1.ForeColor = System.Drawing.Color.Red
        Me._Label_1.Location = New System.Drawing.Point(9, 6)
        Me._Label_1.Name = "_Label_1"
        Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_1.Size = New System.Drawing.Size(155, 24)
        Me._Label_1.TabIndex = 10
        Me._Label_1.Text = "ユーザ登録の工種名はこの表の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最下行に登録できます｡"
        '
        '_Label_0
        '
        Me._Label_0.AutoSize = True
        Me._Label_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_0.ForeColor = System.Drawing.Color.Black
        Me._Label_0.Location = New System.Drawing.Point(26, 5)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(179, 12)
        Me._Label_0.TabIndex = 11
        Me._Label_0.Text = "印は土積調書への適用工種です。"
        '
        '_Label_2
        '
        Me._Label_2.AutoSize = True
        Me._Label_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Label_2.Location = New System.Drawing.Point(9, 5)
        Me._Label_2.Name = "_Label_2"
        Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_2.Size = New System.Drawing.Size(17, 12)
        Me._Label_2.TabIndex = 12
        Me._Label_2.Text = "●"
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(271, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(220, 42)
        Me.lbl初期設定.TabIndex = 116
        Me.lbl初期設定.Text = "登録工種名一覧"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Ver
        '
        Me.lbl_Ver.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Ver.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Ver.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Ver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbl_Ver.Location = New System.Drawing.Point(497, 34)
        Me.lbl_Ver.Name = "lbl_Ver"
        Me.lbl_Ver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Ver.Size = New System.Drawing.Size(81, 17)
        Me.lbl_Ver.TabIndex = 13
        Me.lbl_Ver.Text = "Label1"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Picture1.Controls.Add(Me.btnキャンセル)
        Me.Picture1.Controls.Add(Me.btn終了)
        Me.Picture1.Controls.Add(Me.btn新規追加)
        Me.Picture1.Controls.Add(Me.btn行移動)
        Me.Picture1.Controls.Add(Me.btn印刷)
        Me.Picture1.Controls.Add(Me.btn行削除)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(0, 421)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(763, 58)
        Me.Picture1.TabIndex = 0
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(638, 24)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 0
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(527, 24)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 1
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'btn新規追加
        '
        Me.btn新規追加.BackColor = System.Drawing.SystemColors.Control
        Me.btn新規追加.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn新規追加.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn新規追加.Location = New System.Drawing.Point(39, 6)
        Me.btn新規追加.Name = "btn新規追加"
        Me.btn新規追加.Size = New System.Drawing.Size(95, 25)
        Me.btn新規追加.TabIndex = 2
        Me.btn新規追加.Text = "新規追加(&A)"
        Me.btn新規追加.UseVisualStyleBackColor = True
        '
        'btn行移動
        '
        Me.btn行移動.BackColor = System.Drawing.SystemColors.Control
        Me.btn行移動.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行移動.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行移動.Location = New System.Drawing.Point(140, 6)
        Me.btn行移動.Name = "btn行移動"
        Me.btn行移動.Size = New System.Drawing.Size(95, 25)
        Me.btn行移動.TabIndex = 3
        Me.btn行移動.Text = "行移動(&M)..."
        Me.btn行移動.UseVisualStyleBackColor = True
        '
        'btn印刷
        '
        Me.btn印刷.BackColor = System.Drawing.SystemColors.Control
        Me.btn印刷.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn印刷.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn印刷.Location = New System.Drawing.Point(380, 6)
        Me.btn印刷.Name = "btn印刷"
        Me.btn印刷.Size = New System.Drawing.Size(95, 25)
        Me.btn印刷.TabIndex = 5
        Me.btn印刷.Text = "印刷(&P)"
        Me.btn印刷.UseVisualStyleBackColor = True
        '
        'btn行削除
        '
        Me.btn行削除.BackColor = System.Drawing.SystemColors.Control
        Me.btn行削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行削除.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行削除.Location = New System.Drawing.Point(241, 6)
        Me.btn行削除.Name = "btn行削除"
        Me.btn行削除.Size = New System.Drawing.Size(95, 25)
        Me.btn行削除.TabIndex = 4
        Me.btn行削除.Text = "行削除(&D)"
        Me.btn行削除.UseVisualStyleBackColor = True
        '
        'TDBGrid
        '
        Me.TDBGrid.AllowAddNew = True
        Me.TDBGrid.AllowColMove = False
        Me.TDBGrid.AllowColSelect = False
        Me.TDBGrid.AllowDrag = True
        Me.TDBGrid.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid.AlternatingRows = True
        Me.TDBGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TDBGrid.CellTips = C1.Win.C1TrueDBGrid.CellTipEnum.Floating
        Me.TDBGrid.CellTipsDelay = 1000
        Me.TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.TDBGrid.EmptyRows = True
        Me.TDBGrid.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid.Images.Add(CType(resources.GetObject("TDBGrid.Images"), System.Drawing.Image))
        Me.TDBGrid.Location = New System.Drawing.Point(0, 66)
        Me.TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid.Name = "TDBGrid"
        Me.TDBGrid.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid.PropBag = resources.GetString("TDBGrid.PropBag")
        Me.TDBGrid.RecordSelectors = False
        Me.TDBGrid.Size = New System.Drawing.Size(762, 355)
        Me.TDBGrid.TabIndex = 1
        Me.TDBGrid.Text = "C1TrueDBGrid1"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me._Label_0)
        Me.Panel1.Controls.Add(Me._Label_2)
        Me.Panel1.Location = New System.Drawing.Point(35, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(212, 22)
        Me.Panel1.TabIndex = 120
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me._Label_1)
        Me.Panel2.Location = New System.Drawing.Point(586, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(172, 36)
        Me.Panel2.TabIndex = 121
        '
        'frmKosyuItiran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(763, 479)
        Me.ControlBox = False
        Me.Controls.Add(Me.TDBGrid)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Picture)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(4, -9)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKosyuItiran"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "登録工種名追加・修正"
        Me.Picture.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        CType(Me.TDBGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TDBGrid As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents btn新規追加 As System.Windows.Forms.Button
    Friend WithEvents btn行移動 As System.Windows.Forms.Button
    Friend WithEvents btn印刷 As System.Windows.Forms.Button
    Friend WithEvents btn行削除 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Public WithEvents _Label_1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
