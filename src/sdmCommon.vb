' Shared module for the whole program: it holds the database file and table name constants, menu
' IDs, colours and the module-level state (GPath, dataMode, planMode) that the helpers below read.
' Most database helpers build a connection with makeConnDBStr from a file constant and GPath. They
' then open it inside Using blocks, run one query, and close it again. The system file DB_SYSTEM
' serves window positions, status-bar messages, options and the era table, and the working file
' DB_COPY_TMP serves menu state and version info. Upserts follow one pattern: fill a DataTable,
' edit the first row or add a new one, then let an OleDbCommandBuilder write it back. Around these
' sit the status-bar writers on frmMother, printer checks, file and folder helpers, and conversion
' between Western dates and era-based dates; GPath must be set before any database helper runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Imports System.Data
Imports System.Drawing.Printing
Imports System.Management
#Region " << DB起動共通クラス定義 >> "

Module sdmCommon

#Region " 外部参照 "

#Region " Constant Definition "
    ''' <summary>
    ''' System database file; window positions, guide messages in TMassege, TOption values and the
    ''' mst_Nengou era rows are all read or written through makeConnDBStr(DB_SYSTEM, GPath).
    ''' </summary>
    Friend Const DB_SYSTEM As String = "System.ewj"
    Friend Const DB_ROAD_TPL As String = "Road.ewj"
    Friend Const DB_RIVER_TPL As String = "River.ewj"
    ''' <summary>
    ''' Working database file used by setProcState, setMenuBtnState, getMenuState, PutDataVersion
    ''' and TableDefs_Del, each combining it with GPath.
    ''' </summary>
    Friend Const DB_COPY_TMP As String = "Tmp.ewj"
    Friend Const DB_EXT_ROAD As String = ".ewa"
    Friend Const DB_EXT_RIVER As String = ".ewb"

    Friend Const SAMPLE1 As String = "さんぷる.ewa"
    Friend Const SAMPLE2 As String = "さんぷる.ewb"

    Friend Const DB_SYSCONF_OLD As String = "SysConf110.$ew"
    Friend Const DB_SYSCONF_NEWTEMP As String = "SysConf200.$ew"
    Friend Const DB_SYSCONF_NEW As String = "SysConf320.ewj"

    Friend strBufIdC As String

    Friend Const SYSVER_OLD_OFFICIAL As String = "0110"
    Friend Const SYSVER_OLD_INSIDE As String = "110"

#End Region

#End Region

#Region "環境設定"
#Region " Module Type Define "
    Structure SHEET_ORDER
        Dim intID As Short '出力インデックス
        Dim strName As String '出力シート名
        Dim intDefOrder As Short '初期出力順序
        Dim intUsrOrder As Short '変更後出力順序
        Dim intActLvl As Short '出力状態
    End Structure
#End Region


#End Region

    '出力先フォルダ作成時に作成する固定フォルダ名
    Friend Const COMMONAPPDATAFOLDER As String = "OBVATRA\The Earth Works 1904"

    '出力先フォルダ作成時に作成する固定フォルダ(共通プログラム：サインディレクトリ)
    Friend Const COMMONDOCUMENTFOLDER As String = "The Earth Works 1904"

    'テーブル名定数データ
    '--市町村マスタ
    Friend Const TBL_MST_CITY As String = "mst_City"
    Friend Const TBL_TMP_CITY As String = "mst_City_Tmp"
    '--市町村区分
    Friend Const TBL_MST_CITYKUBUN As String = "mst_CityKubun"
    '--土質名マスタ
    Friend Const TBL_MST_DOSITU As String = "mst_Doshitu"
    '--工種名マスタ
    Friend Const TBL_MST_KOUSYU As String = "mst_Kosyu"
    '--路線マスタ
    Friend Const TBL_MST_ROSEN As String = "mst_Rosen"
    Friend Const TBL_TMP_ROSEN As String = "mst_Rosen_Tmp"
    '--路線区分マスタ
    Friend Const TBL_MST_DOURO As String = "mst_RosenKubun"
    '--年号マスタ
    Friend Const TBL_MST_NENGOU As String = "mst_Nengou"
    '--ステータスマスタ
    Friend Const TBL_MST_STSMSG As String = "TMassege"
    '--システムオプション管理
    Friend Const TBL_SYSOPTION As String = "TOption"
    'ウィンドウ位置管理テーブル
    Friend Const TBL_WINLOCATE As String = "TWindow"

    '断面積表
    Friend Const TBL_DANMENSEKI As String = "dat_Danmenseki"
    '道積調書
    Friend Const TBL_CYOUSYO As String = "dat_DosekiCyosyo"
    '土質
    Friend Const TBL_DOSITU As String = "dat_Doshitu"
    Friend Const TBL_TMP_DOSITU As String = "dat_Doshitu_Tmp"
    '変心
    Friend Const TBL_HENSIN As String = "dat_Henshin"
    '初期設定関連の情報格納
    Friend Const TBL_INITSET As String = "dat_Init"
    '注段
    Friend Const TBL_JYUUDAN As String = "dat_JyudanRyuyo"
    '工種
    Friend Const TBL_KOUSYU As String = "dat_Kosyu"
    Friend Const TBL_TMP_KOUSYU As String = "dat_Kosyu_Tmp"
    '立積
    Friend Const TBL_RISSEKI As String = "dat_Risseki"
    '測点
    Friend Const TBL_SOKUTEN As String = "dat_Sokuten"
    '起点情報
    Friend Const TBL_KEISAN As String = "dat_KeisanJyoken"
    '留意数テーブル
    Friend Const TBL_RYUYOJYUN As String = "dat_RyuyoJyun"
    '留意数順行追加用テーブル
    Friend Const TBL_TMP_RJYUN As String = "dat_RyuyoJyun_Tmp"
    '盛土量
    Friend Const TBL_MORIDORYO As String = "dat_MoridoRyo"
    '状態管理
    Friend Const TBL_MENUSTATE As String = "dat_MenuState"
    '留意数一覧表
    Friend Const TBL_RYUYOITIRAN As String = "dat_RyuyoKankeiItiran"
    '展圧
    Friend Const TBL_TENATU As String = "dat_Tenatu"
    '盛土量(バックアップ用)
    Friend Const TBL_TMP_MORIDO As String = "dat_MoridoRyo_tmp"
    Friend Const TBL_TMP_HENSIN As String = "dat_Henshin_tmp"
    'システム系情報(データ年度等)
    Friend Const TBL_SYSINFO As String = "dat_SysInfo"

    Friend openFlag As Short '0:新規開始時/1:通常ファイル
    Friend openFile As String
    ''' <summary>
    ''' Read by formMother_DataInfo: 0 labels the status field as a route name and any other value,
    ''' not just 1, labels it as a river name.
    ''' </summary>
    Friend dataMode As Short '0:道路/1:河川
    ''' <summary>
    ''' Selects the caption and colours in drowPlanMode; only 0 to 3 have a branch there, and
    ''' enumPlanMode names just the 0 and 3 ends of that range.
    ''' </summary>
    Friend planMode As Short '0:当初/1:第1回/2:第2回/3:精算
    Friend Enum DataModeEnum As Short
        Typ管理_基準 = 0 '道路
        Typ河川_基準 = 1 '河川
    End Enum
    Friend Enum enumPlanMode As Short
        Moto = 0 '当初
        Seisan = 3 '精算
    End Enum
    ''' <summary>
    ''' Folder passed with the file name to makeConnDBStr by most database helpers in this module,
    ''' so it has to be assigned before the first of them is called.
    ''' </summary>
    Friend GPath As String ' DB格納場所のパスを退避する.
    ''' <summary>
    ''' TableDefs_Del2 passes this value as the database-name argument of makeConnDBStr together
    ''' with GPath, the slot DB_SYSTEM fills in the other helpers.
    ''' </summary>
    Friend DBSysVer As String ' DBSystem.ewjのパス
    Friend SaveInit As Boolean '初期設定を保存すべきか(起動時に一度チェックさせる)

    Friend gstrFullPath As String    '指定ファイルのフルパス
    Friend prnCanFlag As Short

    Friend Const ETC_PATHSEP As String = "\"
    '--各種設定値
    Friend Const OPT_DATADIR As Short = &H1
    Friend Const OPT_APVER As Short = &H2
    Friend Const OPT_PRINTER As Short = &H3
    Friend Const OPT_PLOTTER As Short = &H4

    '--各種の区分ID定義
    Friend Const KOU_KIRIDO As Short = 30         '切土工
    Friend Const KOU_MORIDO As Short = 31         '盛土工
    Friend Enum ProcStateMode As Short
        Complete = 1 '入力済(setProcState の intState)
    End Enum
    'メニューIDの定義
    Friend Const MNU_SYOKISET As Short = 1 '初期設定
    Friend Const MNU_DOSHITUMEI As Short = 2 '土質名
    Friend Const MNU_JYOUKEN As Short = 3 '起点条件
    Friend Const MNU_KOUSYUMEI As Short = 4 '工種名
    Friend Const MNU_HYOUDANMEN As Short = 5 '表断面入力
    Friend Const MNU_SOKUDANMEN As Short = 6 '測断面入力
    Friend Const MNU_HYOUHENSHIN As Short = 7 '表変心
    Friend Const MNU_KIRIDOMORIDO As Short = 8 '切土量・盛土量
    Friend Const MNU_MAEKEISAN As Short = 9 '前計算
    Friend Const MNU_JYUUDAN As Short = 10 '注段
    ''' <summary>
    ''' These bounds span exactly the IDs 1 to 10 listed above, so an ID added past 10 also needs
    ''' MNU_MAX raised.
    ''' </summary>
    Friend Const MNU_MIN As Short = 1
    Friend Const MNU_MAX As Short = 10

    Friend Const MNU_SYOKISET_K As Short = 21 '初期設定
    Friend Const MNU_DOSHITUMEI_K As Short = 22 '土質名
    Friend Const MNU_KOUSYUMEI_K As Short = 23 '工種名
    Friend Const MNU_HYOUDANMEN_K As Short = 24
    Friend Const MNU_KEISAN_K As Short = 25 '積算数量計算
    ''' <summary>
    ''' Bounds of the second menu ID set, 21 to 25, kept separate from the 1 to 10 range; a new ID
    ''' in this set means moving MNU_MAX_K too.
    ''' </summary>
    Friend Const MNU_MIN_K As Short = 21
    Friend Const MNU_MAX_K As Short = 25

    '1700sitei.ewcの入力欄色定数
    Friend ReadOnly EW_Blue As Color = Color.Blue       '表断面 変更可能項目
    Friend ReadOnly EW_Blue2 As Color = Color.Navy
    Friend ReadOnly EW_Blue3 As Color = Color.MediumSlateBlue
    Friend ReadOnly EW_Black As Color = Color.Black     '表断面 変更不可項目
    Friend ReadOnly EW_White As Color = Color.White     '照査用使用なし項目
    Friend ReadOnly EW_Green As Color = Color.Green
    Friend ReadOnly EW_Green2 As Color = Color.ForestGreen
    Friend ReadOnly EW_Green3 As Color = Color.LimeGreen
    Friend ReadOnly EW_Gray As Color = Color.LightGray
    Friend ReadOnly EW_Gray2 As Color = Color.Beige
    Friend ReadOnly EW_Yellow As Color = Color.Yellow   '照査用変更可能項目
    Friend ReadOnly EW_Red As Color = Color.Red
    Friend ReadOnly EW_Cyan As Color = Color.Cyan
    Friend ReadOnly EW_Red2 As Color = Color.PeachPuff  '測断面 変更可能部分
    Friend ReadOnly EW_P_Henkou As Color = Color.Red    '変更後表示
    Friend ReadOnly EW_P_Seisan As Color = Color.Red    '変更後表示

    ''' <summary>
    ''' Background and text colour pairs for the four plan stages, applied by drowPlanMode for
    ''' planMode 0 to 3; the red and green backgrounds pair with white text, the lighter ones with
    ''' black.
    ''' </summary>
    Friend ReadOnly COLOR_PLAN0_BACK As Color = Color.Red      '当初設計書
    Friend ReadOnly COLOR_PLAN0_FORE As Color = Color.White
    Friend ReadOnly COLOR_PLAN1_BACK As Color = Color.Aquamarine '第1回変更設計書
    Friend ReadOnly COLOR_PLAN1_FORE As Color = Color.Black
    Friend ReadOnly COLOR_PLAN2_BACK As Color = Color.Orange   '第2回(最終)変更設計書
    Friend ReadOnly COLOR_PLAN2_FORE As Color = Color.Black
    Friend ReadOnly COLOR_PLAN3_BACK As Color = Color.Green    '精算設計書
    Friend ReadOnly COLOR_PLAN3_FORE As Color = Color.White

    ''' <summary>
    ''' These two copy EW_Black and EW_Red, so they must stay declared after them: module field
    ''' initializers run in textual order, and an earlier position would copy an empty Color.
    ''' </summary>
    Friend ReadOnly COLOR_MMENU_SUMI As Color = EW_Black '入力済み文字色
    Friend ReadOnly COLOR_MMENU_MI As Color = EW_Red '未入力文字色

    ''' <summary>
    ''' Returns a connection that is already open; the caller owns it and must close or dispose it,
    ''' because nothing in this function does. If Open throws, the exception reaches the caller.
    ''' </summary>
    Public Function OpenDatabase(ByVal Dbname As String, ByVal DbPath As String) As OleDbConnection
        '   プロジェクト共通データベース接続モジュール
        'DBオブジェクトの生成
        Dim sumCn As New OleDb.OleDbConnection(makeConnDBStr(Dbname, DbPath))

        '       DBを開く
        sumCn.Open()

        '    接続されたDBオブジェクトを返す
        Return sumCn

    End Function
    ''' <summary>
    ''' Fills a new DataTable named t1 from the query; the adapter opens a closed connection for the
    ''' fill and closes it again, while an already open one is left open. Edits to the returned
    ''' table are not written back by this function.
    ''' </summary>
    Public Function OpenRecordset(ByVal strsql As String, ByVal cn As OleDb.OleDbConnection) As DataTable

        Dim Dateset As New OleDb.OleDbDataAdapter(strsql, cn)
        Dim DataTable As New DataTable("t1")
        Dateset.Fill(DataTable)
        Return DataTable

    End Function

    '----------------------------
    ' Method: WindowChenge
    '   ウインドウの位置を更新し、データベースに格納する.
    ' Parameter:  FormName : 対象ウインドウの名称
    ' Caution:  新規追加の場合は、System.ewj にデータを実際に作成しておくこと
    '----------------------------
    ' Windowsの座標定義
    ' 画面左上を原点 = (0,0)
    '----------------------------
    Friend Sub WindowChenge(ByVal FormName As Form)

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)
            ' SQL文の設定

            Dim sqlString As String = ""
            ' Looks up the TWindow row keyed by the form's Name. The ? placeholder is filled from
            ' the parameter added next; OleDb binds parameters by position, so the name given to
            ' it is only a label.
            sqlString = "SELECT * From " & TBL_WINLOCATE
            sqlString = sqlString & " WHERE strID=?;"

            ' oleConn is never opened explicitly: Fill and the later Update each open and close
            ' the connection themselves.
            Using oleAdapter As New OleDb.OleDbDataAdapter(sqlString, oleConn)
                oleAdapter.SelectCommand.Parameters.AddWithValue("@strID", FormName.Name)
                Using oleDS As New DataSet
                    ' SQLの実行(Adapterにより該当レコードをセット)
                    oleAdapter.Fill(oleDS, "winpos")

                    '   テーブルの取得
                    Dim oleTable As DataTable = oleDS.Tables("winpos")

                    '   レコードの設定
                    Dim oleRecord As DataRow = Nothing
                    ' Upsert of one row per form name: with no row yet, a new detached row is
                    ' built and added further down; otherwise the first existing row is edited in
                    ' place.
                    If oleTable.Rows.Count = 0 Then
                        oleRecord = oleTable.NewRow()
                    Else
                        oleRecord = oleTable.Rows(0)
                    End If
                    oleRecord("strID") = FormName.Name
                    oleRecord("intWindowState") = FormName.WindowState

                    ' Only a normal window records its bounds. A minimised one is saved as Normal
                    ' with the coordinates untouched, so an existing row keeps its last normal
                    ' bounds and a new row keeps column defaults; a maximised one also keeps the
                    ' stored bounds. The state is compared in text form against the enum values
                    ' under Option Strict Off.
                    Select Case oleRecord("intWindowState").ToString
                        Case FormWindowState.Normal
                            oleRecord("logLeft") = FormName.Left
                            oleRecord("logTop") = FormName.Top
                            oleRecord("logWidth") = FormName.Width
                            oleRecord("logHeight") = FormName.Height

                        Case FormWindowState.Minimized
                            oleRecord("intWindowState") = FormWindowState.Normal

                        Case FormWindowState.Maximized
                    End Select

                    ' A row from NewRow stays Detached until added, and Update ignores detached
                    ' rows; an existing row is already Modified. The command builder then derives
                    ' INSERT and UPDATE from the SELECT, which needs the table's key column among
                    ' the selected ones.
                    If oleRecord.RowState = DataRowState.Detached Then oleTable.Rows.Add(oleRecord)

                    'update処理
                    Using oleAdapterB As New OleDbCommandBuilder(oleAdapter)

                        ' データセットの更新
                        oleAdapter.Update(oleTable)

                    End Using

                End Using
            End Using

            oleConn.Close()

        End Using

    End Sub

    '----------------------------
    ' Method: WindowPOsi
    '   ウインドウの位置をデータベースから設定する.
    ' Parameter:
    '     FormName : 対象ウインドウの名称
    ' Caution:  新規追加の場合は、System.ewj にデータを実際に作成しておくこと
    '----------------------------
    Friend Sub WindowPOsi(ByRef FormName As Form)

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Same lookup as WindowChenge, read through a data reader on an explicitly opened
            ' connection; a form with no row keeps the position and size it was designed with.
            sqlString = "SELECT * From " & TBL_WINLOCATE
            sqlString = sqlString & " WHERE strID=?;"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleCmd.Parameters.AddWithValue("@strID", FormName.Name)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCmd.ExecuteReader

                If oleDR.HasRows Then
                    While oleDR.Read
                        With FormName
                            ' All four stored bounds at zero is treated as no saved bounds: the
                            ' stored state is ignored and only a form with manual start position
                            ' is moved to the screen origin, where the top left corner is 0,0.
                            If (oleDR("logLeft") = 0) And (oleDR("logTop") = 0) And (oleDR("logWidth") = 0) And (oleDR("logHeight") = 0) Then
                                Select Case (.StartPosition)
                                    Case FormStartPosition.Manual
                                        .Location = New Point(0, 0)
                                End Select

                            Else
                                ' The stored state is applied before any bounds; the numeric
                                ' column value is converted to FormWindowState implicitly under
                                ' Option Strict Off.
                                .WindowState = oleDR("intWindowState")

                                Select Case .WindowState
                                    Case FormWindowState.Normal
                                        ' Location is applied only to forms with a manual start
                                        ' position, since the other start positions let the form
                                        ' place itself.
                                        Select Case (.StartPosition)
                                            Case FormStartPosition.Manual
                                                .Location = New Point(oleDR("logLeft"), oleDR("logTop"))
                                        End Select
                                        ' Size is restored for frmMother whatever its border, and
                                        ' for other forms only when the border lets the user
                                        ' resize, so fixed dialogs keep their designed size.
                                        If (.Name = "frmMother") Then
                                            .Size = New Size(oleDR("logWidth"), oleDR("logHeight"))
                                        ElseIf (.FormBorderStyle = FormBorderStyle.Sizable Or .FormBorderStyle = FormBorderStyle.SizableToolWindow) Then
                                            .Size = New Size(oleDR("logWidth"), oleDR("logHeight"))
                                        End If

                                    ' A stored minimised state is turned back into Normal, and in
                                    ' that branch no location or size is applied.
                                    Case FormWindowState.Minimized
                                        'Not applicable for Child Windows
                                        .WindowState = FormWindowState.Normal
                                    ' Maximised and any other state apply no stored bounds.
                                    Case FormWindowState.Maximized
                                    Case Else
                                End Select
                            End If
                        End With
                    End While
                Else
                    'レコードがない場合、何もしない
                End If
            End Using
            oleConn.Close()
        End Using
    End Sub

    '----------------------------
    ' Method: allStatusGuid
    '   フォームとコントロールの名称よりメッセージをステータスバーに
    '   表示する関数
    ' Parameter:
    '     FormName : 対象ウインドウの名称
    '     cName : 対象コントロールの名称
    '----------------------------
    Friend Sub allStatusGuid(ByVal FormName As Form, ByVal cName As String)

        ' A missing form or an empty control name blanks the guide text and returns before any
        ' database work.
        If FormName Is Nothing Or String.IsNullOrEmpty(cName) Then
            '引数が不正ならば、メッセージをクリアする
            frmMother.StatusStrip2.Items("GuideMsg").Text = ""
            Exit Sub
        End If

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Guide messages are keyed by form name plus control name, bound to the two
            ' placeholders in this order.
            sqlString = "SELECT * From " & TBL_MST_STSMSG
            sqlString = sqlString & " WHERE strID=? And strName=?;"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleCmd.Parameters.AddWithValue("@strID", FormName.Name)
                oleCmd.Parameters.AddWithValue("@strName", cName)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCmd.ExecuteReader

                ' A matching row shows its strMsg, or blank when the field is null; with several
                ' matches the last row read wins. No match leaves the previous guide text on
                ' screen, unlike the blank set for bad arguments.
                If oleDR.HasRows Then
                    While oleDR.Read
                        If Not (IsDBNull(oleDR("strMsg"))) Then
                            frmMother.StatusStrip2.Items("GuideMsg").Text = oleDR("strMsg")
                        Else
                            frmMother.StatusStrip2.Items("GuideMsg").Text = ""
                        End If
                    End While
                Else
                    'レコードがない場合、何もしない
                End If
            End Using
            oleConn.Close()
        End Using
    End Sub

    '----------------------------
    ' Method: drowPlanMode
    '   計画書バージョン表示
    ' Parameter: (ByRef objCSCapt As Label)  設定対象のコンテナ
    '----------------------------
    Public Function drowPlanMode(ByRef objCSCapt As Label) As Short

        ' Caption and colours follow the module-level planMode, not an argument; a value outside 0
        ' to 3 matches no Case and leaves the label as it was. No result is assigned, so the
        ' function returns 0 in every case.
        Select Case planMode
            Case 0 '当初設計書(精算でない)
                objCSCapt.BackColor = COLOR_PLAN0_BACK      '赤
                objCSCapt.ForeColor = COLOR_PLAN0_FORE      '白
                objCSCapt.Text = "当初設計書"

            Case 1 '第1回変更設計書
                objCSCapt.BackColor = COLOR_PLAN1_BACK      '水色
                objCSCapt.ForeColor = COLOR_PLAN1_FORE      '黒
                objCSCapt.Text = "第1回変更設計書"

            Case 2 '第2回(最終)変更設計書
                objCSCapt.BackColor = COLOR_PLAN2_BACK      '橙
                objCSCapt.ForeColor = COLOR_PLAN2_FORE      '黒
                objCSCapt.Text = "第2回変更設計書"

            Case 3 '精算設計書
                objCSCapt.BackColor = COLOR_PLAN3_BACK   '緑
                objCSCapt.ForeColor = COLOR_PLAN3_FORE   '白
                objCSCapt.Text = "精算設計書"

        End Select


    End Function


    ''' <summary>
    ''' Fills the five frmMother StatusStrip1 fields for file, data version, year, route or river
    ''' name and work section; each empty or Nothing argument shows as (なし). The data version is the
    ''' last argument but fills the second field, and the route/river heading comes from dataMode
    ''' rather than an argument.
    ''' </summary>
    Friend Sub formMother_DataInfo(ByVal strFile As String, _
                                     ByVal strNendo As String, _
                                     ByVal strRosen As String, _
                                     ByVal strKouku As String, _
                                     ByVal sDataVer As String)
        Dim sSetInfo As String = ""

        If (String.IsNullOrEmpty(strFile)) Then
            sSetInfo = "(なし)"
        Else
            sSetInfo = strFile
        End If
        frmMother.StatusStrip1.Items("FileName").Text = sSetInfo

        If (String.IsNullOrEmpty(sDataVer)) Then
            sSetInfo = "(なし)"
        Else
            sSetInfo = sDataVer
        End If
        frmMother.StatusStrip1.Items("DataVersion").Text = sSetInfo

        '年度	
        If (String.IsNullOrEmpty(strNendo)) Then
            sSetInfo = "(なし)"
        Else
            sSetInfo = strNendo
        End If
        frmMother.StatusStrip1.Items("NENDO").Text = sSetInfo

        Select Case dataMode
            Case 0  '路線モード
                frmMother.StatusStrip1.Items("ROSENH").Text = "路線名："
            Case Else '河川モード
                frmMother.StatusStrip1.Items("ROSENH").Text = "河川名："
        End Select
        '路線名
        If (String.IsNullOrEmpty(strRosen)) Then
            sSetInfo = "(なし)"
        Else
            sSetInfo = strRosen
        End If
        frmMother.StatusStrip1.Items("ROSEN").Text = sSetInfo

        '工区
        If (String.IsNullOrEmpty(strKouku)) Then
            sSetInfo = "(なし)"
        Else
            sSetInfo = strKouku
        End If
        frmMother.StatusStrip1.Items("KOKU").Text = sSetInfo
    End Sub

    '----------------------------
    ' Method: findOptionValue
    '   システムオプション管理よりオプション値を取得する
    ' Parameter: 
    '   lOptID : 取得目的オプションＩＤ
    '   strValue : 目的オプション文字列値
    ' Return:
    '   0:正常値   : 取得正常終了
    '       それ以外の値:状態異常地
    '----------------------------
    Public Function findOptionValue(ByVal lOptID As Integer, ByRef strValue As String) As Short
        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)
            ' SQL文の設定
            Dim sqlString As String = ""
            ' lOptID is formatted into the SQL as a number. If several TOption rows shared the ID,
            ' the loop would leave the last memString in strValue.
            sqlString = "SELECT TOption.memString From TOption WHERE (((TOption.lID)=" & lOptID.ToString & "));"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCmd.ExecuteReader

                ' With no row the function returns 1 and leaves strValue as the caller passed it,
                ' so the result must be checked before the value is used; a null memString comes
                ' back as an empty string through ToString.
                If oleDR.HasRows Then
                    While oleDR.Read
                        strValue = oleDR("memString").ToString
                    End While
                Else
                    Return 1

                End If
            End Using
            oleConn.Close()
        End Using

        Return 0


    End Function

    '----------------------------
    ' Method: putOptionValue
    '   システムオプション管理へオプション値を設定する
    ' Parameter: 
    '   lOptID : 設定オプションＩＤ
    '   strValue : 設定オプション文字列値
    ' Return:
    '   0 : 設定正常終了
    '----------------------------
    Public Function putOptionValue(ByVal lOptID As Integer, ByRef strValue As String) As Short

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            Dim sqlString As String = ""
            ' Upserts one TOption row keyed by lID with the same fill, edit-or-add and
            ' command-builder update pattern as WindowChenge; strValue is ByRef but only read.
            sqlString = "SELECT TOption.* From TOption WHERE (((TOption.lID)=" & lOptID & "));"

            Using oleAdapter As New OleDb.OleDbDataAdapter(sqlString, oleConn)
                Using oleDS As New DataSet
                    ' SQLの実行(Adapterにより該当レコードをセット)
                    oleAdapter.Fill(oleDS, "optionvalue")

                    '   テーブルの取得
                    Dim oleTable As DataTable = oleDS.Tables("optionvalue")

                    '   レコードの設定
                    Dim oleRecord As DataRow = Nothing
                    ' A new row needs lID set below so the generated INSERT carries the key; on an
                    ' existing row the same lID is written back and only memString really changes.
                    If oleTable.Rows.Count = 0 Then
                        oleRecord = oleTable.NewRow()
                    Else
                        oleRecord = oleTable.Rows(0)
                    End If

                    oleRecord("lID") = lOptID
                    oleRecord("memString") = strValue

                    If oleRecord.RowState = DataRowState.Detached Then oleTable.Rows.Add(oleRecord)

                    'update処理
                    Using oleAdapterB As New OleDbCommandBuilder(oleAdapter)
                        ' データセットの更新
                        oleAdapter.Update(oleTable)
                    End Using

                End Using
            End Using
            oleConn.Close()
        End Using
        ' The only return value is 0; database failures surface as exceptions, not as a status
        ' code.
        Return 0

    End Function

    '----------------------------
    ' Method: setProcState
    '   指定画面の状態を参照し、使用状態があれば更新し、なければ挿入する.
    ' Parameter: 
    '   intSekkei : 設計書区分
    '   intID : 対象メニューID
    '   intState : 状態種別
    ' Return:
    '   0 : 設定正常終了
    '----------------------------
    Public Function setProcState(ByVal intSekkei As Short, ByVal intID As Short, ByVal intState As Short) As Short
        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_COPY_TMP, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Writes the progress flag of one menu into the working database. A menu entry is
            ' identified by the design-stage value plus the menu ID, and this SELECT only tests
            ' whether that pair exists.
            sqlString = "SELECT dat_MenuState.* FROM dat_MenuState " & _
                "WHERE ((intSekkeisyoMode=" & intSekkei.ToString & ") AND (intMenuID=" & intID.ToString & "));"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim chkDR As OleDbDataReader = oleCmd.ExecuteReader

                If chkDR.HasRows Then
                    ' Example: setProcState(0, MNU_DOSHITUMEI, ProcStateMode.Complete) on an
                    ' existing pair runs UPDATE dat_MenuState SET intProcess = 1 WHERE
                    ' intSekkeisyoMode=0 AND intMenuID=2; only intProcess changes.
                    sqlString = "UPDATE dat_MenuState SET intProcess = " & intState.ToString & _
                                " WHERE ((intSekkeisyoMode=" & intSekkei.ToString & ") AND (intMenuID=" & intID.ToString & "));"
                    Using oleCmd2 As New OleDbCommand(sqlString, oleConn)
                        oleCmd2.ExecuteNonQuery()
                    End Using
                Else
                    ' A new pair is inserted with intProcess only, intEnable getting no value, so
                    ' setProcState and setMenuBtnState can create the row in either order.
                    sqlString = "INSERT INTO dat_MenuState (intSekkeisyoMode, intMenuID, intProcess) VALUES (" & intSekkei.ToString & "," & intID.ToString & "," & intState.ToString & ");"
                    Using oleCmd2 As New OleDbCommand(sqlString, oleConn)
                        oleCmd2.ExecuteNonQuery()
                    End Using

                End If
            End Using
            oleConn.Close()
        End Using

        Return 0

    End Function

    '----------------------------
    ' Method: setMenuBtnState
    '   指定画面の状態を参照し、使用状態があれば更新し、なければ挿入する.
    ' Parameter: 
    '   intSekkei : 設計書区分
    '   intID : 対象メニューID
    '   intState : 状態種別
    ' Return:
    '   0 : 設定正常終了
    '----------------------------
    Public Function setMenuBtnState(ByVal intSekkei As Short, ByVal intID As Short, ByVal intState As Short) As Short
        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_COPY_TMP, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Counterpart of setProcState for the intEnable column: the same design-stage and menu
            ' ID pair chooses between UPDATE and INSERT.
            sqlString = "SELECT dat_MenuState.intSekkeisyoMode, dat_MenuState.intMenuID, dat_MenuState.intEnable, dat_MenuState.intProcess " & _
                "From dat_MenuState WHERE (((dat_MenuState.intSekkeisyoMode)=" & intSekkei.ToString & ") AND ((dat_MenuState.intMenuID)=" & intID.ToString & "));"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCmd.ExecuteReader

                If oleDR.HasRows Then
                    oleDR.Read()
                    sqlString = "UPDATE dat_MenuState SET intEnable = " & intState.ToString & " WHERE (((dat_MenuState.intSekkeisyoMode)=" & intSekkei.ToString & ") AND ((dat_MenuState.intMenuID)=" & intID.ToString & "));"
                    Using oleCmd2 As New OleDbCommand(sqlString, oleConn)
                        oleCmd2.ExecuteNonQuery()
                    End Using
                Else
                    ' The inserted row gets no intProcess value; getMenuState reads a null there
                    ' as 0.
                    sqlString = "INSERT INTO dat_MenuState (intSekkeisyoMode, intMenuID, intEnable) VALUES (" & intSekkei.ToString & "," & intID.ToString & "," & intState.ToString & ");"
                    Using oleCmd2 As New OleDbCommand(sqlString, oleConn)
                        oleCmd2.ExecuteNonQuery()
                    End Using

                End If
            End Using
            oleConn.Close()
        End Using

        Return 0

    End Function

    '----------------------------
    ' Method: getMenuState
    '   指定画面の状態を参照する.
    ' Parameter: 
    '   intSekkei : 設計書区分
    '   intID : 対象メニューID
    '   intEnbl : 有効無効状態
    '   intProc : 状態種別
    ' Return:
    '   0 : 設定正常終了
    '----------------------------
    Public Function getMenuState(ByVal intSekkei As Short, ByVal intID As Short, _
                                 ByRef intEnbl As Short, ByRef intProc As Short) As Short
        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_COPY_TMP, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Reads both flags for one design-stage and menu ID pair from the working database;
            ' only the first matching row is used.
            sqlString = "SELECT dat_MenuState.intSekkeisyoMode, dat_MenuState.intMenuID, dat_MenuState.intEnable, dat_MenuState.intProcess " & _
                "From dat_MenuState WHERE (((dat_MenuState.intSekkeisyoMode)=" & intSekkei.ToString & ") AND ((dat_MenuState.intMenuID)=" & intID.ToString & "));"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCmd.ExecuteReader

                ' With no row the function returns -1 and leaves both ByRef outputs untouched.
                ' intProcess passes through ToString and Val, so null becomes 0, while intEnable
                ' is converted implicitly under Option Strict Off. Example: a row made by
                ' setMenuBtnState(0, 5, 1) yields intEnbl 1 and intProc 0.
                If oleDR.HasRows Then
                    oleDR.Read()
                    intEnbl = oleDR("intEnable")
                    intProc = Val(oleDR("intProcess").ToString)
                Else
                    Return -1
                End If
            End Using
            oleConn.Close()
        End Using

        Return 0

    End Function

    '----------------------------
    ' Function: IsCOLORPrinter
    '   プリンタがカラー対応か非対応かを返す関数
    ' Parameter: pName : デバイス名 Default:システムデフォルトを対象とする
    ' Return:
    '   True : カラー対応
    '   False : 非対応
    '----------------------------
    Friend Function IsCOLORPrinter(Optional ByVal pName As String = "") As Boolean

        ' An empty name, which is also the default, is replaced by the module-level
        ' EWPrinterDevice.
        If pName = "" Then
            pName = EWPrinterDevice
        End If

        Using ppd As New PrintDocument
            ppd.PrinterSettings.PrinterName = pName

            ' Setting an unknown printer name does not throw; IsValid reports it, and an invalid
            ' or uninstalled printer is treated as not supporting colour.
            If (ppd.PrinterSettings.IsValid = True) Then
                Return ppd.PrinterSettings.SupportsColor
            Else
                Return False
            End If
        End Using

    End Function

    '----------------------------
    ' Function: GetDataVersion
    '   データベース保存時のプログラムデータの成形バージョンを読み込む
    ' Parameter: 
    '   dbname : 読込対象のデータベース名称
    '   lKind : データベース格納番号 1 : work DBのバージョン番号 2 : 年度データのバージョン
    ' Return:
    '   バージョン文字列(該当データなしの場合は空文字)
    '----------------------------
    Friend Function GetDataVersion(ByVal path As String, ByVal dbname As String, ByRef lKind As Integer) As String
        'データベース接続文字
        Dim connString As String = makeConnDBStr(dbname, path)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Unlike PutDataVersion, the database here is chosen by the caller through folder and
            ' file name rather than fixed to the working file; lKind is ByRef but only read.
            sqlString = "SELECT dat_SysInfo.lID, dat_SysInfo.mValue"
            sqlString = sqlString & " From dat_SysInfo"
            sqlString = sqlString & " WHERE (((dat_SysInfo.lID)=" & lKind.ToString & "));"

            Using oleCmd As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCmd.ExecuteReader

                ' Only the first matching row is read. A missing row and a null mValue both give
                ' an empty string, so a caller cannot tell them apart.
                If oleDR.HasRows Then
                    oleDR.Read()
                    If IsDBNull(oleDR("mValue")) Then
                        Return ""
                    Else
                        Return oleDR("mValue")
                    End If
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    '----------------------------
    ' Method: PutDataVersion
    '   データベース保存時のプログラムデータの成形バージョンを書き込む
    ' Parameter: (lKind : データベース格納番号, sVer : 書込むデータ) 
    '   1 : work DBのプログラムバージョン書込み用
    '   2 : 年度データへのプログラムバージョン書込み用
    '   ※ 一行だけのテーブル前提である
    '----------------------------
    Friend Function PutDataVersion(ByVal lKind As Integer, ByVal sVer As String) As Short
        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_COPY_TMP, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' Writes only into the working database and only updates: the dat_SysInfo row for
            ' lKind must already exist.
            sqlString = "SELECT dat_SysInfo.lID, dat_SysInfo.mValue"
            sqlString = sqlString & " From dat_SysInfo"
            sqlString = sqlString & " WHERE (((dat_SysInfo.lID)=" & lKind.ToString & "));"

            Using oleAdapter As New OleDb.OleDbDataAdapter(sqlString, oleConn)
                Using oleDS As New DataSet
                    ' SQLの実行(Adapterにより該当レコードをセット)
                    oleAdapter.Fill(oleDS, "dbsystem")

                    '   テーブルの取得
                    Dim oleTable As DataTable = oleDS.Tables("dbsystem")

                    '   レコードの設定
                    If oleTable.Rows.Count = 0 Then
                        '行がないということはテンプレートのミスであろう
                        Return -3
                    Else
                        ' A missing row returns -3 without writing; otherwise only the first
                        ' returned row gets sVer. No row is ever inserted here, unlike
                        ' editDataSysinfo in mode 2.
                        oleTable.Rows(0).Item("mValue") = sVer
                    End If

                    'update処理
                    Using oleAdapterB As New OleDbCommandBuilder(oleAdapter)

                        ' データセットの更新
                        oleAdapter.Update(oleTable)

                    End Using

                End Using
            End Using
            oleConn.Close()
        End Using
        Return 0

    End Function

    '----------------------------
    ' Method: editDataSysinfo
    '   コモンテーブルへデータ設定を行う関数
    ' Parameter: 
    '     connectionString : 対象データベース名
    '     intMode : データ参照、設定区分定義
    '           1 : データ参照
    '           2 : データ設定(UPDATE)
    '     lngID : 対象データIndex(dat_SysInfoのlID)
    '     strValue : 取得するデータを格納するstring型変数または更新データを格納する文字列
    ' Return：
    '   0:正常値
    '   それ以外の値:状態異常
    '----------------------------
    Friend Function editDataSysinfo(ByVal connectionString As String, ByVal intMode As Short, ByVal lngId As Integer, ByRef strValue As String) As Short

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connectionString)

            ' SQL文の設定
            Dim sqlString As String = ""
            ' The first argument goes straight into OleDbConnection, so it must be a complete
            ' connection string, such as one built by makeConnDBStr, not a bare file name.
            sqlString = "SELECT dat_SysInfo.*"
            sqlString = sqlString & " From dat_SysInfo"
            sqlString = sqlString & " WHERE (((dat_SysInfo.lID)=" & lngId.ToString & "));"

            Using oleAdapter As New OleDb.OleDbDataAdapter(sqlString, oleConn)
                Using oleDS As New DataSet
                    ' SQLの実行(Adapterにより該当レコードをセット)
                    oleAdapter.Fill(oleDS, "dbsystem")

                    '   テーブルの取得
                    Dim oleTable As DataTable = oleDS.Tables("dbsystem")

                    Dim oleRecord As DataRow = Nothing

                    ' intMode 1 reads, 2 upserts, and any other value returns -1 without touching
                    ' strValue or the database.
                    Select Case intMode

                        Case 1 'データ参照

                            ' In read mode a missing lID returns -3, the same code PutDataVersion
                            ' uses for a missing row.
                            If oleTable.Rows.Count = 0 Then
                                '行がないということはテンプレートのミスであろう
                                Return -3
                            Else
                                ' IIf evaluates both branches, and both only read the field; a
                                ' null mValue becomes an empty string.
                                strValue = IIf(IsDBNull(oleTable.Rows(0).Item("mValue")), "", oleTable.Rows(0).Item("mValue"))
                            End If

                        Case 2 'データ設定(UPDATE)

                            ' In write mode a missing lID is inserted with the key and a fixed
                            ' mMemo text; an existing first row only has mValue replaced.
                            If oleTable.Rows.Count = 0 Then
                                '行がないならば、挿入する.
                                oleRecord = oleTable.NewRow()
                                oleRecord("lID") = lngId
                                oleRecord("mMemo") = "※プログラムにより追加"

                            Else
                                oleRecord = oleTable.Rows(0)
                            End If

                            oleRecord("mValue") = strValue

                            ' As in the other upserts, only the detached new row needs adding
                            ' before the builder-generated INSERT or UPDATE runs.
                            If oleRecord.RowState = DataRowState.Detached Then oleTable.Rows.Add(oleRecord)

                            'update処理
                            Using oleAdapterB As New OleDbCommandBuilder(oleAdapter)

                                ' データセットの更新
                                oleAdapter.Update(oleTable)

                            End Using

                        Case Else
                            Return -1
                    End Select

                End Using
            End Using
            oleConn.Close()
        End Using
        Return 0


    End Function

    '----------------------------
    ' Function: findPrinter
    '   インストールされているプリンタ名を語るPrinterSettings.InstalledPrintersよりpdevの存在確認を行う
    ' Parameter: 
    '   pdev : プリンタデバイス名
    ' Return:
    '   True : 存在する
    '   False : プリンタ名が指定されていないか指定されているがインストールされていない
    '----------------------------
    Friend Function findPrinter(ByVal pdev As String) As Boolean
        Dim dev As String = ""

        'デバイス名は必須である
        If String.IsNullOrEmpty(pdev) Then
            Return False
        End If

        ' Exact string match against each installed printer name; the first match returns True and
        ' no match after the whole list returns False.
        For Each prt As String In PrinterSettings.InstalledPrinters
            dev = prt
            If pdev = dev Then
                Return True
            End If
        Next

        Return False

    End Function
    Friend Function getDefaultPrinterName() As String
        ' A new PrintDocument starts out on the system default printer, so its PrinterName is the
        ' default printer's name.
        Dim pd As New System.Drawing.Printing.PrintDocument()
        Return pd.PrinterSettings.PrinterName
    End Function

    'Tmp.ewjに存在するTableの削除
    Friend Sub TableDefs_Del(ByVal qdfname As String)

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_COPY_TMP, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' Opened explicitly because GetOleDbSchemaTable, unlike an adapter fill, needs an open
            ' connection.
            oleConn.Open()
            ' テーブルの一覧を取得する。これ以外の方法はない！

            Using dt As DataTable = oleConn.GetOleDbSchemaTable( _
                                  OleDbSchemaGuid.Tables, _
                                  New Object() {Nothing, Nothing, Nothing, "TABLE"})

                Dim intmsg As Integer = 0

                ' The restriction array filters on catalog, schema, table name and type; only the
                ' type is given, so every user table is listed and views and system tables are
                ' left out. The first exact name match is dropped and the loop stops; no match
                ' does nothing and raises no error.
                For intmsg = 0 To dt.Rows.Count - 1

                    If dt.Rows(intmsg)("TABLE_NAME").ToString = qdfname Then
                        Dim sqlstr As String = "DROP TABLE " & qdfname
                        Using oleCmd As New OleDbCommand(sqlstr, oleConn)
                            oleCmd.ExecuteNonQuery()
                        End Using
                        Exit For
                    End If

                Next

            End Using

            oleConn.Close()
        End Using

    End Sub
    'System.Ewjに存在するTableの削除
    Friend Sub TableDefs_Del2(ByVal qdfname As String)

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DBSysVer, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            ' Same drop routine as TableDefs_Del, but against the database named by DBSysVer under
            ' GPath, which must both be set before calling.
            oleConn.Open()
            ' テーブルの一覧を取得する。これ以外の方法はない！

            Using dt As DataTable = oleConn.GetOleDbSchemaTable( _
                                  OleDbSchemaGuid.Tables, _
                                  New Object() {Nothing, Nothing, Nothing, "TABLE"})

                Dim intmsg As Integer = 0

                For intmsg = 0 To dt.Rows.Count - 1

                    If dt.Rows(intmsg)("TABLE_NAME").ToString = qdfname Then
                        Dim sqlstr As String = "DROP TABLE " & qdfname
                        Using oleCmd As New OleDbCommand(sqlstr, oleConn)
                            oleCmd.ExecuteNonQuery()
                        End Using
                        Exit For
                    End If

                Next

            End Using

            oleConn.Close()
        End Using

    End Sub

    '使
    Friend Function existsFolder(ByVal fdr As String) As Boolean

        ' A null, empty or invalid path gives False instead of throwing.
        Return Directory.Exists(fdr)

    End Function

    Friend Function createFolder(ByVal fdr As String) As Boolean
        Try
            ' CreateDirectory also builds every missing parent folder and succeeds when the folder
            ' already exists; any failure, such as a bad path or denied access, is reported only
            ' as False.
            Directory.CreateDirectory(fdr)
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function


    '使
    '----------------------------
    ' Method: CopyFile
    '   ファイルコピー
    ' Parameters:
    '   strFrom(string) : 元ファイル名
    '   strTo(string) : 先ファイル名
    '   doOverWrite(boolean) : 上書きフラグ
    ' Return  :  0以外異常
    '----------------------------
    Public Function CopyFile(ByVal strFrom As String, ByVal strTo As String, ByVal doOverWrite As Boolean) As Short

        ' A path starting with a backslash, such as a network share, skips the drive-ready check;
        ' for other paths the message shows the first two characters, the drive letter and colon
        ' for a path like C:\data\file.
        If Left(strFrom, 1) <> "\" Then
            If (New DriveInfo(strFrom)).IsReady = False Then
                MessageBox.Show("コピー元ドライブの準備ができていないか読み込み禁止です:" & vbCr & Left(strFrom, 2), _
                                My.Application.Info.Title, MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return -1
            End If
        End If

        ' Same check for the destination; both run before any copy is tried, and each shows its
        ' message and returns -1.
        If Left(strTo, 1) <> "\" Then
            If (New DriveInfo(strTo)).IsReady = False Then
                MessageBox.Show("コピー先ドライブの準備ができていないか書き込み禁止です:" & vbCr & Left(strTo, 2), _
                                My.Application.Info.Title, MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return -1
            End If
        End If

        Try
            My.Computer.FileSystem.CopyFile(strFrom, strTo, doOverWrite)
        Catch ex As FileNotFoundException
            MessageBox.Show("ファイルが存在しません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return -1
        Catch ex As IOException
            ' The IOException text depends on the flag: without overwrite an existing file or
            ' missing rights is named, with overwrite only a general error. Every failure path
            ' shows a message and returns -1; 0 means the copy finished.
            If doOverWrite = False Then
                MessageBox.Show("同じ名前のファイルが存在するか，アクセス権がありません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("ファイルコピーでエラーが発生しました。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            Return -1
        Catch ex As Exception
            MessageBox.Show("ファイルコピーでエラーが発生しました。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return -1
        End Try

        Return 0

    End Function

    '使
    '----------------------------
    ' Method: deleteFile
    '   ファイル削除
    ' Parameters:
    '   strFile(string) : 削除処理を行うファイル名
    '   useGomibako(boolean) : ごみ箱を使用するか否かフラグ
    ' Return  :  0以外異常
    '----------------------------
    Public Function deleteFile(ByVal strFile As String, ByVal useGomibako As Boolean) As Short
        Dim opt As Microsoft.VisualBasic.FileIO.RecycleOption

        ' With OnlyErrorDialogs the system shows its own error dialogs but no progress dialog; any
        ' exception, including a missing file, becomes -1 without a message of its own.
        If useGomibako Then
            opt = FileIO.RecycleOption.SendToRecycleBin
        Else
            opt = FileIO.RecycleOption.DeletePermanently
        End If

        Try
            My.Computer.FileSystem.DeleteFile(strFile, FileIO.UIOption.OnlyErrorDialogs, opt)
        Catch ex As Exception
            Return -1
        End Try

        Return 0


    End Function

    '使
    '----------------------------
    ' Method: Seireki2Wareki
    '   西暦日付データより和暦データを生成する
    ' Parameters: 
    '   dtmSeireki : 西暦データ
    '   intNengouID : 年号管理番号
    '   strNengou : 年号名称
    '   intNen : 年号年数
    ' Return
    '    0 : 正常終了
    '    1 : 該当する年号なし
    '----------------------------
    Friend Function Seireki2Wareki(ByVal dtmSeireki As Date, ByRef intNengouID As Short, ByRef strNengou As String, ByRef intNen As Short) As Short
        ' The date goes into the SQL as a literal between # signs in month/day/year order; for
        ' example 4 January 2005 becomes #1/4/2005#.
        Dim strEndDt As String = "#" & dtmSeireki.ToString("M/d/yyyy") & "#"

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            Dim sqlString As String = ""

            ' Finds the era whose start and end dates enclose the date, both bounds inclusive; if
            ' two rows matched, only the first one read is used.
            sqlString = "SELECT mst_Nengou.* From mst_Nengou" & _
              " WHERE (((mst_Nengou.dtmNengouStart)<=" & strEndDt & ") AND ((mst_Nengou.dtmNengouEnd)>=" & strEndDt & "));"

            Using oleCom As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCom.ExecuteReader

                ' With no enclosing era the function returns 1 and the three ByRef outputs keep
                ' their previous values.
                If oleDR.HasRows = False Then
                    '対象データなし?
                    Return 1
                End If

                oleDR.Read()

                intNengouID = oleDR.Item("intNengouNum")    '年号ID
                strNengou = oleDR.Item("strNengouName")     '年号名称
                ' The era year counts calendar years from the era's start year, starting at 1: a
                ' date in 2005 in an era starting in 2000 gives 2005 - 2000 + 1 = 6, and every
                ' date in the start year itself gives 1.
                intNen = Val(dtmSeireki.ToString("yyyy")) - Val(CDate(oleDR.Item("dtmNengouStart")).ToString("yyyy")) + 1
                '年号年数


            End Using
            oleConn.Close()
        End Using

        Return 0

    End Function

    '使使
    '----------------------------
    ' Method: Wareki2Seireki
    '   和暦日付データより西暦データを生成する
    ' Parameters: 
    '   intNengouID : 年号管理番号
    '   strWareki : 和暦変換日付文字列
    '   dtmSeireki : 西暦変換日付
    ' Return
    '    0 : 正常終了
    '    1 : 該当する年号なし
    '----------------------------
    Friend Function Wareki2Seireki(ByVal intNengouID As Short, _
                    ByVal strWareki As String, ByRef dtmSeireki As Date) As Short

        'データベース接続文字
        Dim connString As String = makeConnDBStr(DB_SYSTEM, GPath)

        'DBオブジェクトの生成
        Using oleConn As New OleDb.OleDbConnection(connString)

            Dim sqlString As String = ""

            ' Looks up the era by its number only; the date digits come from strWareki below.
            sqlString = "SELECT mst_Nengou.* From mst_Nengou" & _
                        " WHERE (((mst_Nengou.intNengouNum)=" & intNengouID.ToString & "));"

            Using oleCom As New OleDbCommand(sqlString, oleConn)
                oleConn.Open()

                Dim oleDR As OleDbDataReader = oleCom.ExecuteReader

                If oleDR.HasRows = False Then
                    '対象データなし?
                    Return 1
                End If

                oleDR.Read()

                ' strWareki is read as two era-year digits followed by month and day digits.
                ' Example: an era starting in 2000 and strWareki 060401 give 6 + 2000 - 1 = 2006,
                ' so strNen is 20060401. The year must be zero-padded, since 60401 would read as
                ' year 60, and the positions used next assume a four-digit Western year.
                Dim strNen As String = ((Val(Mid(strWareki, 1, 2)) + Val(CDate(oleDR.Item("dtmNengouStart")).ToString("yyyy")) - 1).ToString("####")) & Mid(strWareki, 3)
                ' The digits are rearranged into month/day/year text, 04/01/2006 in the example,
                ' for IsDate and CDate to parse.
                Dim strChk As String = Mid(strNen, 5, 2) & "/" & Mid(strNen, 7, 2) & "/" & Mid(strNen, 1, 4)

                ' Text that IsDate rejects, for example month 13, returns 1 and leaves dtmSeireki
                ' at its previous value.
                If IsDate(strChk) = False Then

                    Return 1

                End If

                dtmSeireki = CDate(strChk)

            End Using
            oleConn.Close()
        End Using

        Return 0

    End Function

End Module
#End Region
