<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKiridoMorido
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents _Picture2_1 As System.Windows.Forms.Panel
    Public WithEvents lbl項目 As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更することができます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKiridoMorido))
        Me._Picture2_1 = New System.Windows.Forms.Panel()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.TDBGrid_切土 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.lbl土質_3 = New System.Windows.Forms.Label()
        Me.lbl路床盛土 = New System.Windows.Forms.Label()
        Me.lbl路体盛土 = New System.Windows.Forms.Label()
        Me.lbl土質_4 = New System.Windows.Forms.Label()
        Me.lbl盛土_6 = New System.Windows.Forms.Label()
        Me.lbl土質_5 = New System.Windows.Forms.Label()
        Me.lbl盛土_4 = New System.Windows.Forms.Label()
        Me.lbl土質_6 = New System.Windows.Forms.Label()
        Me.lbl盛土_5 = New System.Windows.Forms.Label()
        Me.lbl土質_0 = New System.Windows.Forms.Label()
        Me.lbl盛土_7 = New System.Windows.Forms.Label()
        Me.lbl土質_2 = New System.Windows.Forms.Label()
        Me.lbl盛土_3 = New System.Windows.Forms.Label()
        Me.lbl土質_1 = New System.Windows.Forms.Label()
        Me.lbl盛土_2 = New System.Windows.Forms.Label()
        Me.lbl土質名 = New System.Windows.Forms.Label()
        Me.lbl盛土_1 = New System.Windows.Forms.Label()
        Me.lbl盛土発生量入力 = New System.Windows.Forms.Label()
        Me.lbl盛土_0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl初期設定 = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lbl項目 = New System.Windows.Forms.Label()
        Me.lbl切土発生入力 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn切土 = New System.Windows.Forms.Button()
        Me.btn盛土 = New System.Windows.Forms.Button()
        Me.TDBGrid_盛土 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me._Picture2_1.SuspendLayout()
        CType(Me.TDBGrid_切土, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.TDBGrid_盛土, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Picture2_1
        '
        Me._Picture2_1.BackColor = System.Drawing.Color.Transparent
        Me._Picture2_1.Controls.Add(Me.btnキャンセル)
        Me._Picture2_1.Controls.Add(Me.btn終了)
        Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_1.Location = New System.Drawing.Point(0, 496)
        Me._Picture2_1.Name = "_Picture2_1"
        Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_1.Size = New System.Drawing.Size(897, 46)
        Me._Picture2_1.TabIndex = 5
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(774, 9)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(105, 25)
        Me.btnキャンセル.TabIndex = 7
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(663, 9)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(105, 25)
        Me.btn終了.TabIndex = 6
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'TDBGrid_切土
        '
        Me.TDBGrid_切土.AllowColMove = False
        Me.TDBGrid_切土.AllowColSelect = False
        Me.TDBGrid_切土.AllowDrag = True
        Me.TDBGrid_切土.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid_切土.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid_切土.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TDBGrid_切土.EmptyRows = True
        Me.TDBGrid_切土.FetchRowStyles = True
        Me.TDBGrid_切土.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid_切土.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid_切土.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid_切土.Images.Add(CType(resources.GetObject("TDBGrid_切土.Images"), System.Drawing.Image))
        Me.TDBGrid_切土.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_切土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid_切土.Name = "TDBGrid_切土"
        Me.TDBGrid_切土.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid_切土.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_切土.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid_切土.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid_切土.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid_切土.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid_切土.PropBag = resources.GetString("TDBGrid_切土.PropBag")
        ' Columns of the lost PropBag layout, as the code addresses them by position and name.
        For Each c As String In New String() {"順番", "測点名", "工種名", "", "", "", "", "", "", "", ""}
          Me.TDBGrid_切土.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(c, GetType(String)))
        Next
        ' Widths and heading height under the soil labels laid over the grid (lbl土質名, lbl土質_0 to _6).
        Dim w As Integer() = {0, 100, 209, 60, 61, 61, 61, 61, 61, 57, 60}
        For i As Integer = 1 To w.Length - 1
          Me.TDBGrid_切土.Splits(0).DisplayColumns(i).Width = w(i)
        Next
        Me.TDBGrid_切土.Splits(0).ColumnCaptionHeight = 44
        Me.TDBGrid_切土.RecordSelectors = False
        Me.TDBGrid_切土.RowHeight = 16
        Me.TDBGrid_切土.Size = New System.Drawing.Size(897, 381)
        Me.TDBGrid_切土.TabIndex = 0
        Me.TDBGrid_切土.Text = "C1TrueDBGrid1"
        Me.TDBGrid_切土.UseCompatibleTextRendering = False
        '
        'lbl土質_3
        '
        Me.lbl土質_3.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_3.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_3.Location = New System.Drawing.Point(491, 137)
        Me.lbl土質_3.Name = "lbl土質_3"
        Me.lbl土質_3.Size = New System.Drawing.Size(61, 22)
        Me.lbl土質_3.TabIndex = 132
        Me.lbl土質_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl路床盛土
        '
        Me.lbl路床盛土.BackColor = System.Drawing.Color.Silver
        Me.lbl路床盛土.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl路床盛土.ForeColor = System.Drawing.Color.Black
        Me.lbl路床盛土.Location = New System.Drawing.Point(593, 116)
        Me.lbl路床盛土.Name = "lbl路床盛土"
        Me.lbl路床盛土.Size = New System.Drawing.Size(230, 21)
        Me.lbl路床盛土.TabIndex = 142
        Me.lbl路床盛土.Text = "路床盛土"
        Me.lbl路床盛土.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl路体盛土
        '
        Me.lbl路体盛土.BackColor = System.Drawing.Color.Silver
        Me.lbl路体盛土.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl路体盛土.ForeColor = System.Drawing.Color.Black
        Me.lbl路体盛土.Location = New System.Drawing.Point(366, 116)
        Me.lbl路体盛土.Name = "lbl路体盛土"
        Me.lbl路体盛土.Size = New System.Drawing.Size(227, 21)
        Me.lbl路体盛土.TabIndex = 134
        Me.lbl路体盛土.Text = "路体盛土"
        Me.lbl路体盛土.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質_4
        '
        Me.lbl土質_4.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_4.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_4.Location = New System.Drawing.Point(552, 137)
        Me.lbl土質_4.Name = "lbl土質_4"
        Me.lbl土質_4.Size = New System.Drawing.Size(61, 22)
        Me.lbl土質_4.TabIndex = 131
        Me.lbl土質_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_6
        '
        Me.lbl盛土_6.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_6.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_6.Location = New System.Drawing.Point(707, 137)
        Me.lbl盛土_6.Name = "lbl盛土_6"
        Me.lbl盛土_6.Size = New System.Drawing.Size(57, 22)
        Me.lbl盛土_6.TabIndex = 141
        Me.lbl盛土_6.Text = "2.5≦W<4"
        Me.lbl盛土_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質_5
        '
        Me.lbl土質_5.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_5.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_5.Location = New System.Drawing.Point(613, 137)
        Me.lbl土質_5.Name = "lbl土質_5"
        Me.lbl土質_5.Size = New System.Drawing.Size(61, 22)
        Me.lbl土質_5.TabIndex = 130
        Me.lbl土質_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_4
        '
        Me.lbl盛土_4.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_4.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_4.Location = New System.Drawing.Point(593, 137)
        Me.lbl盛土_4.Name = "lbl盛土_4"
        Me.lbl盛土_4.Size = New System.Drawing.Size(57, 22)
        Me.lbl盛土_4.TabIndex = 140
        Me.lbl盛土_4.Text = "W<1.0"
        Me.lbl盛土_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質_6
        '
        Me.lbl土質_6.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_6.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_6.Location = New System.Drawing.Point(674, 137)
        Me.lbl土質_6.Name = "lbl土質_6"
        Me.lbl土質_6.Size = New System.Drawing.Size(57, 22)
        Me.lbl土質_6.TabIndex = 129
        Me.lbl土質_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_5
        '
        Me.lbl盛土_5.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_5.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_5.Location = New System.Drawing.Point(650, 137)
        Me.lbl盛土_5.Name = "lbl盛土_5"
        Me.lbl盛土_5.Size = New System.Drawing.Size(57, 22)
        Me.lbl盛土_5.TabIndex = 139
        Me.lbl盛土_5.Text = "1≦W<2.5"
        Me.lbl盛土_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質_0
        '
        Me.lbl土質_0.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_0.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_0.Location = New System.Drawing.Point(309, 137)
        Me.lbl土質_0.Name = "lbl土質_0"
        Me.lbl土質_0.Size = New System.Drawing.Size(60, 22)
        Me.lbl土質_0.TabIndex = 128
        Me.lbl土質_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_7
        '
        Me.lbl盛土_7.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_7.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_7.Location = New System.Drawing.Point(764, 137)
        Me.lbl盛土_7.Name = "lbl盛土_7"
        Me.lbl盛土_7.Size = New System.Drawing.Size(59, 22)
        Me.lbl盛土_7.TabIndex = 138
        Me.lbl盛土_7.Text = "4.0≦W"
        Me.lbl盛土_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質_2
        '
        Me.lbl土質_2.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_2.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_2.Location = New System.Drawing.Point(430, 137)
        Me.lbl土質_2.Name = "lbl土質_2"
        Me.lbl土質_2.Size = New System.Drawing.Size(61, 22)
        Me.lbl土質_2.TabIndex = 127
        Me.lbl土質_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_3
        '
        Me.lbl盛土_3.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_3.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_3.Location = New System.Drawing.Point(536, 137)
        Me.lbl盛土_3.Name = "lbl盛土_3"
        Me.lbl盛土_3.Size = New System.Drawing.Size(57, 22)
        Me.lbl盛土_3.TabIndex = 137
        Me.lbl盛土_3.Text = "4.0≦W"
        Me.lbl盛土_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質_1
        '
        Me.lbl土質_1.BackColor = System.Drawing.Color.Silver
        Me.lbl土質_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質_1.ForeColor = System.Drawing.Color.Blue
        Me.lbl土質_1.Location = New System.Drawing.Point(369, 137)
        Me.lbl土質_1.Name = "lbl土質_1"
        Me.lbl土質_1.Size = New System.Drawing.Size(61, 22)
        Me.lbl土質_1.TabIndex = 126
        Me.lbl土質_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_2
        '
        Me.lbl盛土_2.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_2.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_2.Location = New System.Drawing.Point(479, 137)
        Me.lbl盛土_2.Name = "lbl盛土_2"
        Me.lbl盛土_2.Size = New System.Drawing.Size(57, 22)
        Me.lbl盛土_2.TabIndex = 136
        Me.lbl盛土_2.Text = "2.5≦W<4"
        Me.lbl盛土_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl土質名
        '
        Me.lbl土質名.BackColor = System.Drawing.Color.Silver
        Me.lbl土質名.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl土質名.ForeColor = System.Drawing.Color.Black
        Me.lbl土質名.Location = New System.Drawing.Point(309, 116)
        Me.lbl土質名.Name = "lbl土質名"
        Me.lbl土質名.Size = New System.Drawing.Size(422, 21)
        Me.lbl土質名.TabIndex = 125
        Me.lbl土質名.Text = "土　質　名"
        Me.lbl土質名.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_1
        '
        Me.lbl盛土_1.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_1.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_1.Location = New System.Drawing.Point(422, 137)
        Me.lbl盛土_1.Name = "lbl盛土_1"
        Me.lbl盛土_1.Size = New System.Drawing.Size(57, 22)
        Me.lbl盛土_1.TabIndex = 135
        Me.lbl盛土_1.Text = "1≦W<2.5"
        Me.lbl盛土_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土発生量入力
        '
        Me.lbl盛土発生量入力.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl盛土発生量入力.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl盛土発生量入力.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土発生量入力.ForeColor = System.Drawing.Color.White
        Me.lbl盛土発生量入力.Location = New System.Drawing.Point(72, 38)
        Me.lbl盛土発生量入力.Name = "lbl盛土発生量入力"
        Me.lbl盛土発生量入力.Size = New System.Drawing.Size(163, 40)
        Me.lbl盛土発生量入力.TabIndex = 123
        Me.lbl盛土発生量入力.Text = "○○○○○○○"
        Me.lbl盛土発生量入力.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl盛土_0
        '
        Me.lbl盛土_0.BackColor = System.Drawing.Color.Silver
        Me.lbl盛土_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl盛土_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl盛土_0.ForeColor = System.Drawing.Color.Black
        Me.lbl盛土_0.Location = New System.Drawing.Point(366, 137)
        Me.lbl盛土_0.Name = "lbl盛土_0"
        Me.lbl盛土_0.Size = New System.Drawing.Size(56, 22)
        Me.lbl盛土_0.TabIndex = 134
        Me.lbl盛土_0.Text = "W<1.0"
        Me.lbl盛土_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(341, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 19)
        Me.Label2.TabIndex = 122
        Me.Label2.Text = "入力切換"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(303, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(291, 42)
        Me.lbl初期設定.TabIndex = 120
        Me.lbl初期設定.Text = "切土・盛土発生量入力"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Red
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(600, 14)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(160, 32)
        Me.lblMode.TabIndex = 119
        Me.lblMode.Text = "○○○○○"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl項目
        '
        Me.lbl項目.BackColor = System.Drawing.Color.Transparent
        Me.lbl項目.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl項目.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl項目.ForeColor = System.Drawing.Color.Red
        Me.lbl項目.Location = New System.Drawing.Point(11, 5)
        Me.lbl項目.Name = "lbl項目"
        Me.lbl項目.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl項目.Size = New System.Drawing.Size(250, 27)
        Me.lbl項目.TabIndex = 50
        Me.lbl項目.Text = "盛土発生（－）数量とは、構造物等によって盛土量を減じる必要のある数量である。"
        '
        'lbl切土発生入力
        '
        Me.lbl切土発生入力.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl切土発生入力.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl切土発生入力.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl切土発生入力.ForeColor = System.Drawing.Color.White
        Me.lbl切土発生入力.Location = New System.Drawing.Point(72, 38)
        Me.lbl切土発生入力.Name = "lbl切土発生入力"
        Me.lbl切土発生入力.Size = New System.Drawing.Size(163, 40)
        Me.lbl切土発生入力.TabIndex = 44
        Me.lbl切土発生入力.Text = "○○○○○○○"
        Me.lbl切土発生入力.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btn切土)
        Me.Panel1.Controls.Add(Me.btn盛土)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel1.Location = New System.Drawing.Point(337, 62)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(222, 48)
        Me.Panel1.TabIndex = 2
        '
        'btn切土
        '
        Me.btn切土.BackColor = System.Drawing.SystemColors.Control
        Me.btn切土.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn切土.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn切土.Location = New System.Drawing.Point(13, 16)
        Me.btn切土.Name = "btn切土"
        Me.btn切土.Size = New System.Drawing.Size(95, 25)
        Me.btn切土.TabIndex = 3
        Me.btn切土.Text = "切土(&A)"
        Me.btn切土.UseVisualStyleBackColor = True
        '
        'btn盛土
        '
        Me.btn盛土.BackColor = System.Drawing.SystemColors.Control
        Me.btn盛土.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn盛土.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn盛土.Location = New System.Drawing.Point(113, 16)
        Me.btn盛土.Name = "btn盛土"
        Me.btn盛土.Size = New System.Drawing.Size(95, 25)
        Me.btn盛土.TabIndex = 4
        Me.btn盛土.Text = "盛土(&S)"
        Me.btn盛土.UseVisualStyleBackColor = True
        '
        'TDBGrid_盛土
        '
        Me.TDBGrid_盛土.AllowColMove = False
        Me.TDBGrid_盛土.AllowColSelect = False
        Me.TDBGrid_盛土.AllowDrag = True
        Me.TDBGrid_盛土.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid_盛土.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid_盛土.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TDBGrid_盛土.EmptyRows = True
        Me.TDBGrid_盛土.FetchRowStyles = True
        Me.TDBGrid_盛土.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Standard
        Me.TDBGrid_盛土.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TDBGrid_盛土.GroupByCaption = "列でグループ化するには、ここに列ヘッダをドラッグします。"
        Me.TDBGrid_盛土.Images.Add(CType(resources.GetObject("TDBGrid_盛土.Images"), System.Drawing.Image))
        Me.TDBGrid_盛土.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_盛土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid_盛土.Name = "TDBGrid_盛土"
        Me.TDBGrid_盛土.PreviewInfo.Caption = "印刷プレビューウィンドウ"
        Me.TDBGrid_盛土.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TDBGrid_盛土.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TDBGrid_盛土.PreviewInfo.ZoomFactor = 75.0R
        Me.TDBGrid_盛土.PrintInfo.PageSettings = CType(resources.GetObject("TDBGrid_盛土.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TDBGrid_盛土.PropBag = resources.GetString("TDBGrid_盛土.PropBag")
        ' Columns of the lost PropBag layout, as the code addresses them by position and name.
        For Each c As String In New String() {"順番", "測点名", "工種名", "盛土発生(－)", "W<1.0", "1≦W<2.5", "2.5≦W<4", "4.0≦W", "W<1.0", "1≦W<2.5", "2.5≦W<4", "4.0≦W", ""}
          Me.TDBGrid_盛土.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(c, GetType(String)))
        Next
        ' Widths and heading height under the labels laid over the grid (lbl路体盛土, lbl路床盛土, lbl盛土_0 to _7).
        w = New Integer() {0, 100, 209, 57, 56, 57, 57, 57, 57, 57, 57, 59, 60}
        For i As Integer = 1 To w.Length - 1
          Me.TDBGrid_盛土.Splits(0).DisplayColumns(i).Width = w(i)
        Next
        Me.TDBGrid_盛土.Splits(0).ColumnCaptionHeight = 44
        Me.TDBGrid_盛土.RecordSelectors = False
        Me.TDBGrid_盛土.RowHeight = 16
        Me.TDBGrid_盛土.Size = New System.Drawing.Size(897, 381)
        Me.TDBGrid_盛土.TabIndex = 125
        Me.TDBGrid_盛土.Text = "C1TrueDBGrid1"
        Me.TDBGrid_盛土.UseCompatibleTextRendering = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl盛土発生量入力)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl初期設定)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl切土発生入力)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblMode)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TDBGrid_盛土)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TDBGrid_切土)
        Me.SplitContainer1.Size = New System.Drawing.Size(897, 496)
        Me.SplitContainer1.SplitterDistance = 114
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 99
        Me.SplitContainer1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbl項目)
        Me.Panel2.Location = New System.Drawing.Point(613, 71)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(266, 39)
        Me.Panel2.TabIndex = 125
        '
        'frmKiridoMorido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(897, 542)
        Me.Controls.Add(Me.lbl土質名)
        Me.Controls.Add(Me.lbl土質_6)
        Me.Controls.Add(Me.lbl土質_5)
        Me.Controls.Add(Me.lbl土質_4)
        Me.Controls.Add(Me.lbl土質_3)
        Me.Controls.Add(Me.lbl土質_2)
        Me.Controls.Add(Me.lbl土質_1)
        Me.Controls.Add(Me.lbl土質_0)
        Me.Controls.Add(Me.lbl路体盛土)
        Me.Controls.Add(Me.lbl路床盛土)
        Me.Controls.Add(Me.lbl盛土_7)
        Me.Controls.Add(Me.lbl盛土_6)
        Me.Controls.Add(Me.lbl盛土_5)
        Me.Controls.Add(Me.lbl盛土_4)
        Me.Controls.Add(Me.lbl盛土_3)
        Me.Controls.Add(Me.lbl盛土_2)
        Me.Controls.Add(Me.lbl盛土_1)
        Me.Controls.Add(Me.lbl盛土_0)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me._Picture2_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimizeBox = False
        Me.Name = "frmKiridoMorido"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "切土・盛土発生量入力"
        Me._Picture2_1.ResumeLayout(False)
        CType(Me.TDBGrid_切土, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.TDBGrid_盛土, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn切土 As System.Windows.Forms.Button
    Friend WithEvents btn盛土 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Public WithEvents lbl盛土発生量入力 As System.Windows.Forms.Label
    Public WithEvents lbl切土発生入力 As System.Windows.Forms.Label
    Friend WithEvents TDBGrid_切土 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lbl土質名 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_1 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_2 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_0 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_6 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_5 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_4 As System.Windows.Forms.Label
    Friend WithEvents lbl土質_3 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_0 As System.Windows.Forms.Label
    Friend WithEvents TDBGrid_盛土 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents lbl路体盛土 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_6 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_4 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_5 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_7 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_3 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_2 As System.Windows.Forms.Label
    Friend WithEvents lbl盛土_1 As System.Windows.Forms.Label
    Friend WithEvents lbl路床盛土 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
