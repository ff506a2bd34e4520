<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMother
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents mnuWinlist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents GuideMsg As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です
    '修正するには、Windows フォーム デザイナを使用してください。  
    '    コード エディタを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMother))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuWinlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.GuideMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.FileNameH = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FileName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DataVersionH = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DataVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NENDOH = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NENDO = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ROSENH = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ROSEN = New System.Windows.Forms.ToolStripStatusLabel()
        Me.KOKUH = New System.Windows.Forms.ToolStripStatusLabel()
        Me.KOKU = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainMenu1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWinlist, Me.mnuAbout})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.MdiWindowListItem = Me.mnuWinlist
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MainMenu1.Size = New System.Drawing.Size(944, 26)
        Me.MainMenu1.TabIndex = 1
        Me.MainMenu1.TabStop = True
        '
        'mnuWinlist
        '
        Me.mnuWinlist.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuWinlist.Name = "mnuWinlist"
        Me.mnuWinlist.Size = New System.Drawing.Size(102, 22)
        Me.mnuWinlist.Text = "ウィンドウ(&W)"
        '
        'mnuAbout
        '
        Me.mnuAbout.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(131, 22)
        Me.mnuAbout.Text = "バージョン情報(&I)..."
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuideMsg})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 660)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.ShowItemToolTips = True
        Me.StatusStrip2.Size = New System.Drawing.Size(944, 22)
        Me.StatusStrip2.TabIndex = 1
        '
        'GuideMsg
        '
        Me.GuideMsg.AutoSize = False
        Me.GuideMsg.AutoToolTip = True
        Me.GuideMsg.BackColor = System.Drawing.Color.Transparent
        Me.GuideMsg.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.GuideMsg.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.GuideMsg.Margin = New System.Windows.Forms.Padding(0)
        Me.GuideMsg.Name = "GuideMsg"
        Me.GuideMsg.Size = New System.Drawing.Size(929, 22)
        Me.GuideMsg.Spring = True
        Me.GuideMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 18000
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileNameH, Me.FileName, Me.DataVersionH, Me.DataVersion, Me.NENDOH, Me.NENDO, Me.ROSENH, Me.ROSEN, Me.KOKUH, Me.KOKU})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 633)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(944, 27)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'FileNameH
        '
        Me.FileNameH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FileNameH.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FileNameH.Name = "FileNameH"
        Me.FileNameH.Size = New System.Drawing.Size(63, 22)
        Me.FileNameH.Text = "ファイル名："
        Me.FileNameH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FileName
        '
        Me.FileName.AutoToolTip = True
        Me.FileName.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.FileName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FileName.Name = "FileName"
        Me.FileName.Size = New System.Drawing.Size(92, 22)
        Me.FileName.Text = "                    "
        Me.FileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataVersionH
        '
        Me.DataVersionH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DataVersionH.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataVersionH.Name = "DataVersionH"
        Me.DataVersionH.Size = New System.Drawing.Size(33, 22)
        Me.DataVersionH.Text = "Ver："
        Me.DataVersionH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataVersion
        '
        Me.DataVersion.AutoToolTip = True
        Me.DataVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.DataVersion.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DataVersion.Name = "DataVersion"
        Me.DataVersion.Size = New System.Drawing.Size(32, 22)
        Me.DataVersion.Text = "     "
        Me.DataVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NENDOH
        '
        Me.NENDOH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NENDOH.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NENDOH.Name = "NENDOH"
        Me.NENDOH.Size = New System.Drawing.Size(64, 22)
        Me.NENDOH.Text = "工事年度："
        Me.NENDOH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NENDO
        '
        Me.NENDO.AutoToolTip = True
        Me.NENDO.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.NENDO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NENDO.Name = "NENDO"
        Me.NENDO.Size = New System.Drawing.Size(52, 22)
        Me.NENDO.Text = "          "
        Me.NENDO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ROSENH
        '
        Me.ROSENH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ROSENH.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ROSENH.Name = "ROSENH"
        Me.ROSENH.Size = New System.Drawing.Size(51, 22)
        Me.ROSENH.Text = "路線名："
        Me.ROSENH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ROSEN
        '
        Me.ROSEN.AutoToolTip = True
        Me.ROSEN.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ROSEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ROSEN.Name = "ROSEN"
        Me.ROSEN.Size = New System.Drawing.Size(252, 22)
        Me.ROSEN.Text = "                                                            "
        Me.ROSEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOKUH
        '
        Me.KOKUH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.KOKUH.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KOKUH.Name = "KOKUH"
        Me.KOKUH.Size = New System.Drawing.Size(51, 22)
        Me.KOKUH.Text = "工区名："
        Me.KOKUH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOKU
        '
        Me.KOKU.AutoToolTip = True
        Me.KOKU.Name = "KOKU"
        Me.KOKU.Size = New System.Drawing.Size(239, 22)
        Me.KOKU.Spring = True
        Me.KOKU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMother
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(944, 682)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "frmMother"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "The Earth Works"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents FileNameH As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataVersionH As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NENDOH As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ROSENH As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents KOKUH As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FileName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NENDO As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ROSEN As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents KOKU As System.Windows.Forms.ToolStripStatusLabel
End Class
