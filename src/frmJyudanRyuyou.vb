' Holds the field declarations, disposal and constructor of a Windows Forms form that is shown as
' an MDI child. It declares picture boxes, paging and action buttons, two timers, labels and a
' tooltip, plus an OleDb connection and DataTable for its data. The remaining fields keep drawing
' coordinates, scale factors and offsets, value ranges, and several Boolean flags, all at their
' type defaults unless given an initializer here.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws, so the form's own handle and resources are still released.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True,
            ' and only when a container exists; during finalization other managed objects must not
            ' be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PicMain As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents btn_nextpage As Button
    Friend WithEvents btn_prevPage As Button
    Friend WithEvents btnHani As Button
    Friend WithEvents btnRL As Button
    Friend WithEvents btnRR As Button
    Friend WithEvents btnRyuyoAllCancel As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Timer2 As Timer
    Friend WithEvents btnRHenko As Button
    Friend WithEvents btnRCancel As Button
    Friend WithEvents btnInitDsp As Button
    Friend WithEvents lblSJ As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnHidari As Button
    Friend WithEvents btnMigi As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label1 As Label

    ''' <summary>
    ''' Starts at 0, the first state in the trailing comment, until other code changes it.
    ''' </summary>
    Dim FormCloseMode As Integer = 0                    '0:Nothing 1:Close 2:Show SysMenu
    '---------------------------------------------------------------------------------------
    '   定数定義
    '---------------------------------------------------------------------------------------
    Private isUpdate As Boolean = False         ''update flg
    ''' <summary>
    ''' Fixed colors are kept as fields because Visual Basic allows Const only for primitive types,
    ''' strings and enums, and Color is a structure.
    ''' </summary>
    Private JYU_Green As Color = System.Drawing.Color.Green             'グリーン
    Private JYU_Blue As Color = System.Drawing.Color.Blue               'ブルー
    Private JYU_RED As Color = System.Drawing.Color.Red                 'レッド
    Private JYU_BLACK As Color = System.Drawing.Color.Black             'ブラック
    '---------------------------------------------------------------------------------------
    '   変数定義
    '---------------------------------------------------------------------------------------
    'DB
    Private MyDB As OleDbConnection
    ''' <summary>
    ''' Nothing until assigned, so any use must come after the table is loaded.
    ''' </summary>
    Private rsJyudan As DataTable
    '流用表示用変数（列）
    Private intBDmax As Integer         '最大深度
    Private sngMaxDoryo As Single       '入力した数量内の最大土量 
    Private sngMinDoryo As Single       '入力した数量内の最小土量
    '流用表示用変数（行）
    Private intJyunbanSt As Integer     '順番（始点）
    Private intJyunbanEn As Integer     '順番（終点）
    Private intMaxsoku As Integer       '最大測点(bug27038)
    '流用土量
    Private intRyucnt As Integer
    Private intCurPoint As Integer
    '開始点の位置を表す変数
    Private intStartPoint As Integer
    Private intEndPoint As Integer
    '測点pictureの描画用座標
    Private sngXpos As Single
    Private sngYpos As Single
    Private intStrposX As Integer
    Private intZeroZhyouY As Integer
    Private intMaxZhyouX As Integer
    Private intMinZhyouX As Integer
    Private intMaxZhyouY As Integer
    Private intMinZhyouY As Integer
    Private intMaxZhyouY1 As Integer
    '倍率設定用変数
    Private ScaleFactorX As Single  ''幅のスケール ''2016/01/05 add 
    Private ScaleFactorY As Single  ''高さのスケール ''2016/01/05 add 
    Private PlusX As Integer  ''X軸のずれ ''2016/01/05 add 
    Private PlusY As Integer  ''Y軸のずれ ''2016/01/05 add 
    Private Const KIJYUNFONTSIZE As Integer = 700 ''標準のフォントサイズ
    '流用のタイプ
    Private Const RYUYO_BD As Byte = 1       'BDを指定しての流用時に使用
    Private Const RYUYO_DT As Byte = 2       'データを指定しての流用時に使用
    Private Const RYUYO_AUTO As Byte = 3     '自動土量按分の際に使用 
    '
    Private bytRyuyoHou As Byte
    '
    Private sngKyori As Single
    Private MaxDo As Single
    Private minDo As Single
    Private MaxKyo As Single
    Private minkyo As Single
    Private Const lngFORMHEIGHT As Long = 7455
    Private Const lngVSDRAWHEIGHT As Long = 4725
    Private mlngWIDTH As Single
    Private mlngHEIGHT As Single
    '------------------------------------------------------
    '   パレットウインドウを定数定義
    '------------------------------------------------------
    Private LblPoints() As Label        ';ラベルコレクション

    ''' <summary>
    ''' These two load flags are separate fields, and both default to False.
    ''' </summary>
    Private IsLoad As Boolean    ';ロード中フラグ
    Private LOAD_FLG As Boolean        ';ロード中フラグ
    Private spinMode As Byte    ';回転ボタン状態管理
    Private blnSyuryoflg As Boolean ''2017/01/25 add

    ''' <summary>
    ''' InitializeComponent must run first so that every control field exists before anything else
    ''' uses them. Assigning MdiParent then makes this form a child of frmMother, which must be an
    ''' MDI container or the assignment throws.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MdiParent = frmMother
    End Sub
End Class
