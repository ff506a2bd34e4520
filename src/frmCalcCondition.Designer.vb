<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalcCondition
    Inherits System.Windows.Forms.Form

    Private FormCloseMode As Integer = 0
    Private Doshitu As ListV
    Private Doshitu1 As New ListJ
    Private Doshitu2 As New ListJ
    Private intTouch As Short
    Private isShown As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        MdiParent = My.Forms.frmMother
        My.Forms.frmMother.Show()
    End Sub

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

    Public WithEvents opt不足土流用 As System.Windows.Forms.RadioButton
    Public WithEvents opt不足土購入土 As System.Windows.Forms.RadioButton
    Public WithEvents _Label_26 As System.Windows.Forms.Label
    Public WithEvents _Label_28 As System.Windows.Forms.Label
    Public WithEvents _Label_27 As System.Windows.Forms.Label
    Public WithEvents grp不足土条件 As System.Windows.Forms.GroupBox
    Public WithEvents VScroll_Renamed As System.Windows.Forms.VScrollBar
    Public WithEvents opt発生量入力_する As System.Windows.Forms.RadioButton
    Public WithEvents opt発生量入力_しない As System.Windows.Forms.RadioButton
    Public WithEvents _Label_22 As System.Windows.Forms.Label
    Public WithEvents opt偏心距離_考慮する As System.Windows.Forms.RadioButton
    Friend WithEvents _Label_37 As System.Windows.Forms.Label
    Friend WithEvents _Label_30 As System.Windows.Forms.Label
    Friend WithEvents grp全般 As System.Windows.Forms.GroupBox
    Friend WithEvents _Label_13 As System.Windows.Forms.Label
    Friend WithEvents _Label_12 As System.Windows.Forms.Label
    Friend WithEvents _Label_0 As System.Windows.Forms.Label
    Friend WithEvents _Label_1 As System.Windows.Forms.Label
    Friend WithEvents _Label_2 As System.Windows.Forms.Label
    Friend WithEvents _Label_3 As System.Windows.Forms.Label
    Friend WithEvents _Label_4 As System.Windows.Forms.Label
    Friend WithEvents _Label_5 As System.Windows.Forms.Label
    Friend WithEvents _Label_6 As System.Windows.Forms.Label
    Friend WithEvents _Label_10 As System.Windows.Forms.Label
    Friend WithEvents _Label_11 As System.Windows.Forms.Label
    Friend WithEvents _Frame_3 As System.Windows.Forms.GroupBox
    Friend WithEvents _Label_15 As System.Windows.Forms.Label
    Friend WithEvents _Label_14 As System.Windows.Forms.Label
    Friend WithEvents _Label_19 As System.Windows.Forms.Label
    Friend WithEvents _Label_18 As System.Windows.Forms.Label
    Friend WithEvents _Label_17 As System.Windows.Forms.Label
    Friend WithEvents _Label_38 As System.Windows.Forms.Label
    Friend WithEvents grp盛土条件 As System.Windows.Forms.GroupBox
    Friend WithEvents _Label_7 As System.Windows.Forms.Label
    Friend WithEvents _Label_20 As System.Windows.Forms.Label
    Friend WithEvents _Label_23 As System.Windows.Forms.Label
    Friend WithEvents btn終了 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents btn優先順位 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt横断流用 As System.Windows.Forms.TextBox
    Friend WithEvents txt縦断流用 As System.Windows.Forms.TextBox
    Friend WithEvents txt残土運搬距離1 As System.Windows.Forms.TextBox
    Friend WithEvents txt第一捨土指定場所 As System.Windows.Forms.TextBox
    Friend WithEvents txt不足土運搬距離 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt不足土条件_コメント As System.Windows.Forms.TextBox
    Friend WithEvents txt残土条件_コメント1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents txt第二捨土指定場所 As System.Windows.Forms.TextBox
    Friend WithEvents txt残土運搬距離2 As System.Windows.Forms.TextBox
    Friend WithEvents txt残土条件_コメント2 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grp_6 As System.Windows.Forms.Panel
    Friend WithEvents grp_5 As System.Windows.Forms.Panel
    Friend WithEvents grp_4 As System.Windows.Forms.Panel
    Friend WithEvents grp_3 As System.Windows.Forms.Panel
    Friend WithEvents grp_2 As System.Windows.Forms.Panel
    Friend WithEvents grp_1 As System.Windows.Forms.Panel
    Friend WithEvents grp_0 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents opt転圧工法する As System.Windows.Forms.RadioButton
    Friend WithEvents opt転圧工法しない As System.Windows.Forms.RadioButton
    Friend WithEvents lbl土質流用優先順位_6 As System.Windows.Forms.Label
    Friend WithEvents lbl土質流用優先順位_5 As System.Windows.Forms.Label
    Friend WithEvents lbl土質流用優先順位_4 As System.Windows.Forms.Label
    Friend WithEvents lbl土質流用優先順位_3 As System.Windows.Forms.Label
    Friend WithEvents lbl土質流用優先順位_2 As System.Windows.Forms.Label
    Friend WithEvents lbl土質流用優先順位_1 As System.Windows.Forms.Label
    Friend WithEvents lbl土質流用優先順位_0 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
