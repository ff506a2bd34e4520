<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSYOKISETTEI
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents _Label1_40 As System.Windows.Forms.Label
    Public WithEvents _Frame1_1 As System.Windows.Forms.GroupBox
    Public WithEvents cbo設計種別 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _Frame1_9 As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_27 As System.Windows.Forms.Label
    Public WithEvents _Label1_28 As System.Windows.Forms.Label
    Public WithEvents _Frame1_2 As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_8 As System.Windows.Forms.Label
    Public WithEvents _Label1_7 As System.Windows.Forms.Label
    Public WithEvents _Frame1_5 As System.Windows.Forms.GroupBox
    Public WithEvents cbo種別 As System.Windows.Forms.ComboBox
    Public WithEvents cbo工区名 As System.Windows.Forms.ComboBox
    Public WithEvents lbl路線番号 As System.Windows.Forms.Label
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Public WithEvents lbl標準単距離 As System.Windows.Forms.Label
    Public WithEvents _Label1_47 As System.Windows.Forms.Label
    Public WithEvents lbl工種数 As System.Windows.Forms.Label
    Public WithEvents lbl測点数 As System.Windows.Forms.Label
    Public WithEvents lbl工事延長 As System.Windows.Forms.Label
    Public WithEvents _Label1_43 As System.Windows.Forms.Label
    Public WithEvents _Label1_42 As System.Windows.Forms.Label
    Public WithEvents _Label1_41 As System.Windows.Forms.Label
    Public WithEvents lbl終点 As System.Windows.Forms.Label
    Public WithEvents lbl始点 As System.Windows.Forms.Label
    Public WithEvents lbl終点_No As System.Windows.Forms.Label
    Public WithEvents lbl始点_No As System.Windows.Forms.Label
    Public WithEvents _Label1_35 As System.Windows.Forms.Label
    Public WithEvents lbl標準短距離_Disp As System.Windows.Forms.Label
    Public WithEvents lbl始点_Disp As System.Windows.Forms.Label
    Public WithEvents lbl終点_Disp As System.Windows.Forms.Label
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt路線番号 As System.Windows.Forms.TextBox
    Friend WithEvents txt年度 As System.Windows.Forms.TextBox
    Friend WithEvents txt標準単距離 As System.Windows.Forms.TextBox
    Friend WithEvents txt終点 As System.Windows.Forms.TextBox
    Friend WithEvents txt始点 As System.Windows.Forms.TextBox
    Friend WithEvents btn自治体 As System.Windows.Forms.Button
    Friend WithEvents btn路線名 As System.Windows.Forms.Button
    Friend WithEvents lbl初期設定 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbl設計種別 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl道河種別 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt工事箇所 As System.Windows.Forms.TextBox
    Friend WithEvents txt日付 As System.Windows.Forms.MaskedTextBox
    Public WithEvents lbl河川_Y As System.Windows.Forms.Label
    Public WithEvents lbl河川_Z As System.Windows.Forms.Label
    Public WithEvents lbl河川_終Km As System.Windows.Forms.Label
    Public WithEvents lbl河川_始Km As System.Windows.Forms.Label
    Friend WithEvents txt河川_始点 As System.Windows.Forms.TextBox
    Friend WithEvents txt河川_終点 As System.Windows.Forms.TextBox
    Public WithEvents cbo形式 As System.Windows.Forms.ComboBox
    Public WithEvents lbl形式 As System.Windows.Forms.Label
    Friend WithEvents txt標準単距離_測点 As System.Windows.Forms.TextBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label10 As Label
    Friend WithEvents btn終了 As Button
    Public WithEvents lbl河川名 As Label
    Public WithEvents lbl路線名 As Label
    Public WithEvents lbl種別_道路 As Label
    Public WithEvents lbl種別_河川 As Label
    Friend WithEvents txt路線名 As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txt年号_工事年度 As TextBox
    Friend WithEvents txt年号_作成日付 As TextBox
    Public WithEvents 未使用cbo年号_工事年度 As ComboBox
    Public WithEvents 未使用cbo年号_作成日付 As ComboBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._Frame1_1 = New System.Windows.Forms.GroupBox()
        Me.txt工事箇所 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btn自治体 = New System.Windows.Forms.Button()
        Me._Label1_40 = New System.Windows.Forms.Label()
        Me._Frame1_9 = New System.Windows.Forms.GroupBox()
        Me.lbl設計種別 = New System.Windows.Forms.Label()
        Me.cbo設計種別 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._Frame1_2 = New System.Windows.Forms.GroupBox()
        Me.txt年号_作成日付 = New System.Windows.Forms.TextBox()
        Me.txt日付 = New System.Windows.Forms.MaskedTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me._Label1_27 = New System.Windows.Forms.Label()
        Me._Label1_28 = New System.Windows.Forms.Label()
        Me._Frame1_5 = New System.Windows.Forms.GroupBox()
        Me.txt年号_工事年度 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt年度 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._Label1_8 = New System.Windows.Forms.Label()
        Me._Label1_7 = New System.Windows.Forms.Label()
        Me._Frame1_0 = New System.Windows.Forms.GroupBox()
        Me.lbl河川名 = New System.Windows.Forms.Label()
        Me.lbl路線名 = New System.Windows.Forms.Label()
        Me.lbl道河種別 = New System.Windows.Forms.Label()
        Me.btn路線名 = New System.Windows.Forms.Button()
        Me.txt路線名 = New System.Windows.Forms.TextBox()
        Me.txt路線番号 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbo種別 = New System.Windows.Forms.ComboBox()
        Me.cbo工区名 = New System.Windows.Forms.ComboBox()
        Me.lbl路線番号 = New System.Windows.Forms.Label()
        Me._Label1_6 = New System.Windows.Forms.Label()
        Me.lbl種別_道路 = New System.Windows.Forms.Label()
        Me.lbl種別_河川 = New System.Windows.Forms.Label()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me.cbo形式 = New System.Windows.Forms.ComboBox()
        Me.lbl形式 = New System.Windows.Forms.Label()
        Me.lbl河川_Y = New System.Windows.Forms.Label()
        Me.lbl河川_Z = New System.Windows.Forms.Label()
        Me.lbl河川_終Km = New System.Windows.Forms.Label()
        Me.lbl河川_始Km = New System.Windows.Forms.Label()
        Me.txt河川_始点 = New System.Windows.Forms.TextBox()
        Me.txt河川_終点 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt標準単距離 = New System.Windows.Forms.TextBox()
        Me.txt終点 = New System.Windows.Forms.TextBox()
        Me.txt始点 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl標準単距離 = New System.Windows.Forms.Label()
        Me._Label1_47 = New System.Windows.Forms.Label()
        Me.lbl工種数 = New System.Windows.Forms.Label()
        Me.lbl測点数 = New System.Windows.Forms.Label()
        Me.lbl工事延長 = New System.Windows.Forms.Label()
        Me._Label1_43 = New System.Windows.Forms.Label()
        Me._Label1_42 = New System.Windows.Forms.Label()
        Me._Label1_41 = New System.Windows.Forms.Label()
        Me.lbl終点 = New System.Windows.Forms.Label()
        Me.lbl始点 = New System.Windows.Forms.Label()
        Me.lbl終点_No = New System.Windows.Forms.Label()
        Me.lbl始点_No = New System.Windows.Forms.Label()
        Me._Label1_35 = New System.Windows.Forms.Label()
        Me.lbl標準短距離_Disp = New System.Windows.Forms.Label()
        Me.lbl始点_Disp = New System.Windows.Forms.Label()
        Me.lbl終点_Disp = New System.Windows.Forms.Label()
        Me.txt標準単距離_測点 = New System.Windows.Forms.TextBox()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.lbl初期設定 = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btn終了 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.未使用cbo年号_工事年度 = New System.Windows.Forms.ComboBox()
        Me.未使用cbo年号_作成日付 = New System.Windows.Forms.ComboBox()
        Me._Frame1_1.SuspendLayout()
        Me._Frame1_9.SuspendLayout()
        Me._Frame1_2.SuspendLayout()
        Me._Frame1_5.SuspendLayout()
        Me._Frame1_0.SuspendLayout()
        Me._Frame1_3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Frame1_1
        '
        Me._Frame1_1.BackColor = System.Drawing.Color.Transparent
        Me._Frame1_1.Controls.Add(Me.txt工事箇所)
        Me._Frame1_1.Controls.Add(Me.Label13)
        Me._Frame1_1.Controls.Add(Me.btn自治体)
        Me._Frame1_1.Controls.Add(Me._Label1_40)
        Me._Frame1_1.ForeColor = System.Drawing.Color.Black
        Me._Frame1_1.Location = New System.Drawing.Point(8, 182)
        Me._Frame1_1.Name = "_Frame1_1"
        Me._Frame1_1.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_1.Size = New System.Drawing.Size(661, 57)
        Me._Frame1_1.TabIndex = 2
        Me._Frame1_1.TabStop = False
        Me._Frame1_1.Text = "工事箇所"
        '
        'txt工事箇所
        '
        Me.txt工事箇所.AllowDrop = True
        Me.txt工事箇所.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txt工事箇所.Location = New System.Drawing.Point(83, 25)
        Me.txt工事箇所.MaxLength = 60
        Me.txt工事箇所.Name = "txt工事箇所"
        Me.txt工事箇所.Size = New System.Drawing.Size(377, 19)
        Me.txt工事箇所.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Blue
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(8, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 19)
        Me.Label13.TabIndex = 65
        Me.Label13.Text = "工事箇所"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn自治体
        '
        Me.btn自治体.BackColor = System.Drawing.SystemColors.Control
        Me.btn自治体.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn自治体.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn自治体.Location = New System.Drawing.Point(466, 22)
        Me.btn自治体.Name = "btn自治体"
        Me.btn自治体.Size = New System.Drawing.Size(181, 25)
        Me.btn自治体.TabIndex = 16
        Me.btn自治体.Text = "自治体名一覧より入力(&J)"
        Me.btn自治体.UseVisualStyleBackColor = True
        '
        '_Label1_40
        '
        Me._Label1_40.AutoSize = True
        Me._Label1_40.BackColor = System.Drawing.Color.Transparent
        Me._Label1_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_40.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_40.Location = New System.Drawing.Point(12, 28)
        Me._Label1_40.Name = "_Label1_40"
        Me._Label1_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_40.Size = New System.Drawing.Size(72, 12)
        Me._Label1_40.TabIndex = 14
        Me._Label1_40.Text = "工事箇所(&L):"
        '
        '_Frame1_9
        '
        Me._Frame1_9.BackColor = System.Drawing.Color.Transparent
        Me._Frame1_9.Controls.Add(Me.lbl設計種別)
        Me._Frame1_9.Controls.Add(Me.cbo設計種別)
        Me._Frame1_9.Controls.Add(Me.Label2)
        Me._Frame1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_9.Location = New System.Drawing.Point(296, 274)
        Me._Frame1_9.Name = "_Frame1_9"
        Me._Frame1_9.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_9.Size = New System.Drawing.Size(205, 65)
        Me._Frame1_9.TabIndex = 4
        Me._Frame1_9.TabStop = False
        Me._Frame1_9.Text = "設計種別"
        '
        'lbl設計種別
        '
        Me.lbl設計種別.BackColor = System.Drawing.Color.Blue
        Me.lbl設計種別.ForeColor = System.Drawing.Color.White
        Me.lbl設計種別.Location = New System.Drawing.Point(8, 0)
        Me.lbl設計種別.Name = "lbl設計種別"
        Me.lbl設計種別.Size = New System.Drawing.Size(57, 19)
        Me.lbl設計種別.TabIndex = 114
        Me.lbl設計種別.Text = "設計種別"
        Me.lbl設計種別.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbo設計種別
        '
        Me.cbo設計種別.BackColor = System.Drawing.SystemColors.Window
        Me.cbo設計種別.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo設計種別.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo設計種別.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo設計種別.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbo設計種別.Location = New System.Drawing.Point(100, 28)
        Me.cbo設計種別.Name = "cbo設計種別"
        Me.cbo設計種別.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo設計種別.Size = New System.Drawing.Size(77, 20)
        Me.cbo設計種別.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(28, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(72, 12)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "設計種別(&Z):"
        '
        '_Frame1_2
        '
        Me._Frame1_2.BackColor = System.Drawing.Color.Transparent
        Me._Frame1_2.Controls.Add(Me.txt年号_作成日付)
        Me._Frame1_2.Controls.Add(Me.txt日付)
        Me._Frame1_2.Controls.Add(Me.Label15)
        Me._Frame1_2.Controls.Add(Me._Label1_27)
        Me._Frame1_2.Controls.Add(Me._Label1_28)
        Me._Frame1_2.ForeColor = System.Drawing.Color.Black
        Me._Frame1_2.Location = New System.Drawing.Point(296, 370)
        Me._Frame1_2.Name = "_Frame1_2"
        Me._Frame1_2.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_2.Size = New System.Drawing.Size(205, 77)
        Me._Frame1_2.TabIndex = 5
        Me._Frame1_2.TabStop = False
        Me._Frame1_2.Text = "作成日付"
        '
        'txt年号_作成日付
        '
        Me.txt年号_作成日付.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txt年号_作成日付.Location = New System.Drawing.Point(22, 41)
        Me.txt年号_作成日付.MaxLength = 2
        Me.txt年号_作成日付.Name = "txt年号_作成日付"
        Me.txt年号_作成日付.Size = New System.Drawing.Size(42, 19)
        Me.txt年号_作成日付.TabIndex = 32
        '
        'txt日付
        '
        Me.txt日付.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt日付.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt日付.Location = New System.Drawing.Point(90, 41)
        Me.txt日付.Mask = "90年90月90日"
        Me.txt日付.Name = "txt日付"
        Me.txt日付.Size = New System.Drawing.Size(97, 19)
        Me.txt日付.TabIndex = 33
        Me.txt日付.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Blue
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(7, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 19)
        Me.Label15.TabIndex = 115
        Me.Label15.Text = "作成日付"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_27
        '
        Me._Label1_27.AutoSize = True
        Me._Label1_27.BackColor = System.Drawing.Color.Transparent
        Me._Label1_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_27.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_27.ForeColor = System.Drawing.Color.Black
        Me._Label1_27.Location = New System.Drawing.Point(20, 24)
        Me._Label1_27.Name = "_Label1_27"
        Me._Label1_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_27.Size = New System.Drawing.Size(50, 12)
        Me._Label1_27.TabIndex = 30
        Me._Label1_27.Text = "年号(&G):"
        '
        '_Label1_28
        '
        Me._Label1_28.AutoSize = True
        Me._Label1_28.BackColor = System.Drawing.Color.Transparent
        Me._Label1_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_28.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_28.ForeColor = System.Drawing.Color.Black
        Me._Label1_28.Location = New System.Drawing.Point(88, 24)
        Me._Label1_28.Name = "_Label1_28"
        Me._Label1_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_28.Size = New System.Drawing.Size(50, 12)
        Me._Label1_28.TabIndex = 32
        Me._Label1_28.Text = "日付(&H):"
        '
        '_Frame1_5
        '
        Me._Frame1_5.BackColor = System.Drawing.Color.Transparent
        Me._Frame1_5.Controls.Add(Me.txt年号_工事年度)
        Me._Frame1_5.Controls.Add(Me.Label11)
        Me._Frame1_5.Controls.Add(Me.txt年度)
        Me._Frame1_5.Controls.Add(Me.Label4)
        Me._Frame1_5.Controls.Add(Me.Label3)
        Me._Frame1_5.Controls.Add(Me._Label1_8)
        Me._Frame1_5.Controls.Add(Me._Label1_7)
        Me._Frame1_5.ForeColor = System.Drawing.Color.Black
        Me._Frame1_5.Location = New System.Drawing.Point(8, 70)
        Me._Frame1_5.Name = "_Frame1_5"
        Me._Frame1_5.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_5.Size = New System.Drawing.Size(153, 105)
        Me._Frame1_5.TabIndex = 0
        Me._Frame1_5.TabStop = False
        Me._Frame1_5.Text = "工事年度"
        '
        'txt年号_工事年度
        '
        Me.txt年号_工事年度.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txt年号_工事年度.Location = New System.Drawing.Point(22, 53)
        Me.txt年号_工事年度.MaxLength = 2
        Me.txt年号_工事年度.Name = "txt年号_工事年度"
        Me.txt年号_工事年度.Size = New System.Drawing.Size(43, 19)
        Me.txt年号_工事年度.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Blue
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(8, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 19)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "工事年度"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt年度
        '
        Me.txt年度.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt年度.Location = New System.Drawing.Point(88, 53)
        Me.txt年度.Name = "txt年度"
        Me.txt年度.Size = New System.Drawing.Size(41, 19)
        Me.txt年度.TabIndex = 3
        Me.txt年度.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(73, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "★"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(4, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "★"
        '
        '_Label1_8
        '
        Me._Label1_8.AutoSize = True
        Me._Label1_8.BackColor = System.Drawing.Color.Transparent
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_8.ForeColor = System.Drawing.Color.Black
        Me._Label1_8.Location = New System.Drawing.Point(88, 36)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(48, 12)
        Me._Label1_8.TabIndex = 2
        Me._Label1_8.Text = "年度(&B):"
        '
        '_Label1_7
        '
        Me._Label1_7.AutoSize = True
        Me._Label1_7.BackColor = System.Drawing.Color.Transparent
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_7.ForeColor = System.Drawing.Color.Black
        Me._Label1_7.Location = New System.Drawing.Point(20, 36)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(48, 12)
        Me._Label1_7.TabIndex = 0
        Me._Label1_7.Text = "年号(&E):"
        '
        '_Frame1_0
        '
        Me._Frame1_0.BackColor = System.Drawing.Color.Transparent
        Me._Frame1_0.Controls.Add(Me.lbl河川名)
        Me._Frame1_0.Controls.Add(Me.lbl路線名)
        Me._Frame1_0.Controls.Add(Me.lbl道河種別)
        Me._Frame1_0.Controls.Add(Me.btn路線名)
        Me._Frame1_0.Controls.Add(Me.txt路線名)
        Me._Frame1_0.Controls.Add(Me.txt路線番号)
        Me._Frame1_0.Controls.Add(Me.Label6)
        Me._Frame1_0.Controls.Add(Me.Label5)
        Me._Frame1_0.Controls.Add(Me.cbo種別)
        Me._Frame1_0.Controls.Add(Me.cbo工区名)
        Me._Frame1_0.Controls.Add(Me.lbl路線番号)
        Me._Frame1_0.Controls.Add(Me._Label1_6)
        Me._Frame1_0.Controls.Add(Me.lbl種別_道路)
        Me._Frame1_0.Controls.Add(Me.lbl種別_河川)
        Me._Frame1_0.ForeColor = System.Drawing.Color.Black
        Me._Frame1_0.Location = New System.Drawing.Point(168, 70)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(501, 105)
        Me._Frame1_0.TabIndex = 1
        Me._Frame1_0.TabStop = False
        Me._Frame1_0.Text = "路線名・工区名"
        '
        'lbl河川名
        '
        Me.lbl河川名.BackColor = System.Drawing.Color.Transparent
        Me.lbl河川名.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl河川名.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl河川名.ForeColor = System.Drawing.Color.Black
        Me.lbl河川名.Location = New System.Drawing.Point(20, 76)
        Me.lbl河川名.Name = "lbl河川名"
        Me.lbl河川名.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl河川名.Size = New System.Drawing.Size(78, 12)
        Me.lbl河川名.TabIndex = 10
        Me.lbl河川名.Text = "河川名(&N):"
        '
        'lbl路線名
        '
        Me.lbl路線名.BackColor = System.Drawing.Color.Transparent
        Me.lbl路線名.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl路線名.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl路線名.ForeColor = System.Drawing.Color.Black
        Me.lbl路線名.Location = New System.Drawing.Point(20, 76)
        Me.lbl路線名.Name = "lbl路線名"
        Me.lbl路線名.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl路線名.Size = New System.Drawing.Size(78, 12)
        Me.lbl路線名.TabIndex = 9
        Me.lbl路線名.Text = "路線名(&N):"
        '
        'lbl道河種別
        '
        Me.lbl道河種別.BackColor = System.Drawing.Color.Blue
        Me.lbl道河種別.ForeColor = System.Drawing.Color.White
        Me.lbl道河種別.Location = New System.Drawing.Point(8, 0)
        Me.lbl道河種別.Name = "lbl道河種別"
        Me.lbl道河種別.Size = New System.Drawing.Size(89, 19)
        Me.lbl道河種別.TabIndex = 65
        Me.lbl道河種別.Text = "○○○・○○○"
        Me.lbl道河種別.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn路線名
        '
        Me.btn路線名.BackColor = System.Drawing.SystemColors.Control
        Me.btn路線名.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn路線名.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn路線名.Location = New System.Drawing.Point(217, 21)
        Me.btn路線名.Name = "btn路線名"
        Me.btn路線名.Size = New System.Drawing.Size(173, 25)
        Me.btn路線名.TabIndex = 6
        Me.btn路線名.Text = "路線名一覧より入力(&D)"
        Me.btn路線名.UseVisualStyleBackColor = True
        '
        'txt路線名
        '
        Me.txt路線名.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txt路線名.Location = New System.Drawing.Point(101, 73)
        Me.txt路線名.MaxLength = 40
        Me.txt路線名.Name = "txt路線名"
        Me.txt路線名.Size = New System.Drawing.Size(257, 19)
        Me.txt路線名.TabIndex = 11
        '
        'txt路線番号
        '
        Me.txt路線番号.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt路線番号.Location = New System.Drawing.Point(101, 49)
        Me.txt路線番号.Name = "txt路線番号"
        Me.txt路線番号.Size = New System.Drawing.Size(49, 19)
        Me.txt路線番号.TabIndex = 8
        Me.txt路線番号.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(4, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "★"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(4, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "★"
        '
        'cbo種別
        '
        Me.cbo種別.BackColor = System.Drawing.SystemColors.Window
        Me.cbo種別.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo種別.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo種別.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbo種別.ImeMode = System.Windows.Forms.ImeMode.On
        Me.cbo種別.Location = New System.Drawing.Point(101, 24)
        Me.cbo種別.MaxLength = 12
        Me.cbo種別.Name = "cbo種別"
        Me.cbo種別.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo種別.Size = New System.Drawing.Size(97, 20)
        Me.cbo種別.TabIndex = 5
        '
        'cbo工区名
        '
        Me.cbo工区名.BackColor = System.Drawing.SystemColors.Window
        Me.cbo工区名.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo工区名.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo工区名.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbo工区名.ImeMode = System.Windows.Forms.ImeMode.On
        Me.cbo工区名.Items.AddRange(New Object() {"全体計画", "１工区", "２工区", "３工区", "４工区", "５工区", "６工区", "７工区", "８工区", "９工区", "１０工区"})
        Me.cbo工区名.Location = New System.Drawing.Point(389, 72)
        Me.cbo工区名.MaxLength = 20
        Me.cbo工区名.Name = "cbo工区名"
        Me.cbo工区名.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo工区名.Size = New System.Drawing.Size(101, 20)
        Me.cbo工区名.TabIndex = 13
        '
        'lbl路線番号
        '
        Me.lbl路線番号.BackColor = System.Drawing.Color.Transparent
        Me.lbl路線番号.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl路線番号.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl路線番号.ForeColor = System.Drawing.Color.Black
        Me.lbl路線番号.Location = New System.Drawing.Point(20, 52)
        Me.lbl路線番号.Name = "lbl路線番号"
        Me.lbl路線番号.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl路線番号.Size = New System.Drawing.Size(78, 12)
        Me.lbl路線番号.TabIndex = 7
        Me.lbl路線番号.Text = "路線番号(&R):"
        '
        '_Label1_6
        '
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.Color.Transparent
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_6.ForeColor = System.Drawing.Color.Black
        Me._Label1_6.Location = New System.Drawing.Point(389, 56)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(60, 12)
        Me._Label1_6.TabIndex = 12
        Me._Label1_6.Text = "工区名(&P):"
        '
        'lbl種別_道路
        '
        Me.lbl種別_道路.BackColor = System.Drawing.Color.Transparent
        Me.lbl種別_道路.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl種別_道路.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl種別_道路.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl種別_道路.Location = New System.Drawing.Point(20, 27)
        Me.lbl種別_道路.Name = "lbl種別_道路"
        Me.lbl種別_道路.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl種別_道路.Size = New System.Drawing.Size(78, 12)
        Me.lbl種別_道路.TabIndex = 4
        Me.lbl種別_道路.Text = "道路種別(&V):"
        '
        'lbl種別_河川
        '
        Me.lbl種別_河川.BackColor = System.Drawing.Color.Transparent
        Me.lbl種別_河川.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl種別_河川.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl種別_河川.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl種別_河川.Location = New System.Drawing.Point(20, 27)
        Me.lbl種別_河川.Name = "lbl種別_河川"
        Me.lbl種別_河川.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl種別_河川.Size = New System.Drawing.Size(90, 12)
        Me.lbl種別_河川.TabIndex = 117
        Me.lbl種別_河川.Text = "河川種別(&V):"
        '
        '_Frame1_3
        '
        Me._Frame1_3.BackColor = System.Drawing.Color.Transparent
        Me._Frame1_3.Controls.Add(Me.cbo形式)
        Me._Frame1_3.Controls.Add(Me.lbl形式)
        Me._Frame1_3.Controls.Add(Me.lbl河川_Y)
        Me._Frame1_3.Controls.Add(Me.lbl河川_Z)
        Me._Frame1_3.Controls.Add(Me.lbl河川_終Km)
        Me._Frame1_3.Controls.Add(Me.lbl河川_始Km)
        Me._Frame1_3.Controls.Add(Me.txt河川_始点)
        Me._Frame1_3.Controls.Add(Me.txt河川_終点)
        Me._Frame1_3.Controls.Add(Me.Label14)
        Me._Frame1_3.Controls.Add(Me.txt標準単距離)
        Me._Frame1_3.Controls.Add(Me.txt終点)
        Me._Frame1_3.Controls.Add(Me.txt始点)
        Me._Frame1_3.Controls.Add(Me.Label9)
        Me._Frame1_3.Controls.Add(Me.Label8)
        Me._Frame1_3.Controls.Add(Me.Label7)
        Me._Frame1_3.Controls.Add(Me.lbl標準単距離)
        Me._Frame1_3.Controls.Add(Me._Label1_47)
        Me._Frame1_3.Controls.Add(Me.lbl工種数)
        Me._Frame1_3.Controls.Add(Me.lbl測点数)
        Me._Frame1_3.Controls.Add(Me.lbl工事延長)
        Me._Frame1_3.Controls.Add(Me._Label1_43)
        Me._Frame1_3.Controls.Add(Me._Label1_42)
        Me._Frame1_3.Controls.Add(Me._Label1_41)
        Me._Frame1_3.Controls.Add(Me.lbl終点)
        Me._Frame1_3.Controls.Add(Me.lbl始点)
        Me._Frame1_3.Controls.Add(Me.lbl終点_No)
        Me._Frame1_3.Controls.Add(Me.lbl始点_No)
        Me._Frame1_3.Controls.Add(Me._Label1_35)
        Me._Frame1_3.Controls.Add(Me.lbl標準短距離_Disp)
        Me._Frame1_3.Controls.Add(Me.lbl始点_Disp)
        Me._Frame1_3.Controls.Add(Me.lbl終点_Disp)
        Me._Frame1_3.Controls.Add(Me.txt標準単距離_測点)
        Me._Frame1_3.ForeColor = System.Drawing.Color.Black
        Me._Frame1_3.Location = New System.Drawing.Point(8, 246)
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Frame1_3.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_3.Size = New System.Drawing.Size(281, 225)
        Me._Frame1_3.TabIndex = 3
        Me._Frame1_3.TabStop = False
        Me._Frame1_3.Text = "測点自動作成"
        '
        'cbo形式
        '
        Me.cbo形式.BackColor = System.Drawing.SystemColors.Window
        Me.cbo形式.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo形式.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo形式.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo形式.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbo形式.Location = New System.Drawing.Point(106, 22)
        Me.cbo形式.Name = "cbo形式"
        Me.cbo形式.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo形式.Size = New System.Drawing.Size(129, 20)
        Me.cbo形式.TabIndex = 1
        '
        'lbl形式
        '
        Me.lbl形式.AutoSize = True
        Me.lbl形式.BackColor = System.Drawing.Color.Transparent
        Me.lbl形式.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl形式.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl形式.ForeColor = System.Drawing.Color.Black
        Me.lbl形式.Location = New System.Drawing.Point(52, 26)
        Me.lbl形式.Name = "lbl形式"
        Me.lbl形式.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl形式.Size = New System.Drawing.Size(49, 12)
        Me.lbl形式.TabIndex = 0
        Me.lbl形式.Text = "形式(&U):"
        '
        'lbl河川_Y
        '
        Me.lbl河川_Y.AutoSize = True
        Me.lbl河川_Y.BackColor = System.Drawing.Color.Transparent
        Me.lbl河川_Y.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl河川_Y.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl河川_Y.ForeColor = System.Drawing.Color.Black
        Me.lbl河川_Y.Location = New System.Drawing.Point(228, 84)
        Me.lbl河川_Y.Name = "lbl河川_Y"
        Me.lbl河川_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl河川_Y.Size = New System.Drawing.Size(45, 12)
        Me.lbl河川_Y.TabIndex = 23
        Me.lbl河川_Y.Text = ".00m(&Y)"
        '
        'lbl河川_Z
        '
        Me.lbl河川_Z.AutoSize = True
        Me.lbl河川_Z.BackColor = System.Drawing.Color.Transparent
        Me.lbl河川_Z.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl河川_Z.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl河川_Z.ForeColor = System.Drawing.Color.Black
        Me.lbl河川_Z.Location = New System.Drawing.Point(228, 57)
        Me.lbl河川_Z.Name = "lbl河川_Z"
        Me.lbl河川_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl河川_Z.Size = New System.Drawing.Size(43, 12)
        Me.lbl河川_Z.TabIndex = 19
        Me.lbl河川_Z.Text = ".00m(&S)"
        '
        'lbl河川_終Km
        '
        Me.lbl河川_終Km.AutoSize = True
        Me.lbl河川_終Km.BackColor = System.Drawing.Color.Transparent
        Me.lbl河川_終Km.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl河川_終Km.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl河川_終Km.ForeColor = System.Drawing.Color.Black
        Me.lbl河川_終Km.Location = New System.Drawing.Point(150, 84)
        Me.lbl河川_終Km.Name = "lbl河川_終Km"
        Me.lbl河川_終Km.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl河川_終Km.Size = New System.Drawing.Size(21, 12)
        Me.lbl河川_終Km.TabIndex = 133
        Me.lbl河川_終Km.Text = "Km"
        '
        'lbl河川_始Km
        '
        Me.lbl河川_始Km.AutoSize = True
        Me.lbl河川_始Km.BackColor = System.Drawing.Color.Transparent
        Me.lbl河川_始Km.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl河川_始Km.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl河川_始Km.ForeColor = System.Drawing.Color.Black
        Me.lbl河川_始Km.Location = New System.Drawing.Point(150, 57)
        Me.lbl河川_始Km.Name = "lbl河川_始Km"
        Me.lbl河川_始Km.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl河川_始Km.Size = New System.Drawing.Size(21, 12)
        Me.lbl河川_始Km.TabIndex = 132
        Me.lbl河川_始Km.Text = "Km"
        '
        'txt河川_始点
        '
        Me.txt河川_始点.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt河川_始点.Location = New System.Drawing.Point(185, 53)
        Me.txt河川_始点.Name = "txt河川_始点"
        Me.txt河川_始点.Size = New System.Drawing.Size(41, 19)
        Me.txt河川_始点.TabIndex = 20
        '
        'txt河川_終点
        '
        Me.txt河川_終点.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt河川_終点.Location = New System.Drawing.Point(185, 80)
        Me.txt河川_終点.Name = "txt河川_終点"
        Me.txt河川_終点.Size = New System.Drawing.Size(41, 19)
        Me.txt河川_終点.TabIndex = 24
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Blue
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(8, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(85, 19)
        Me.Label14.TabIndex = 114
        Me.Label14.Text = "測点自動作成"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt標準単距離
        '
        Me.txt標準単距離.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt標準単距離.Location = New System.Drawing.Point(106, 135)
        Me.txt標準単距離.Name = "txt標準単距離"
        Me.txt標準単距離.Size = New System.Drawing.Size(41, 19)
        Me.txt標準単距離.TabIndex = 26
        Me.txt標準単距離.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt終点
        '
        Me.txt終点.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt終点.Location = New System.Drawing.Point(106, 80)
        Me.txt終点.Name = "txt終点"
        Me.txt終点.Size = New System.Drawing.Size(41, 19)
        Me.txt終点.TabIndex = 22
        '
        'txt始点
        '
        Me.txt始点.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt始点.Location = New System.Drawing.Point(106, 53)
        Me.txt始点.Name = "txt始点"
        Me.txt始点.Size = New System.Drawing.Size(41, 19)
        Me.txt始点.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(5, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 129
        Me.Label9.Text = "★"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(5, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 128
        Me.Label8.Text = "★"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(5, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "★"
        '
        'lbl標準単距離
        '
        Me.lbl標準単距離.BackColor = System.Drawing.Color.Transparent
        Me.lbl標準単距離.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl標準単距離.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl標準単距離.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl標準単距離.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl標準単距離.Location = New System.Drawing.Point(106, 134)
        Me.lbl標準単距離.Name = "lbl標準単距離"
        Me.lbl標準単距離.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl標準単距離.Size = New System.Drawing.Size(41, 20)
        Me.lbl標準単距離.TabIndex = 13
        Me.lbl標準単距離.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_47
        '
        Me._Label1_47.AutoSize = True
        Me._Label1_47.BackColor = System.Drawing.Color.Transparent
        Me._Label1_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_47.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_47.ForeColor = System.Drawing.Color.Black
        Me._Label1_47.Location = New System.Drawing.Point(170, 111)
        Me._Label1_47.Name = "_Label1_47"
        Me._Label1_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_47.Size = New System.Drawing.Size(13, 12)
        Me._Label1_47.TabIndex = 111
        Me._Label1_47.Text = "m"
        '
        'lbl工種数
        '
        Me.lbl工種数.BackColor = System.Drawing.Color.Transparent
        Me.lbl工種数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl工種数.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl工種数.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl工種数.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl工種数.Location = New System.Drawing.Point(106, 190)
        Me.lbl工種数.Name = "lbl工種数"
        Me.lbl工種数.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl工種数.Size = New System.Drawing.Size(41, 20)
        Me.lbl工種数.TabIndex = 110
        Me.lbl工種数.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl測点数
        '
        Me.lbl測点数.BackColor = System.Drawing.Color.Transparent
        Me.lbl測点数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl測点数.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl測点数.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl測点数.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl測点数.Location = New System.Drawing.Point(106, 162)
        Me.lbl測点数.Name = "lbl測点数"
        Me.lbl測点数.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl測点数.Size = New System.Drawing.Size(41, 20)
        Me.lbl測点数.TabIndex = 109
        Me.lbl測点数.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl工事延長
        '
        Me.lbl工事延長.BackColor = System.Drawing.Color.Transparent
        Me.lbl工事延長.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl工事延長.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl工事延長.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl工事延長.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl工事延長.Location = New System.Drawing.Point(106, 107)
        Me.lbl工事延長.Name = "lbl工事延長"
        Me.lbl工事延長.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl工事延長.Size = New System.Drawing.Size(61, 20)
        Me.lbl工事延長.TabIndex = 11
        Me.lbl工事延長.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_43
        '
        Me._Label1_43.AutoSize = True
        Me._Label1_43.BackColor = System.Drawing.Color.Transparent
        Me._Label1_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_43.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_43.ForeColor = System.Drawing.Color.Black
        Me._Label1_43.Location = New System.Drawing.Point(20, 195)
        Me._Label1_43.Name = "_Label1_43"
        Me._Label1_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_43.Size = New System.Drawing.Size(45, 12)
        Me._Label1_43.TabIndex = 107
        Me._Label1_43.Text = "工種数:"
        '
        '_Label1_42
        '
        Me._Label1_42.AutoSize = True
        Me._Label1_42.BackColor = System.Drawing.Color.Transparent
        Me._Label1_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_42.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_42.ForeColor = System.Drawing.Color.Black
        Me._Label1_42.Location = New System.Drawing.Point(20, 167)
        Me._Label1_42.Name = "_Label1_42"
        Me._Label1_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_42.Size = New System.Drawing.Size(45, 12)
        Me._Label1_42.TabIndex = 106
        Me._Label1_42.Text = "測点数:"
        '
        '_Label1_41
        '
        Me._Label1_41.AutoSize = True
        Me._Label1_41.BackColor = System.Drawing.Color.Transparent
        Me._Label1_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_41.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_41.ForeColor = System.Drawing.Color.Black
        Me._Label1_41.Location = New System.Drawing.Point(20, 111)
        Me._Label1_41.Name = "_Label1_41"
        Me._Label1_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_41.Size = New System.Drawing.Size(57, 12)
        Me._Label1_41.TabIndex = 10
        Me._Label1_41.Text = "工事延長:"
        '
        'lbl終点
        '
        Me.lbl終点.BackColor = System.Drawing.Color.Transparent
        Me.lbl終点.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl終点.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl終点.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl終点.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl終点.Location = New System.Drawing.Point(106, 79)
        Me.lbl終点.Name = "lbl終点"
        Me.lbl終点.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl終点.Size = New System.Drawing.Size(93, 20)
        Me.lbl終点.TabIndex = 7
        Me.lbl終点.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl始点
        '
        Me.lbl始点.BackColor = System.Drawing.Color.Transparent
        Me.lbl始点.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl始点.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl始点.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl始点.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl始点.Location = New System.Drawing.Point(106, 52)
        Me.lbl始点.Name = "lbl始点"
        Me.lbl始点.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl始点.Size = New System.Drawing.Size(93, 20)
        Me.lbl始点.TabIndex = 70
        Me.lbl始点.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl終点_No
        '
        Me.lbl終点_No.AutoSize = True
        Me.lbl終点_No.BackColor = System.Drawing.Color.Transparent
        Me.lbl終点_No.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl終点_No.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl終点_No.ForeColor = System.Drawing.Color.Black
        Me.lbl終点_No.Location = New System.Drawing.Point(78, 84)
        Me.lbl終点_No.Name = "lbl終点_No"
        Me.lbl終点_No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl終点_No.Size = New System.Drawing.Size(23, 12)
        Me.lbl終点_No.TabIndex = 60
        Me.lbl終点_No.Text = "No."
        '
        'lbl始点_No
        '
        Me.lbl始点_No.AutoSize = True
        Me.lbl始点_No.BackColor = System.Drawing.Color.Transparent
        Me.lbl始点_No.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl始点_No.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl始点_No.ForeColor = System.Drawing.Color.Black
        Me.lbl始点_No.Location = New System.Drawing.Point(78, 57)
        Me.lbl始点_No.Name = "lbl始点_No"
        Me.lbl始点_No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl始点_No.Size = New System.Drawing.Size(23, 12)
        Me.lbl始点_No.TabIndex = 61
        Me.lbl始点_No.Text = "No."
        '
        '_Label1_35
        '
        Me._Label1_35.AutoSize = True
        Me._Label1_35.BackColor = System.Drawing.Color.Transparent
        Me._Label1_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_35.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_35.ForeColor = System.Drawing.Color.Black
        Me._Label1_35.Location = New System.Drawing.Point(150, 138)
        Me._Label1_35.Name = "_Label1_35"
        Me._Label1_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_35.Size = New System.Drawing.Size(29, 12)
        Me._Label1_35.TabIndex = 59
        Me._Label1_35.Text = ".00m"
        '
        'lbl標準短距離_Disp
        '
        Me.lbl標準短距離_Disp.AutoSize = True
        Me.lbl標準短距離_Disp.BackColor = System.Drawing.Color.Transparent
        Me.lbl標準短距離_Disp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl標準短距離_Disp.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl標準短距離_Disp.ForeColor = System.Drawing.Color.Black
        Me.lbl標準短距離_Disp.Location = New System.Drawing.Point(20, 138)
        Me.lbl標準短距離_Disp.Name = "lbl標準短距離_Disp"
        Me.lbl標準短距離_Disp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl標準短距離_Disp.Size = New System.Drawing.Size(85, 12)
        Me.lbl標準短距離_Disp.TabIndex = 25
        Me.lbl標準短距離_Disp.Text = "標準単距離(&T):"
        '
        'lbl始点_Disp
        '
        Me.lbl始点_Disp.AutoSize = True
        Me.lbl始点_Disp.BackColor = System.Drawing.Color.Transparent
        Me.lbl始点_Disp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl始点_Disp.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl始点_Disp.ForeColor = System.Drawing.Color.Black
        Me.lbl始点_Disp.Location = New System.Drawing.Point(20, 57)
        Me.lbl始点_Disp.Name = "lbl始点_Disp"
        Me.lbl始点_Disp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl始点_Disp.Size = New System.Drawing.Size(49, 12)
        Me.lbl始点_Disp.TabIndex = 17
        Me.lbl始点_Disp.Text = "始点(&A):"
        '
        'lbl終点_Disp
        '
        Me.lbl終点_Disp.AutoSize = True
        Me.lbl終点_Disp.BackColor = System.Drawing.Color.Transparent
        Me.lbl終点_Disp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl終点_Disp.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl終点_Disp.ForeColor = System.Drawing.Color.Black
        Me.lbl終点_Disp.Location = New System.Drawing.Point(20, 84)
        Me.lbl終点_Disp.Name = "lbl終点_Disp"
        Me.lbl終点_Disp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl終点_Disp.Size = New System.Drawing.Size(48, 12)
        Me.lbl終点_Disp.TabIndex = 21
        Me.lbl終点_Disp.Text = "終点(&F):"
        '
        'txt標準単距離_測点
        '
        Me.txt標準単距離_測点.Location = New System.Drawing.Point(106, 135)
        Me.txt標準単距離_測点.Name = "txt標準単距離_測点"
        Me.txt標準単距離_測点.Size = New System.Drawing.Size(41, 19)
        Me.txt標準単距離_測点.TabIndex = 27
        Me.txt標準単距離_測点.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnキャンセル
        '
        Me.btnキャンセル.BackColor = System.Drawing.SystemColors.Control
        Me.btnキャンセル.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnキャンセル.Location = New System.Drawing.Point(536, 395)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(109, 29)
        Me.btnキャンセル.TabIndex = 35
        Me.btnキャンセル.Text = "キャンセル(&C)"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'lbl初期設定
        '
        Me.lbl初期設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl初期設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl初期設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl初期設定.ForeColor = System.Drawing.Color.Black
        Me.lbl初期設定.Location = New System.Drawing.Point(251, 9)
        Me.lbl初期設定.Name = "lbl初期設定"
        Me.lbl初期設定.Size = New System.Drawing.Size(177, 42)
        Me.lbl初期設定.TabIndex = 113
        Me.lbl初期設定.Text = "初期設定"
        Me.lbl初期設定.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Red
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(434, 14)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(160, 32)
        Me.lblMode.TabIndex = 114
        Me.lblMode.Text = "○○○○○"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 12)
        Me.Label10.TabIndex = 111
        Me.Label10.Text = "★印は必須入力です。"
        '
        'btn終了
        '
        Me.btn終了.BackColor = System.Drawing.SystemColors.Control
        Me.btn終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn終了.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn終了.Location = New System.Drawing.Point(536, 349)
        Me.btn終了.Name = "btn終了"
        Me.btn終了.Size = New System.Drawing.Size(109, 29)
        Me.btn終了.TabIndex = 34
        Me.btn終了.Text = "終了(&O)"
        Me.btn終了.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(521, 315)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(138, 24)
        Me.Panel1.TabIndex = 116
        '
        '未使用cbo年号_工事年度
        '
        Me.未使用cbo年号_工事年度.BackColor = System.Drawing.SystemColors.Window
        Me.未使用cbo年号_工事年度.Cursor = System.Windows.Forms.Cursors.Default
        Me.未使用cbo年号_工事年度.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.未使用cbo年号_工事年度.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.未使用cbo年号_工事年度.ForeColor = System.Drawing.SystemColors.WindowText
        Me.未使用cbo年号_工事年度.Location = New System.Drawing.Point(19, 14)
        Me.未使用cbo年号_工事年度.Name = "未使用cbo年号_工事年度"
        Me.未使用cbo年号_工事年度.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.未使用cbo年号_工事年度.Size = New System.Drawing.Size(57, 20)
        Me.未使用cbo年号_工事年度.TabIndex = 117
        Me.未使用cbo年号_工事年度.Visible = False
        '
        '未使用cbo年号_作成日付
        '
        Me.未使用cbo年号_作成日付.BackColor = System.Drawing.SystemColors.Window
        Me.未使用cbo年号_作成日付.Cursor = System.Windows.Forms.Cursors.Default
        Me.未使用cbo年号_作成日付.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.未使用cbo年号_作成日付.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.未使用cbo年号_作成日付.ForeColor = System.Drawing.SystemColors.WindowText
        Me.未使用cbo年号_作成日付.Location = New System.Drawing.Point(87, 14)
        Me.未使用cbo年号_作成日付.Name = "未使用cbo年号_作成日付"
        Me.未使用cbo年号_作成日付.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.未使用cbo年号_作成日付.Size = New System.Drawing.Size(57, 20)
        Me.未使用cbo年号_作成日付.TabIndex = 118
        Me.未使用cbo年号_作成日付.Visible = False
        '
        'frmSYOKISETTEI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(679, 483)
        Me.ControlBox = False
        Me.Controls.Add(Me.未使用cbo年号_作成日付)
        Me.Controls.Add(Me.未使用cbo年号_工事年度)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me._Frame1_0)
        Me.Controls.Add(Me.btn終了)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.lbl初期設定)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me._Frame1_1)
        Me.Controls.Add(Me._Frame1_9)
        Me.Controls.Add(Me._Frame1_2)
        Me.Controls.Add(Me._Frame1_5)
        Me.Controls.Add(Me._Frame1_3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Red
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(330, 226)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSYOKISETTEI"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "初期設定"
        Me._Frame1_1.ResumeLayout(False)
        Me._Frame1_1.PerformLayout()
        Me._Frame1_9.ResumeLayout(False)
        Me._Frame1_9.PerformLayout()
        Me._Frame1_2.ResumeLayout(False)
        Me._Frame1_2.PerformLayout()
        Me._Frame1_5.ResumeLayout(False)
        Me._Frame1_5.PerformLayout()
        Me._Frame1_0.ResumeLayout(False)
        Me._Frame1_0.PerformLayout()
        Me._Frame1_3.ResumeLayout(False)
        Me._Frame1_3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
