<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJititaiItiran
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

    Public WithEvents chk追加修正 As System.Windows.Forms.CheckBox
    Public WithEvents _Picture_1 As System.Windows.Forms.Panel
    Public WithEvents cbo自治体種別 As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_26 As System.Windows.Forms.Label
    Public WithEvents _Picture_0 As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJititaiItiran))
        Me._Picture_1 = New System.Windows.Forms.Panel
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.btn終了 = New System.Windows.Forms.Button
        Me.btn印刷 = New System.Windows.Forms.Button
        Me.btn行削除 = New System.Windows.Forms.Button
        Me.chk追加修正 = New System.Windows.Forms.CheckBox
        Me._Picture_0 = New System.Windows.Forms.Panel
        Me.lbl初期設定 = New System.Windows.Forms.Label
        Me.cbo自治体種別 = New System.Windows.Forms.ComboBox
        Me._Label1_26 = New System.Windows.Forms.Label
        Me.TDBGrid = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me._Picture_1.SuspendLayout()
        Me._Picture_0.SuspendLayout()
        CType(Me.TDBGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Picture_1
        '
        Me._Picture_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._Picture_1.Controls.Add(Me.btnキャンセル)
        Me._Picture_1.Controls.Add(Me.btn終了)
        Me._Picture_1.Controls.Add(Me.btn印刷)
        Me._Picture_1.Controls.Add(Me.btn行削除)
        Me._Picture_1.Controls.Add(Me.chk追加修正)
        Me._Picture_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._Picture_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture_1.Location = New System.Drawing.Point(0, 366)
        Me._Picture_1.Name = "_Picture_1"
        Me._Picture_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture_1.Size = New System.Drawing.Size(720, 64)
        Me._Picture_1.TabIndex = 2
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(603, 27)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 4
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(492, 27)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 3
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'btn印刷
        '
        Me.btn印刷.BackColor = System.Drawing.SystemColors.Control
        Me.btn印刷.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn印刷.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn印刷.Location = New System.Drawing.Point(296, 6)
        Me.btn印刷.Name = "btn印刷"
        Me.btn印刷.Size = New System.Drawing.Size(95, 25)
        Me.btn印刷.TabIndex = 2
        Me.btn印刷.Text = "印刷(&P)"
        Me.btn印刷.UseVisualStyleBackColor = True
        '
        'btn行削除
        '
        Me.btn行削除.BackColor = System.Drawing.SystemColors.Control
        Me.btn行削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn行削除.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn行削除.Location = New System.Drawing.Point(43, 6)
        Me.btn行削除.Name = "btn行削除"
        Me.btn行削除.Size = New System.Drawing.Size(95, 25)
        Me.btn行削除.TabIndex = 0
        Me.btn行削除.Text = "行削除(&D)"
        Me.btn行削除.UseVisualStyleBackColor = True
        '
        'chk追加修正
        '
        Me.chk追加修正.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk追加修正.BackColor = System.Drawing.SystemColors.Control
        Me.chk追加修正.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk追加修正.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk追加修正.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk追加修正.Location = New System.Drawing.Point(144, 6)
        Me.chk追加修正.Name = "chk追加修正"
        Me.chk追加修正.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk追加修正.Size = New System.Drawing.Size(99, 25)
        Me.chk追加修正.TabIndex = 1
        Me.chk追加修正.Text = "追加・修正(&E)"
        Me.chk追加修正.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk追加修正.UseVisualStyleBackColor = True
        '
        '_Picture_0
        '
        Me._Picture_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._Picture_0.Controls.Add(Me.lbl初期設定)
        Me._Picture_0.Controls.Add(Me.cbo自治体種別)
        Me._Picture_0.Controls.Add(Me._Label1_26)
        Me._Picture_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture_0.Dock = System.Windows.Forms.DockStyle.Top
        Me._Picture_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture_0.Location = New System.Drawing.Point(0, 0)
        Me._Picture_0.Name = "_Picture_0"
        Me._Picture_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture_0.Size = New System.Drawing.Size(720, 79)
        Me._Picture_0.TabIndex = 1
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(233, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(254, 42)
        Me.lbl初期設定.TabIndex = 119
        Me.lbl初期設定.Text = "登録自治体名一覧"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbo自治体種別
        '
        Me.cbo自治体種別.BackColor = System.Drawing.SystemColors.Window
        Me.cbo自治体種別.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo自治体種別.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo自治体種別.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo自治体種別.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbo自治体種別.IntegralHeight = False
        Me.cbo自治体種別.Location = New System.Drawing.Point(129, 54)
        Me.cbo自治体種別.Name = "cbo自治体種別"
        Me.cbo自治体種別.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo自治体種別.Size = New System.Drawing.Size(71, 20)
        Me.cbo自治体種別.TabIndex = 1
        '
        '_Label1_26
        '
        Me._Label1_26.AutoSize = True
        Me._Label1_26.BackColor = System.Drawing.Color.Transparent
        Me._Label1_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_26.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_26.Location = New System.Drawing.Point(37, 58)
        Me._Label1_26.Name = "_Label1_26"
        Me._Label1_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_26.Size = New System.Drawing.Size(87, 12)
        Me._Label1_26.TabIndex = 0
        Me._Label1_26.Text = "自治体種別(&V)："
        '
        'TDBGrid
        '
        Me.TDBGrid.AllowAddNew = True
        Me.TDBGrid.AllowColMove = False
        Me.TDBGrid.AllowColSelect = False
        Me.TDBGrid.AllowDrag = True
        Me.TDBGrid.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TDBGrid.EmptyRows = True
        Me.TDBGrid.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid.Images.Add(CType(resources.GetObject("TDBGrid.Images"), System.Drawing.Image))
        Me.TDBGrid.Location = New System.Drawing.Point(0, 79)
        Me.TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid.Name = "TDBGrid"
        Me.TDBGrid.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid.PreviewInfo.ZoomFactor = 75
        Me.TDBGrid.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid.PropBag = resources.GetString("TDBGrid.PropBag")
        Me.TDBGrid.RecordSelectors = False
        Me.TDBGrid.Size = New System.Drawing.Size(720, 287)
        Me.TDBGrid.TabIndex = 0
        Me.TDBGrid.Text = "C1TrueDBGrid1"
        '
        'frmJititaiItiran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(720, 430)
        Me.ControlBox = False
        Me.Controls.Add(Me.TDBGrid)
        Me.Controls.Add(Me._Picture_1)
        Me.Controls.Add(Me._Picture_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJititaiItiran"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "登録自治体名追加・修正"
        Me._Picture_1.ResumeLayout(False)
        Me._Picture_0.ResumeLayout(False)
        Me._Picture_0.PerformLayout()
        CType(Me.TDBGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TDBGrid As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents btn印刷 As System.Windows.Forms.Button
    Friend WithEvents btn行削除 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents btn終了 As System.Windows.Forms.Button
End Class
