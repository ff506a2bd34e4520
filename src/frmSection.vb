Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1TrueDBGrid

Friend Class frmSection
  Inherits System.Windows.Forms.Form

  '***** 離れる時の条件分岐 *****
  Dim FormCloseMode As Integer = 0

  'データ更新があったか
  Dim isUpdate As Boolean = False

  ''' <summary>
  ''' Working table indexed (column, row). Column 0 is the sequence number lngJyunban, 1 the station
  ''' name, 2 the single distance, 3 the curve radius, and 4 and up hold one area per caption
  ''' column. The row is the last index because ReDim Preserve can only resize the last dimension,
  ''' which is how rows are appended and inserted.
  ''' </summary>
  Friend DataArray(,) As String
  ''' <summary>
  ''' strMaeData values indexed (caption column, row), i.e. the grid column minus 4. When planMode
  ''' is not 0, FetchCellStyle paints an area red if it differs from this value, and the save writes
  ''' it back unchanged beside the area.
  ''' </summary>
  Friend MaeData(,) As String
  ''' <summary>
  ''' Header data indexed (field, caption column). Field 0 is the soil ID, 1 intKosyuID, 2 strSeido
  ''' (2 selects two decimals, anything else one), 3 and 4 the short names, and 5 the soil name or
  ''' strKosyuShort3. Fields 0 to 2 stay hidden in TDBGrid1.
  ''' </summary>
  Private CaptArray(,) As String
  ''' <summary>
  ''' Only first index 0 is used: the strKosyumei note of each station row, kept row-aligned with
  ''' DataArray and saved back with the station.
  ''' </summary>
  Friend NameArray(,) As String
  ''' <summary>
  ''' Soil entries in the order returned by the dat_Doshitu query. Entry n corresponds to the field
  ''' at ordinal n + 10 of every dat_Kosyu row, so changing the query order changes which soil each
  ''' flag refers to.
  ''' </summary>
  Private strDoshitu() As StrDanmen1
  ''' <summary>
  ''' Background colour of each TDBGrid1 column, filled by Section_CaptionStyle as columns are
  ''' created and read by FetchCellStyle.
  ''' </summary>
  Private CBackColor() As System.Drawing.Color
  ''' <summary>
  ''' Read from dat_Init, with null read as 0. A value of 1 together with dataMode = 1 selects the
  ''' K-style station format, its validator and its distance routine everywhere in this form.
  ''' </summary>
  Friend intSokuKeisiki As Short
  ''' <summary>
  ''' Standard single distance between main stations, read from sngHyojyunTankyo, with 0 replaced by
  ''' 20. It drives the over-distance warnings and the distance arithmetic in
  ''' Section_TDBGrid_Tankyori2.
  ''' </summary>
  Friend Tankyori As Single
  ''' <summary>
  ''' Stays False until Shown, so RowColChange events raised while the grids are filled and
  ''' positioned during Load are ignored.
  ''' </summary>
  Private isReady As Boolean = False
  ''' <summary>
  ''' True while the cursor is on a row just appended by RowColChange. It switches the distance
  ''' routines to their single-row branch, and it is cleared once the cursor moves to a row other
  ''' than the last.
  ''' </summary>
  Friend isNewRow As Boolean = False
  ''' <summary>
  ''' Pixel width of every area column. Layout code counts PWidth + 1 per column so that the divider
  ''' is included.
  ''' </summary>
  Private Const PWidth As Integer = 60

  ''' <summary>
  ''' One soil entry: Jyun is its load position, ID is bytDoshituID (copied into CaptArray field 0),
  ''' and Names becomes CaptArray field 5.
  ''' </summary>
  Private Structure StrDanmen1
    Public Jyun As Short
    Public ID As Short
    Public Names As String
  End Structure

  ''' <summary>
  ''' All seven buttons share one handler. Section_CSCmdBtn_Click tells them apart by comparing the
  ''' sender.
  ''' </summary>
  Private Sub Buttom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click, btn終了.Click, btn入力補助.Click, btn測点挿入.Click, btn測点削除.Click, btn白紙印刷.Click, btn実数印刷.Click
    Section_CSCmdBtn_Click(sender)
  End Sub

  ''' <summary>
  ''' Sets where Enter moves the cursor in TDBGrid0. TDBGrid0_KeyPress adds the wrap at the bottom
  ''' row for the move-down setting.
  ''' </summary>
  Private Sub Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1_0.Click, Option1_1.Click

    Select Case True

      Case sender Is Option1_0
        TDBGrid0.DirectionAfterEnter = DirectionAfterEnterEnum.MoveRight

      Case sender Is Option1_1
        TDBGrid0.DirectionAfterEnter = DirectionAfterEnterEnum.MoveDown

    End Select

    TDBGrid0.Focus()
  End Sub

  ''' <summary>
  ''' Switches between editing station columns (split 0) and area columns (split 1). Only one split
  ''' is unlocked at a time, and the heading colours, the station buttons and AllowAddNew follow the
  ''' choice.
  ''' </summary>
  Private Sub CheckBox_CheckdChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkフィールド移動.CheckedChanged

    ' The switch is refused while an add-new row is pending, because locking split 0 would leave
    ' the half-entered station unfinished. In that case the box is unchecked again and focus
    ' returns to the grid.
    If TDBGrid0.AddNewMode Then
      chkフィールド移動.Checked = False
      Beep()
      TDBGrid0.Focus()
      Exit Sub
    End If

    If chkフィールド移動.Checked Then

      ' No new rows while areas are being edited; rows are appended only through station entry.
      TDBGrid0.AllowAddNew = False

      chkフィールド移動.BackColor = System.Drawing.Color.Coral
      TDBGrid0.Splits(0).HeadingStyle.BackColor = System.Drawing.Color.Silver
      TDBGrid1.HeadingStyle.BackColor = System.Drawing.Color.Coral

      btn入力補助.Enabled = False
      btn測点挿入.Enabled = False
      btn測点削除.Enabled = False

      TDBGrid0.Splits(0).Locked = True

      TDBGrid0.Splits(1).Locked = False

      TDBGrid0.Splits(0).MarqueeStyle = MarqueeEnum.HighlightRow
      TDBGrid0.Splits(1).MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell

      If TDBGrid0.Row = TDBGrid0.RowCount - 1 Then

        TDBGrid0.MoveLast()
        TDBGrid0.Select()

      End If

    Else

      TDBGrid0.AllowAddNew = True

      chkフィールド移動.BackColor = System.Drawing.Color.SkyBlue
      TDBGrid0.Splits(0).HeadingStyle.BackColor = System.Drawing.Color.SkyBlue
      TDBGrid1.HeadingStyle.BackColor = System.Drawing.Color.Silver

      btn入力補助.Enabled = True
      btn測点挿入.Enabled = True
      btn測点削除.Enabled = True

      TDBGrid0.Splits(0).Locked = False

      TDBGrid0.Splits(1).Locked = True

      TDBGrid0.Splits(0).MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell
      TDBGrid0.Splits(1).MarqueeStyle = MarqueeEnum.HighlightRow

    End If

    TDBGrid0.Focus()

  End Sub

  ''' <summary>
  ''' TDBGrid1 only mirrors the headers, so it never keeps focus; focus goes straight back to the
  ''' data grid.
  ''' </summary>
  Private Sub TDBGrid1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDBGrid1.GotFocus

    TDBGrid0.Focus()

  End Sub

  '------------------------------------------------------------
  '　機能：フォームをロードする
  '　引数：eventSender - System.Object
  '　　　：eventArgs - System.EventArgs
  '　戻値：なし
  '------------------------------------------------------------
  Private Sub frmSection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    Dim blnGetNext As Short
    Dim blnHenshin As Boolean
    Dim strSQL As String = ""          'SQL文

    Dim DKosyuCount As Short = 0
    Dim TougaiCount As Integer = 0
    Dim Y As Integer = 0
    Dim columnValue As String = "" 'レコードを抽出した時の必要な列
    Dim i, j, X As Short
    Dim strSokuten As String = ""
    Dim sngVal As Single
    Dim strSelect As String
    Dim DepCol As New ValueItem()
    Dim working_connectionString As String

    ' The wait cursor set here is restored by mouseCursorDefault in frmSection_Shown.
    Cursor.Current = Cursors.WaitCursor

    drowPlanMode(lblSekkeisho)

    working_connectionString = makeConnDBStr("Tmp.ewj", GPath)

    ' Each query opens its own connection, which is closed when its Using block ends.
    Using cn = New OleDb.OleDbConnection(working_connectionString)
      ' blnHenshin from the first matching dat_KeisanJyoken row decides whether curve-radius
      ' column 3 can take focus. When there is no row, it stays False, and the loaded radius
      ' values are then translated to a blank display further down.
      strSQL = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE dat_KeisanJyoken.bytSekkeijyotai=" & planMode.ToString() & ";"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim myDataReader As OleDb.OleDbDataReader = Nothing

        cn.Open()

        myDataReader = cmd.ExecuteReader()
        If myDataReader.HasRows Then
          myDataReader.Read()

          blnHenshin = CBool(myDataReader.Item("blnHenshin"))
          TDBGrid0.Splits(0).DisplayColumns(3).AllowFocus = blnHenshin
          If blnHenshin = False Then
            TDBGrid0.Splits(0).DisplayColumns(3).Style.HorizontalAlignment = AlignHorzEnum.Center
          End If
        End If
      End Using
    End Using

    'ＤＡＴＡベースのオープン
    Using cn = New OleDb.OleDbConnection(working_connectionString)
      ' Soil types of this planMode, ordered by bytDkbn and then bytDoshituJyun. This order fixes
      ' which dat_Kosyu flag field maps to which entry.
      strSQL = "SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode.ToString() & ")) " & _
               "ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim myDataReader As System.Data.OleDb.OleDbDataReader

        cn.Open()

        myDataReader = cmd.ExecuteReader()
        If myDataReader.HasRows Then

          ' Sized for indexes 0 to 7. DKosyuCount ends as the number of rows read and bounds the
          ' flag loop below.
          ReDim strDoshitu(7)
          DKosyuCount = 0

          Do While myDataReader.Read()

            strDoshitu(DKosyuCount).Jyun = DKosyuCount.ToString()
            strDoshitu(DKosyuCount).ID = CShort(myDataReader.Item("bytDoshituID"))
            strDoshitu(DKosyuCount).Names = CStr(myDataReader.Item("strDoshituNameS"))

            DKosyuCount = DKosyuCount + 1
          Loop
        Else
          ' Without soil rows a single blank entry is kept, and DKosyuCount stays 0, so the flag
          ' loop below does not run.
          ReDim strDoshitu(0)
        End If 'myDataReader.HasRows 
      End Using
    End Using

    'グリットの列の数＝工種の数＋１

    ReDim CaptArray(5, 0)

    ' TougaiCount is the index of the last TDBGrid0 column. Columns 0 to 3 are the fixed station
    ' columns, so the first area column becomes 4. Y is the matching TDBGrid1 and CaptArray index
    ' and starts one below 0.
    TougaiCount = 3 '測点ナ−項目
    Y = -1

    Using cn = New OleDb.OleDbConnection(working_connectionString)

      ' Work types in intKosyuJyun order. Each one may produce several area columns, one per soil
      ' whose flag is "1", or one fallback column.
      strSQL = "SELECT dat_Kosyu.* From dat_Kosyu Where (((dat_Kosyu.bytSekkeijyotai) = " & planMode.ToString() & ")) " & _
          "ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;"

      Using cmd = New OleDb.OleDbCommand(strSQL, cn)

        Dim myDataReader As OleDb.OleDbDataReader

        cn.Open()

        'SELECT文の実行
        myDataReader = cmd.ExecuteReader()

        If myDataReader.HasRows Then

          Do While myDataReader.Read() = True

            ' DataArray is only being sized to the column count so far; rows are added later by
            ' the station query.
            ReDim DataArray(TougaiCount, 0)
            ' Fields 10 to DKosyuCount + 9 hold one flag per soil entry. For example, with three
            ' soils flagged "1", "0", "1", two columns are added, for soil entries 0 and 2, and
            ' blnGetNext becomes 1.
            For i = 10 To DKosyuCount + 9
              Select Case myDataReader.Item(i)
                ' A flag of "1" adds one area column for this work type and soil entry i - 10.
                Case "1"
                  TougaiCount = TougaiCount + 1

                  Y = Y + 1

                  ReDim DataArray(TougaiCount, 0)
                  ReDim Preserve CaptArray(5, Y)

                  ' The new TDBGrid0 column is named by its index. The load later hides it in
                  ' split 0 and hides columns 0 to 3 in split 1, so areas appear only in split 1.
                  TDBGrid0.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(TougaiCount.ToString(), GetType(System.String)))

                  With TDBGrid0.Splits(1)

                    .DisplayColumns(TougaiCount).Width = PWidth        '各グリッドの幅
                    .DisplayColumns(TougaiCount).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single    '各グリッドの区切り
                    .DisplayColumns(TougaiCount).AllowSizing = False      '各グリッドのサイズ変更の可否
                    .DisplayColumns(TougaiCount).Style.HorizontalAlignment = AlignHorzEnum.Far    '文字寄せ
                    .DisplayColumns(TougaiCount).DataColumn.DataWidth = 8                   'データ幅
                    .DisplayColumns(TougaiCount).FetchStyle = True

                  End With
                  TDBGrid0.Columns(TougaiCount).ImeMode = Windows.Forms.ImeMode.Off

                  ' The matching header column in TDBGrid1. Its index Y equals the TDBGrid0 index
                  ' minus 4, which LeftColChange relies on to scroll the two grids together.
                  TDBGrid1.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(Y.ToString(), GetType(System.String)))

                  With TDBGrid1.Splits(0)

                    .DisplayColumns(Y).Width = PWidth        '各グリッドの幅
                    .DisplayColumns(Y).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single    '各グリッドの区切り
                    .DisplayColumns(Y).AllowSizing = False      '各グリッドのサイズ変更の可否
                    .DisplayColumns(Y).FetchStyle = True
                    .DisplayColumns(Y).Locked = True
                    .DisplayColumns(Y).AllowFocus = False

                  End With

                  ' The soil ID of the flag's soil entry goes into caption field 0. Together with
                  ' intKosyuID, it is used to match dat_Danmenseki records on load and to write
                  ' them on save.
                  CaptArray(0, Y) = CStr(strDoshitu(CInt(i) - 10).ID)
                  columnValue = myDataReader.Item("intKosyuID")
                  CaptArray(1, Y) = columnValue
                  If IsDBNull(myDataReader.Item("strSeido")) Then
                    columnValue = ""
                  Else
                    columnValue = myDataReader.Item("strSeido")
                  End If
                  CaptArray(2, Y) = columnValue
                  If IsDBNull(myDataReader.Item("strKosyuShort1")) Then
                    columnValue = ""
                  Else
                    columnValue = myDataReader.Item("strKosyuShort1")
                  End If
                  CaptArray(3, Y) = columnValue
                  If IsDBNull(myDataReader.Item("strKosyuShort2")) Then
                    columnValue = ""
                  Else
                    columnValue = myDataReader.Item("strKosyuShort2")
                  End If
                  CaptArray(4, Y) = columnValue
                  CaptArray(5, Y) = strDoshitu(CInt(i) - 10).Names

                  ' Assigns this column's header colour. Columns must be created in index order
                  ' because the colour depends on the previous column's short names.
                  Section_CaptionStyle(CaptArray(3, Y), CaptArray(4, Y), Y)

                  ' Columns of work types 30 and 31 are read-only and cannot take focus;
                  ' FetchCellStyle also shades them LightSteelBlue.
                  If myDataReader.Item("intKosyuID") = 30 Or myDataReader.Item("intKosyuID") = 31 Then
                    ' 工種30K、30RK、31KR、31Kの場合

                    With TDBGrid0.Splits(1)

                      .DisplayColumns(TougaiCount).Locked = True
                      .DisplayColumns(TougaiCount).FetchStyle = True
                      .DisplayColumns(TougaiCount).AllowFocus = False

                    End With
                  End If

                  ' blnGetNext = 1 records that the row had at least one "0" or "1" flag, so the
                  ' fallback column below is skipped.
                  blnGetNext = 1

                Case "0"
                  blnGetNext = 1  '工種配属しないの場合

                ' A flag of "2" adds no column and leaves blnGetNext unchanged.
                Case "2"

              End Select
            Next i

            ' When no flag was "0" or "1" (all "2", or no soil entries), the work type still gets
            ' one column, with soil ID 0 and strKosyuShort3 as its field-5 caption.
            If blnGetNext = 0 Then

              TougaiCount = TougaiCount + 1

              Y = Y + 1

              ReDim DataArray(TougaiCount, 0)
              ReDim Preserve CaptArray(5, Y)

              TDBGrid0.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(TougaiCount.ToString(), GetType(System.String)))

              With TDBGrid0.Splits(1)

                .DisplayColumns(TougaiCount).Width = PWidth        '各グリッドの幅
                .DisplayColumns(TougaiCount).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single    '各グリッドの区切り
                .DisplayColumns(TougaiCount).AllowSizing = False      '各グリッドのサイズ変更の可否
                .DisplayColumns(TougaiCount).Style.HorizontalAlignment = AlignHorzEnum.Far    '文字寄せ
                .DisplayColumns(TougaiCount).DataColumn.DataWidth = 8
                .DisplayColumns(TougaiCount).FetchStyle = True

              End With
              TDBGrid0.Columns(TougaiCount).ImeMode = Windows.Forms.ImeMode.Off

              TDBGrid1.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(Y.ToString(), GetType(System.String)))

              With TDBGrid1.Splits(0)

                .DisplayColumns(Y).Width = PWidth        '各グリッドの幅
                .DisplayColumns(Y).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single    '各グリッドの区切り
                .DisplayColumns(Y).AllowSizing = False
                .DisplayColumns(Y).FetchStyle = True
                .DisplayColumns(Y).Locked = True
                .DisplayColumns(Y).AllowFocus = False

              End With
              CaptArray(0, Y) = 0
              columnValue = myDataReader.Item("intKosyuID")
              CaptArray(1, Y) = columnValue

              If IsDBNull(myDataReader.Item("strSeido")) Then
                columnValue = ""
              Else
                columnValue = myDataReader.Item("strSeido")
              End If
              CaptArray(2, Y) = columnValue

              If IsDBNull(myDataReader.Item("strKosyuShort1")) Then
                columnValue = ""
              Else
                columnValue = myDataReader.Item("strKosyuShort1")
              End If
              CaptArray(3, Y) = columnValue

              If IsDBNull(myDataReader.Item("strKosyuShort2")) Then
                columnValue = ""
              Else
                columnValue = myDataReader.Item("strKosyuShort2")
              End If
              CaptArray(4, Y) = columnValue

              If IsDBNull(myDataReader.Item("strKosyuShort3")) Then
                columnValue = ""
              Else
                columnValue = myDataReader.Item("strKosyuShort3")
              End If
              CaptArray(5, Y) = columnValue

              Section_CaptionStyle(CaptArray(3, Y), CaptArray(4, Y), Y)

              If myDataReader.Item("intKosyuID") = 30 Or myDataReader.Item("intKosyuID") = 31 Then
                ' 工種30K、30RK、31KR、31Kの場合

                With TDBGrid0.Splits(1)

                  .DisplayColumns(TougaiCount).Locked = True
                  .DisplayColumns(TougaiCount).FetchStyle = True
                  .DisplayColumns(TougaiCount).AllowFocus = False

                End With
              End If
            End If

            ' Reset for the next work-type row.
            blnGetNext = 0

          Loop

        End If

      End Using

    End Using

    ' 入力表形式データの読み込み処理　end

    ' 入力補助データの読込　start

    '入力補助に中で、データを参照する際使用する初期設定の設定項目
    Using cn = New OleDb.OleDbConnection(working_connectionString)
      strSQL = "SELECT dat_Init.* From dat_Init ;"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim myDataReader As OleDb.OleDbDataReader

        cn.Open()

        myDataReader = cmd.ExecuteReader()
        If myDataReader.HasRows Then
          myDataReader.Read()
          ' A null intSokuKeisiki counts as 0, which keeps the non-K station format.
          If IsDBNull(myDataReader.Item("intSokuKeisiki")) Then
            intSokuKeisiki = 0
          Else
            intSokuKeisiki = CShort(myDataReader.Item("intSokuKeisiki"))
          End If
        End If
      End Using
    End Using

    ' Index of the last station row read. It stays -1 until the first row arrives.
    Dim SokuTenCount As Short
    SokuTenCount = -1

    Using cn = New OleDb.OleDbConnection(working_connectionString)
      ' Stations are ordered by lngJyunban, and DataArray row j is the j-th record.
      ' Section_Form_Load places areas at row lngJyunban - 1, so station numbers are expected to
      ' run 1, 2, 3 and so on in this order.
      strSQL = "SELECT dat_Sokuten.* From dat_Sokuten Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode.ToString() & ")) " & _
      "ORDER BY dat_Sokuten.lngJyunban , dat_Sokuten.strSokutenmei;"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim myDataReader As OleDb.OleDbDataReader

        cn.Open()

        myDataReader = cmd.ExecuteReader()
        If myDataReader.HasRows Then
          ' 標準単距離
          j = 0
          ' K-style format: names are stored in full, e.g. "001K 020.00". A name whose first five
          ' characters repeat those of the last full name is shown with them blanked, so "001K
          ' 040.00" after "001K 020.00" displays as five spaces followed by "040.00".
          If dataMode = 1 And intSokuKeisiki = 1 Then

            Do While myDataReader.Read()

              SokuTenCount = SokuTenCount + 1

              ' Grows only the row dimension. Earlier rows and the column count built from
              ' dat_Kosyu are kept.
              ReDim Preserve DataArray(TougaiCount, SokuTenCount)
              ReDim Preserve NameArray(0, SokuTenCount)

              columnValue = myDataReader.Item("lngJyunban")
              DataArray(0, j) = columnValue

              If VB.Left(strSokuten, 5) = VB.Left(myDataReader.Item("strSokutenmei"), 5) Then
                columnValue = Space(5) + Mid(myDataReader.Item("strSokutenmei"), 6)
              Else
                columnValue = myDataReader.Item("strSokutenmei")
                strSokuten = myDataReader.Item("strSokutenmei")
              End If
              DataArray(1, j) = columnValue

              columnValue = myDataReader.Item("strTankyo")
              ' The distance text is normalised to two decimals: "5" becomes "5.00", and
              ' non-numeric text becomes "0.00" because Val returns 0.
              DataArray(2, j) = Format(Val(columnValue), "#0.00")

              ' A radius of 0 is shown blank.
              If myDataReader.Item("intHankei") = 0 Then
                columnValue = ""
              Else
                columnValue = myDataReader.Item("intHankei")
              End If

              ' When radius editing is off, each loaded radius value gets a ValueItem with an
              ' empty display. With Translate on, the column then shows nothing for that value.
              If blnHenshin = False Then
                With TDBGrid0.Columns(3)
                  .ValueItems.Translate = True
                  DepCol.Value = CStr(myDataReader.Item("intHankei"))
                  DepCol.DisplayValue = ""
                  .ValueItems.Values.Add(DepCol)
                End With
              End If

              DataArray(3, j) = columnValue 'intHankei

              If Not IsDBNull(myDataReader.Item("strKosyumei")) Then
                columnValue = myDataReader.Item("strKosyumei")
              Else
                columnValue = ""
              End If
              NameArray(0, j) = columnValue     '記事
              j = j + 1
            Loop
          Else

            '単距離
            ' 処理の変更
            Do While myDataReader.Read()
              SokuTenCount = SokuTenCount + 1
              ReDim Preserve DataArray(TougaiCount, SokuTenCount)

              ReDim Preserve NameArray(0, SokuTenCount)

              columnValue = myDataReader.Item("lngJyunban")
              DataArray(0, j) = columnValue

              ' Non-K format: strSelect is the number after "No." on the nearest earlier row that
              ' is shown as a main station. A record for the same number with an offset after
              ' position 6 is shown as the offset alone, right-aligned in 12 characters.
              strSelect = ""
              columnValue = myDataReader.Item("strSokutenmei")
              For X = j - 1 To 0 Step -1
                If VB.Left(DataArray(1, X), 3) = "No." Then
                  strSelect = Trim(Mid(DataArray(1, X), 4, 3))
                  Exit For
                End If
              Next
              ' Example: after "No.1", the record "No.1  +5.00" has positions 4 to 6 trimmed to
              ' "1" and the offset "+5.00". The value 5 lies from 0 to under 10, so the name
              ' becomes six spaces, "+", a space and "5.00". "+12.00" becomes six spaces and
              ' "+12.00".
              If strSelect = Trim(Mid(columnValue, 4, 3)) And Len(columnValue) > 6 Then
                If InStr(Mid(columnValue, 7), "+") Or InStr(Mid(columnValue, 7), "-") Then
                  columnValue = Mid(columnValue, 7)
                  sngVal = Val(columnValue)
                  If sngVal <= -10 Then
                    columnValue = Space(6) + Trim(columnValue)
                  ElseIf sngVal > -10 And sngVal < 0 Then
                    columnValue = Space(6) + VB.Left(columnValue, 1) + Space(1) + Trim(Mid(columnValue, 2))
                  ElseIf sngVal >= 0 And sngVal < 10 Then
                    columnValue = Space(6) + VB.Left(columnValue, 1) + Space(1) + Trim(Mid(columnValue, 2))
                  ElseIf sngVal >= 10 Then
                    columnValue = Space(6) + Trim(columnValue)
                  End If
                End If
              End If
              DataArray(1, j) = columnValue

              '例）No.    -11.00 → No.0 -11.00の変換処理
              If InStr(DataArray(1, j), "№") Then
                ' Replaces the first character, so "№3" becomes "No.3".
                DataArray(1, j) = "No." & Mid(DataArray(1, j), 2)
              End If
              '例）No-12.50 → No.0 +12.50の変換処理
              If StrConv(VB.Left(DataArray(1, j), 3), VbStrConv.Uppercase + VbStrConv.Narrow) = "NO." Then
                ' Prefixes such as "no." or "NO." are rewritten as "No.", the exact form that
                ' later case-sensitive comparisons with "No." expect.
                DataArray(1, j) = "No." & Mid(DataArray(1, j), 4)
              End If

              columnValue = myDataReader.Item("strTankyo")
              DataArray(2, j) = Format(Val(columnValue), "#0.00")

              If myDataReader.Item("intHankei") = 0 Then
                columnValue = ""
              Else
                columnValue = myDataReader.Item("intHankei") '曲線半径
              End If

              If blnHenshin = False Then
                With TDBGrid0.Columns(3)
                  .ValueItems.Translate = True
                  DepCol.Value = CStr(myDataReader.Item("intHankei"))
                  DepCol.DisplayValue = ""
                  .ValueItems.Values.Add(DepCol)
                End With
              End If

              DataArray(3, j) = columnValue 'intHankei

              If Not IsDBNull(myDataReader.Item("strKosyumei")) Then
                columnValue = myDataReader.Item("strKosyumei")
              Else
                columnValue = ""
              End If
              NameArray(0, j) = columnValue     '記事
              j = j + 1
            Loop
          End If
        Else
          ' Without station rows, row index 0 is kept. Section_Form_Load then sizes MaeData with
          ' row 0, and Section_AllowAddNew treats the blank DataArray(0,0) as "no stations".
          SokuTenCount = 0
          ReDim NameArray(0, 0)
          ReDim strDoshitu(0)
        End If
      End Using
    End Using

    ' Both grids run unbound. Binding is suspended while Section_Form_Load and the two copy
    ' routines fill them row by row, and resumed afterwards.
    TDBGrid0.SetDataBinding()
    TDBGrid1.SetDataBinding()

    TDBGrid0.SuspendBinding()
    TDBGrid1.SuspendBinding()

    ' The order matters: Section_Form_Load fills DataArray areas and MaeData before
    ' setDataArrayToGrid copies DataArray into the grid.
    Section_Form_Load(SokuTenCount, Y) 'データ読込
    setCaptArrayToGrid()            '工種名など配列データをグリッドコントロールにセット
    setDataArrayToGrid()            '表データを配列からグリッドコントロールにセット

    TDBGrid0.ResumeBinding()
    TDBGrid1.ResumeBinding()

    tdbgSetCommonProperty_referenceGrid(TDBGrid0, 0)
    tdbgSetCommonProperty_referenceGrid(TDBGrid0, 1)

    TDBGrid0.AllowUpdate = True
    TDBGrid0.CellTips = CellTipEnum.NoCellTips

    ' The sequence column is display-only.
    TDBGrid0.Splits(0).DisplayColumns(0).AllowFocus = False
    ' Header fields 0 to 2 (IDs and strSeido) are hidden. Rows 3 to 5 show the short names and the
    ' soil name.
    TDBGrid1.Splits(0).Rows(0).Visible = False
    TDBGrid1.Splits(0).Rows(1).Visible = False
    TDBGrid1.Splits(0).Rows(2).Visible = False

    ' Split 0 shows the four station columns and split 1 the area columns, so the station columns
    ' stay fixed while the areas scroll.
    TDBGrid0.Splits(1).DisplayColumns(0).Visible = False
    TDBGrid0.Splits(1).DisplayColumns(1).Visible = False
    TDBGrid0.Splits(1).DisplayColumns(2).Visible = False
    TDBGrid0.Splits(1).DisplayColumns(3).Visible = False

    ' Area columns 4 to TougaiCount are hidden in split 0.
    For j = 4 To TougaiCount
      TDBGrid0.Splits(0).DisplayColumns(j).Visible = False
    Next j

    btn入力補助.Enabled = True
    btn測点挿入.Enabled = True
    btn測点削除.Enabled = True

    TDBGrid0.Splits(0).Locked = False
    TDBGrid0.Splits(1).Locked = True

    TDBGrid0.Splits(0).MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell
    TDBGrid0.Splits(1).MarqueeStyle = MarqueeEnum.HighlightRow

    TDBGrid0.AllowAddNew = True
    TDBGrid0.TabAcrossSplits = False
    chkフィールド移動.BackColor = System.Drawing.Color.SkyBlue
    TDBGrid0.Splits(0).HeadingStyle.BackColor = System.Drawing.Color.SkyBlue

    If Option1_0.Checked = True Then
      TDBGrid0.DirectionAfterEnter = DirectionAfterEnterEnum.MoveRight
    Else
      TDBGrid0.DirectionAfterEnter = DirectionAfterEnterEnum.MoveDown
    End If

    ' In dataMode 1, the station column is made 7 pixels narrower and the distance column 7 pixels
    ' wider.
    If dataMode = 1 Then
      With TDBGrid0.Splits(0)
        .DisplayColumns(1).Width = .DisplayColumns(1).Width - 7
        .DisplayColumns(2).Width = .DisplayColumns(2).Width + 7
      End With
    End If

    ' A vertical caption built with one character per line.
    TDBGrid0.Columns(3).Caption = "曲" & vbCrLf & "線" & vbCrLf & "半" & vbCrLf & "径"
    TDBGrid0.Splits(0).DisplayColumns(0).Style.BackColor = EW_Gray2
    TDBGrid0.Columns(1).ImeMode = Windows.Forms.ImeMode.Off
    TDBGrid0.Columns(2).ImeMode = Windows.Forms.ImeMode.Off
    TDBGrid0.Columns(3).ImeMode = Windows.Forms.ImeMode.Off
    TDBGrid0.Focus()
    TDBGrid0.SplitIndex = 0
    TDBGrid0.Row = 0
    TDBGrid0.Col = 1

    ' Shrinking and restoring the width raises Resize, which sizes split 1 and TDBGrid1 now that
    ' the area columns exist. The final width is unchanged.
    If Me.Width > PWidth Then
      Me.Width = Me.Width - PWidth
      Me.Width = Me.Width + PWidth
    End If

    WindowPOsi(Me)

  End Sub


  ''' <summary>
  ''' Copies CaptArray into six TDBGrid1 rows, where row r takes CaptArray(r, column) in every
  ''' column. Each row is appended and then addressed by setting Bookmark to its index.
  ''' </summary>
  Private Function setCaptArrayToGrid() As Boolean

    Dim Ycount As Integer = 0
    Dim Xcount As Integer = 0

    For Ycount = 0 To 5
      TDBGrid1.AddRows(1)
      TDBGrid1.Bookmark = Ycount
      For Xcount = 0 To CaptArray.GetUpperBound(1)
        TDBGrid1.Columns(Xcount).Value = CaptArray(Ycount, Xcount)
      Next
    Next

  End Function

  ''' <summary>
  ''' Copies DataArray into TDBGrid0, one grid row per second-index row, with grid column x taken
  ''' from DataArray(x, row). The grid must already have as many columns as DataArray's first
  ''' dimension.
  ''' </summary>
  Private Function setDataArrayToGrid() As Boolean

    Dim Ycount As Integer = 0
    Dim Xcount As Integer = 0

    For Ycount = 0 To DataArray.GetUpperBound(1)
      TDBGrid0.AddRows(1)
      TDBGrid0.Bookmark = Ycount
      For Xcount = 0 To DataArray.GetUpperBound(0)
        TDBGrid0.Columns(Xcount).Value = DataArray(Xcount, Ycount)
      Next
    Next

  End Function

  ''' <summary>
  ''' Fits as many whole area columns as the form width allows into split 1. TDBGrid1 is sized to
  ''' the same count, so its headers stay above the matching columns.
  ''' </summary>
  Private Sub frmSection_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Dim FWidth As Integer
    Dim PSplitSize As Integer

    FWidth = TDBGrid0.Splits.Item(0).DisplayColumns.Item(0).Width + _
    TDBGrid0.Splits.Item(0).DisplayColumns.Item(1).Width + _
    TDBGrid0.Splits.Item(0).DisplayColumns.Item(2).Width + _
    TDBGrid0.Splits.Item(0).DisplayColumns.Item(3).Width
    ' Each area column takes PWidth + 1 = 61 pixels. For example, a width of 800 with 300 used by
    ' the station columns gives Int((800 - 300 - 40) / 61) = 7. With only 5 area columns, the
    ' count is capped at 5.
    PSplitSize = Int((Me.Width - FWidth - 40) / (PWidth + 1))
    If PSplitSize > TDBGrid0.Columns.Count - 4 Then
      PSplitSize = TDBGrid0.Columns.Count - 4
    End If
    TDBGrid0.Splits(1).SplitSize = PSplitSize
    TDBGrid1.Splits(0).SplitSize = PSplitSize
    ' TDBGrid1 is exactly as wide as the visible area columns, which keeps its columns aligned
    ' with split 1.
    TDBGrid1.Size = New System.Drawing.Size(PSplitSize * (PWidth + 1), TDBGrid1.Size.Height)

  End Sub

  ''' <summary>
  ''' Marks the form ready, which enables RowColChange handling, and restores the cursor set in
  ''' Load.
  ''' </summary>
  Private Sub frmSection_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    frmMother.MainMenu1.Visible = False
    frmMother.MainMenu1.Visible = True
    isReady = True
    Call mouseCursorDefault()
  End Sub

  Private Sub frmSection_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' A close that this form's own buttons did not start, and that isAbort does not flag, becomes
    ' a click on btnキャンセル, and this close is cancelled. If the cancel path goes ahead, it closes
    ' again with FormCloseMode 1, which reaches WindowChenge.
    If FormCloseMode = 0 AndAlso Not isAbort Then
      If Me.Visible = False Then Me.Visible = True
      'VbCloseと、閉じるボタンのクリック機能で共通使用
      btnキャンセル.PerformClick()
      eventArgs.Cancel = True
    Else
      WindowChenge(Me)
    End If
  End Sub

  ''' <summary>
  ''' Validates and reformats a cell before it is committed. The K-style format goes to
  ''' Section_TDBGrid_BeforeColUpdate_K and every other case to Section_TDBGrid_BeforeColUpdate_R2;
  ''' both may set e.Cancel to keep the user in the cell.
  ''' </summary>
  Private Sub TDBGrid0_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid0.BeforeColUpdate
    If dataMode = 1 And intSokuKeisiki = 1 Then
      Section_TDBGrid_BeforeColUpdate_K(e)
    Else
      Section_TDBGrid_BeforeColUpdate_R2(e)
    End If

  End Sub

  Private Sub TDBGrid0_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid0.AfterColUpdate

    isUpdate = True
    ' The validators store the normalised text in DataArray. Copying it back makes the cell show
    ' that form, e.g. "5" in the distance column shows as "5.00".
    TDBGrid0.Columns(e.ColIndex).Text = DataArray(e.ColIndex, TDBGrid0.Bookmark)

    Section_TDBGrid_AfterColUpdate(e)
  End Sub

  Private Sub TDBGrid0_SplitChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid0.SplitChange

  End Sub

  ''' <summary>
  ''' Keeps DataArray, NameArray and MaeData in step with the grid's row count, turns the add-new
  ''' row into a real row, and manages AllowAddNew as the cursor moves between rows.
  ''' </summary>
  Private Sub TDBGrid0_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid0.RowColChange

    If isReady = False Then Exit Sub '起動中は発生するタイミングを外す

    ' Only row changes matter; moves within a row are ignored.
    If TDBGrid0.Row <> e.LastRow Then

      If IsNothing(DataArray) = False Then

        Select Case TDBGrid0.AddNewMode
          ' With no add-new row pending, the arrays are resized to the grid's row count when the
          ' two differ, and existing rows are kept.
          Case 0 '不可
            If (TDBGrid0.RowCount - 1) <> DataArray.GetUpperBound(1) Then

              ReDim Preserve DataArray(DataArray.GetUpperBound(0), TDBGrid0.RowCount - 1)
              ReDim Preserve NameArray(NameArray.GetUpperBound(0), DataArray.GetUpperBound(1))
              ReDim Preserve MaeData(MaeData.GetUpperBound(0), DataArray.GetUpperBound(1))
            End If

            '測点を追加する
          Case 1 '可能
            ' The cursor has reached the add-new row. A real row is appended only if the row above
            ' has a station name; it gets the 1-based sequence number RowCount, and the arrays
            ' grow to match. AllowAddNew is then switched off, so no further blank row appears
            ' while this one is being filled.
            If Not IsDBNull(TDBGrid0.Item(TDBGrid0.Row - 1, 1)) Then
              TDBGrid0.AddRows(1)
              isNewRow = True
              ReDim Preserve DataArray(DataArray.GetUpperBound(0), TDBGrid0.RowCount - 1)
              DataArray(0, TDBGrid0.RowCount - 1) = TDBGrid0.RowCount
              TDBGrid0.Item(TDBGrid0.RowCount - 1, 0) = DataArray(0, TDBGrid0.RowCount - 1)
              ReDim Preserve NameArray(NameArray.GetUpperBound(0), DataArray.GetUpperBound(1))
              ReDim Preserve MaeData(MaeData.GetUpperBound(0), DataArray.GetUpperBound(1))
            End If
            TDBGrid0.AllowAddNew = False

          Case 2

        End Select

        ' Afterwards, Row and Bookmark both hold the larger of their two values.
        If TDBGrid0.Bookmark < TDBGrid0.Row Then
          TDBGrid0.Bookmark = TDBGrid0.Row
        Else
          TDBGrid0.Row = TDBGrid0.Bookmark
        End If

        ' Once the cursor is off the last row, adding is re-enabled if that row has a name,
        ' distance or radius, the cursor is in split 0, the previous column was a station column,
        ' and field-move mode is off. The row also stops counting as new.
        If TDBGrid0.Row <> TDBGrid0.RowCount - 1 Then
          If (Not isInputDbNullOrEmpty(TDBGrid0.Item(TDBGrid0.RowCount - 1, 1)) _
            Or Not isInputDbNullOrEmpty(TDBGrid0.Item(TDBGrid0.RowCount - 1, 2)) _
            Or Not isInputDbNullOrEmpty(TDBGrid0.Item(TDBGrid0.RowCount - 1, 3))) _
            And TDBGrid0.SplitIndex <> 1 And e.LastCol <= 3 _
            And chkフィールド移動.Checked = False Then
            TDBGrid0.AllowAddNew = True
          End If

          isNewRow = False

        End If

        Section_TDBGrid_RowColChange(e)

      End If

    End If

  End Sub

  ''' <summary>
  ''' Colours cells as they are drawn, based on DataArray, MaeData and CaptArray, for both grids.
  ''' </summary>
  Private Sub TDBGrid_FetchCellStyle(ByVal sender As Object, _
                                     ByVal e As C1.Win.C1TrueDBGrid.FetchCellStyleEventArgs) _
                                      Handles TDBGrid0.FetchCellStyle, TDBGrid1.FetchCellStyle

    Dim strCaption As String = ""

    Select Case True
      Case sender Is TDBGrid0

        Select Case e.Col
          Case 1
            ' Station names are not coloured in the K-style format.
            If dataMode = 1 And intSokuKeisiki = 1 Then Exit Sub
            ' Rows beyond DataArray, such as a pending add-new row, keep the default style.
            If DataArray.GetLength(1) <= e.Row Then Exit Sub

            strCaption = Trim(DataArray(e.Col, e.Row))

            ' Names that are neither main stations ("No." in any case) nor offsets (leading + or
            ' -) are shown orange-red: "A1" is coloured, while "No.3" and "+5.00" are not.
            If strCaption <> "" Then
              If StrComp(VB.Left(strCaption, 3), "No.", CompareMethod.Text) <> 0 _
               And VB.Left(strCaption, 1) <> "+" _
               And VB.Left(strCaption, 1) <> "-" Then
                e.CellStyle.ForeColor = System.Drawing.Color.OrangeRed
              End If
            End If

          Case 2
            If DataArray.GetLength(1) <= e.Row Then Exit Sub

            ' A negative distance is shown red. Section_EndBtn_Click refuses to save while any
            ' distance contains "-".
            If InStr(DataArray(e.Col, e.Row), "-") Then

              e.CellStyle.ForeColor = EW_Red

            End If
          Case Else
            If e.Split = 1 Then

              ' In split 1, e.Col - 4 is the caption column of the cell.
              If CaptArray(1, e.Col - 4) = "30" Or CaptArray(1, e.Col - 4) = "31" Then

                e.CellStyle.BackColor = System.Drawing.Color.LightSteelBlue

              End If

              ' The MaeData comparison runs only when planMode is not 0; a value that differs is
              ' shown red.
              If planMode = 0 Then Exit Sub

              If e.Row > DataArray.GetUpperBound(1) Then Exit Sub

              If MaeData(e.Col - 4, e.Row) <> DataArray(e.Col, e.Row) Then

                e.CellStyle.ForeColor = EW_Red
                Exit Sub

              End If
            End If
        End Select
      Case sender Is TDBGrid1

        ' Header cells take the colour stored for their column, and row 5 (the soil name row) has
        ' blue text.
        e.CellStyle.BackColor = CBackColor(e.Col)

        If e.Row = 5 Then e.CellStyle.ForeColor = EW_Blue

    End Select

  End Sub

  Private Sub TDBGrid0_LeftColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.SplitEventArgs) Handles TDBGrid0.LeftColChange

    ' Keeps TDBGrid1 scrolled with split 1. Split column c matches header column c - 4, so a left
    ' column of 9 shows header column 5.
    If e.SplitIndex = 1 Then
      TDBGrid0.Splits(1).LeftCol = TDBGrid0.Splits(1).LeftCol
      TDBGrid1.LeftCol = TDBGrid0.Splits(1).LeftCol - 4
    End If

  End Sub

#Region "測点挿入時の処理"
  ''' <summary>
  ''' Inserts a blank row at loc into a (column, row) array. The row dimension grows by one, rows
  ''' from loc to the old last row move down one, and row loc is cleared. For example, rows 0 to 4
  ''' with loc 2 become rows 0 to 5, with the old rows 2 to 4 now at 3 to 5.
  ''' </summary>
  Private Sub insertArray(ByRef arr As String(,), ByVal loc As Integer)

    Dim joutai As Integer
    Dim start As Integer
    Dim clmUpBound As Integer
    Dim rowUpBound As Integer

    start = 0
    joutai = 0
    clmUpBound = arr.GetUpperBound(0)
    rowUpBound = arr.GetUpperBound(1)

    ReDim Preserve arr(clmUpBound, rowUpBound + 1)

    ' Copying runs from the bottom up, so no row is overwritten before it has moved.
    For start = rowUpBound To loc Step -1
      For joutai = 0 To clmUpBound
        arr(joutai, start + 1) = arr(joutai, start)
      Next
    Next

    For joutai = 0 To clmUpBound
      arr(joutai, loc) = ""
    Next

  End Sub

  ''' <summary>
  ''' Performs the same shift on TDBGrid0 cells: one row is added, every cell from loc down moves
  ''' one row lower, and row loc is blanked in every column.
  ''' </summary>
  Private Sub insertTDBGrid0(ByVal loc As Integer)

    Dim joutai As Integer
    Dim start As Integer
    Dim clmUpBound As Integer
    Dim rowUpBound As Integer

    start = 0
    joutai = 0
    clmUpBound = TDBGrid0.Columns.Count - 1
    rowUpBound = TDBGrid0.RowCount - 1

    TDBGrid0.AddRow(1)

    For start = rowUpBound To loc Step -1
      For joutai = 0 To clmUpBound
        TDBGrid0.Item(start + 1, joutai) = TDBGrid0.Item(start, joutai)
      Next
    Next

    For joutai = 0 To clmUpBound
      TDBGrid0.Item(loc, joutai) = ""
    Next

  End Sub
#End Region
  '断面の色設定
  Private Sub Section_CaptionStyle(ByVal Cap2 As String, ByVal Cap3 As String, ByVal PCol As Integer)
    ' These Static values keep the previous column's short names and colour between calls. PCol 0
    ' restarts them, so columns must be styled in index order.
    Static CCap2 As String
    Static CCap3 As String
    Static CColor As System.Drawing.Color

    ' Grows CBackColor so that index PCol exists, keeping earlier colours.
    ReDim Preserve CBackColor(PCol)

    If PCol = 0 Then
      CCap2 = Cap2
      CCap3 = Cap3
      CColor = System.Drawing.Color.LightGreen
      '断面は縦に同じ工種が連続するごとに配色を交互にして見易くする
    ElseIf Cap2 <> CCap2 Or Cap3 <> CCap3 Then
      CCap2 = Cap2
      CCap3 = Cap3
      ' Example: short names A, A, B, B, A give LightGreen, LightGreen, EW_Red2, EW_Red2,
      ' LightGreen.
      If CColor = System.Drawing.Color.LightGreen Then
        CColor = EW_Red2
      Else
        CColor = System.Drawing.Color.LightGreen
      End If
    End If
    CBackColor(PCol) = CColor

  End Sub

  '------------------------------------------------------------
  '　機能：ロード処理（データの読込）
  '　引数：Sokuten - Integer（画面表示時）
  '　　　：DKosyu - Short --データ数
  '　戻値：なし
  '------------------------------------------------------------
  Private Sub Section_Form_Load(ByVal Sokuten As Short, ByVal DKosyu As Integer)

    ' MaeData gets one entry per caption column (DKosyu is the last caption index Y) and per
    ' station row (Sokuten is the last row index, or 0 when there are none).
    ReDim MaeData(DKosyu, Sokuten)

    Dim strSQL As String
    Dim i As Short                    '工種ID番号保存用
    Dim Column As Integer             'データの列番号最大数
    Dim xx As Short                   '工種ID番号保存用
    Dim x As Short                    '工種順番保存用
    Dim columnValue As String
    Dim connectionString As String

    connectionString = makeConnDBStr("Tmp.ewj", GPath)

    'タイトルバーに行情報を表示するために、タイマーを開始
    frmMother.Timer1.Enabled = True

    Column = -1

    'ＤＡＴＡベースのオープン
    Using cn = New OleDb.OleDbConnection(connectionString)

      ' Areas of this planMode. Each record with a non-empty strDanmenseki is placed in row
      ' lngJyunban - 1 and in the caption column whose soil ID and intKosyuID equal intDoshituID
      ' and intKosyuID. Records that match no column are skipped.
      strSQL = "SELECT dat_Danmenseki.* From dat_Danmenseki Where ((( dat_Danmenseki.bytSekkeijyotai) = " & planMode.ToString() & ")) " & _
      "ORDER BY  dat_Danmenseki.lngJyunban,  dat_Danmenseki.intKosyuID, dat_Danmenseki.strDanmenseki;"

      Using cmd = New OleDb.OleDbCommand(strSQL, cn)

        Dim myDataReader As OleDb.OleDbDataReader
        cn.Open()

        myDataReader = cmd.ExecuteReader()

        If myDataReader.HasRows = True Then

          Do While myDataReader.Read() = True

            xx = myDataReader.Item("intKosyuID")
            x = myDataReader.Item("intDoshituID")
            If myDataReader.Item("strDanmenseki") <> "" Then
              Column = myDataReader.Item("lngJyunban") - 1
              For i = 0 To DKosyu
                ' With Option Strict Off, the string captions compare with the numeric IDs, and
                ' the first matching column is used.
                If CaptArray(0, i) = x And CaptArray(1, i) = Trim(Str(xx)) Then
                  If IsDBNull(myDataReader.Item("strMaeData")) Then
                    columnValue = ""
                  Else
                    columnValue = myDataReader.Item("strMaeData")
                  End If
                  ' MaeData is stored even when the area is 0; in that case the DataArray cell
                  ' stays blank.
                  MaeData(i, Column) = columnValue

                  columnValue = myDataReader.Item("strDanmenseki")
                  If columnValue <> "" Then
                    ' Nonzero areas are formatted by the column's strSeido. "7.5" becomes "7.50"
                    ' when strSeido is 2 and stays "7.5" otherwise, and "3" becomes "3.0" with one
                    ' decimal.
                    If Val(columnValue) <> 0 Then
                      If Val(CaptArray(2, i)) = 2 Then '小数点以下の桁数は2
                        DataArray(i + 4, Column) = Format(Val(columnValue), "#0.00")
                      Else
                        DataArray(i + 4, Column) = Format(Val(columnValue), "#0.0")
                      End If
                    End If
                  End If
                  Exit For
                End If
              Next i
            End If
          Loop
        End If
      End Using
    End Using

    '標準単距離の取得    ()-----------------() 標準単距離
    Using cn = New OleDb.OleDbConnection(connectionString)
      strSQL = "SELECT dat_Init.* From dat_Init;"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)

        Dim myDataReader As OleDb.OleDbDataReader

        cn.Open()

        myDataReader = cmd.ExecuteReader()
        If myDataReader.HasRows Then
          myDataReader.Read()
          Tankyori = myDataReader.Item("sngHyojyunTankyo")
        End If
      End Using
    End Using

    ' A zero standard distance, or none read, falls back to 20.
    If Tankyori = 0 Then
      Tankyori = 20
    End If

    ' In dataMode 0, this plan's dat_MoridoRyo and dat_Henshin rows are copied into new _tmp
    ' tables. Station inserts renumber the copies, Section_EndBtn_Click copies them back, and the
    ' exit and cancel buttons call TableDefs_Del on them.
    If dataMode = 0 Then

      strSQL = "SELECT dat_MoridoRyo.* INTO dat_MoridoRyo_tmp"
      strSQL = strSQL + " From dat_MoridoRyo"
      strSQL = strSQL + " WHERE (((dat_MoridoRyo.bytSekkeijyotai)=" & planMode.ToString() & "));"

      Using cn = New OleDb.OleDbConnection(connectionString)
        Using cmd = New OleDb.OleDbCommand(strSQL, cn)

          cn.Open()
          cmd.ExecuteNonQuery()

        End Using
      End Using

      strSQL = "SELECT dat_Henshin.* INTO dat_Henshin_tmp"
      strSQL = strSQL + " From dat_Henshin"
      strSQL = strSQL + " WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode.ToString() & "));"

      Using cn = New OleDb.OleDbConnection(connectionString)
        Using cmd = New OleDb.OleDbCommand(strSQL, cn)

          cn.Open()
          cmd.ExecuteNonQuery()

        End Using
      End Using

    End If

    ' Now that DataArray is filled, decides whether a new station row may be appended.
    Section_AllowAddNew()

  End Sub

  ''' <summary>
  ''' Allows the add-new row only when stations exist. A one-row table with a blank DataArray(0,0)
  ''' disables it and puts the cursor on row 0. Nothing changes while the cursor is in an area
  ''' column, and the function then returns Nothing; otherwise it returns 0 for a blank first
  ''' sequence number or the row count.
  ''' </summary>
  Friend Function Section_AllowAddNew()
    '測点の入力可能の幅設定

    If TDBGrid0.Col > 3 Then Exit Function

    If DataArray(0, 0) = "" And DataArray.GetLength(1) = 1 Then

      TDBGrid0.AllowAddNew = False
      TDBGrid0.Bookmark = 0

    Else

      TDBGrid0.AllowAddNew = True

    End If

    If DataArray(0, 0) = "" Then
      Return 0
    Else
      Return DataArray.GetLength(1)
    End If

  End Function

  ''' <summary>
  ''' Any pending cell edit is committed first, so every branch sees the latest DataArray; the
  ''' sender then picks the action.
  ''' </summary>
  Private Sub Section_CSCmdBtn_Click(ByVal sender As System.Object)

    If TDBGrid0.DataChanged Then
      TDBGrid0.Update()
      TDBGrid0.Refresh()
      System.Windows.Forms.Application.DoEvents()
    End If

    Select Case True

      ' frmSection2 is shown modally and disposed, and editing then resumes in the station column.
      Case sender Is btn入力補助 '-------------------------------------------- (入力補助)
        frmSection2.ShowDialog()
        frmSection2.Dispose()
        TDBGrid0.Focus()

        TDBGrid0.Col = 1
        TDBGrid0.EditActive = True

      Case sender Is btn測点挿入 '-------------------------------- (測点挿入)
        ' Insert and delete need at least one station; a blank DataArray(0,0) means there are
        ' none.
        If DataArray(0, 0) = "" Then

          Exit Sub

        End If

        ' No insert while an add-new row is pending.
        If TDBGrid0.AddNewMode = 0 Then Section_InsertB()
        TDBGrid0.Focus()
      Case sender Is btn測点削除 '-------------------------------------------- (測点削除)
        If DataArray(0, 0) = "" Then
          Exit Sub
        End If
        frmSection3.ShowDialog()
        frmSection3.Dispose()
        TDBGrid0.Focus()

      Case sender Is btn終了 '------------------------------------------------- (終了）

        ' Saving needs a station and a Yes. If validation in Section_EndBtn_Click fails, the form
        ' stays open with the offending cell selected.
        If DataArray(0, 0) = "" Then
          VB.MsgBox("保存終了のためには、測点データを１つ以上入力する必要があります。", MsgBoxStyle.Information, My.Application.Info.Title)
        ElseIf VB.MsgBoxResult.Yes = VB.MsgBox("表形式断面積入力を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) Then

          If Section_EndBtn_Click() Then

            TableDefs_Del("dat_MoridoRyo_tmp")
            TableDefs_Del("dat_Henshin_tmp")

            'アンロード時の確認メッセージを無効にする
            FormCloseMode = 1
            Me.Close()
            ' Reset, so a later close from the window is again routed through cancel.
            FormCloseMode = 0
            frmMainmenu.Show()
          End If

        End If


      Case sender Is btnキャンセル '------------------------------------------ (キャンセル）


        ' Without edits, the form closes without asking; with edits, only Yes continues.
        If isUpdate = True Then
          If VB.MsgBoxResult.Yes <> VB.MsgBox("表形式断面積入力の変更をキャンセルします。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then

            Exit Sub

          End If
        End If

        Cursor.Current = Cursors.WaitCursor

        TableDefs_Del("dat_MoridoRyo_tmp")
        TableDefs_Del("dat_Henshin_tmp")

        'アンロード時の確認メッセージを無効にする
        FormCloseMode = 1
        Me.Close()

        FormCloseMode = 0
        frmMainmenu.Show()


      Case sender Is btn白紙印刷 '---------------------------------------------------- (白紙印刷)

        ' With unsaved edits, printing goes ahead only after a Yes and a successful
        ' Section_EndBtn_Click; without edits it prints directly.
        If isUpdate Then
          If VB.MsgBoxResult.Yes <> VB.MsgBox("表形式断面積入力の変更を保存し、白表印刷を実施します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then
            Exit Sub
          Else
            If Not Section_EndBtn_Click() Then
              Exit Sub
            End If
          End If
        End If

        frmPrint.PrintID = "データ入力(白表)"

        frmPrint.ShowDialog()
        frmPrint.Dispose()
        Me.Focus()

        TDBGrid0.Focus()

      Case sender Is btn実数印刷 '-------------------------------------------------- (実数印刷）

        If isUpdate Then
          If VB.MsgBoxResult.Yes <> VB.MsgBox("表形式断面積入力の変更を保存し、実数印刷を実施します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) Then
            Exit Sub
          Else
            If Not Section_EndBtn_Click() Then
              Exit Sub
            End If
          End If
        End If

        frmPrint.PrintID = "データ入力(実数)"

        frmPrint.ShowDialog()
        frmPrint.Dispose()
        Me.Focus()

        TDBGrid0.Focus()
    End Select

    Cursor.Current = Cursors.Default

  End Sub

#Region "カーソル移動"
  ''' <summary>
  ''' After the cursor leaves a station cell in split 0, an offset name (leading + or -) is
  ''' right-aligned to 12 characters, e.g. "+5.00" becomes seven spaces and "+5.00". Row 0 and names
  ''' of 13 or more characters are left as they are.
  ''' </summary>
  Private Sub Section_TDBGrid_RowColChange(ByRef e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs)
    Dim strData As String
    Dim SPosi As Integer
    If IsNothing(e.LastRow) = True Then Exit Sub
    ' LastRow -1 passes this check; a row beyond DataArray ends the handler.
    If e.LastRow <> -1 Then
      If e.LastRow > DataArray.GetUpperBound(1) Then Exit Sub
    End If
    Select Case TDBGrid0.SplitIndex
      Case 0
        Select Case e.LastCol
          Case CInt(1)
            If e.LastRow = 0 Then Exit Sub
            SPosi = e.LastRow
            SPosi = DataArray.GetUpperBound(1)
            strData = StrConv(VB.Left(Trim(DataArray(1, e.LastRow)), 1), VbStrConv.Narrow)

            If strData = "+" Or strData = "-" Then

              If Len(Trim(DataArray(1, e.LastRow))) < 13 Then '(H24)追加
                DataArray(1, e.LastRow) = Space(12 - Len(Trim(DataArray(1, e.LastRow)))) + Trim(DataArray(1, e.LastRow))
                TDBGrid0.Item(e.LastRow, 1) = DataArray(1, e.LastRow)
              End If
            End If
        End Select

    End Select

  End Sub

  ''' <summary>
  ''' Inserts a blank station above the current row in DataArray, NameArray, MaeData and TDBGrid0,
  ''' then renumbers sequence numbers from that row on. In dataMode 0, it also shifts lngJyunban in
  ''' the _tmp tables to match.
  ''' </summary>
  Private Sub Section_InsertB()

    Dim SFirstRow As Integer
    If DataArray(0, 0) = "" Then Exit Sub

    ' 変更中なら、更新ON、画面表示も更新(DB更新はdoupdateコマンドでないと実行されない)
    If TDBGrid0.DataChanged Then
      TDBGrid0.Update()
      TDBGrid0.Refresh()
      System.Windows.Forms.Application.DoEvents()

    End If
    '挿入処理
    insertArray(DataArray, TDBGrid0.Bookmark)
    ' All three arrays get the same insert, so their rows stay aligned with each other and with
    ' the grid.
    insertArray(NameArray, TDBGrid0.Bookmark)
    insertArray(MaeData, TDBGrid0.Bookmark)

    insertTDBGrid0(TDBGrid0.Bookmark)

    '行の幅設定
    Section_AllowAddNew()
    Dim sindex As Integer
    Dim i As Integer

    'インデックス及び行番号を保存
    sindex = TDBGrid0.Row
    ' FirstRow and Row are saved, so the view does not jump while cells are rewritten.
    SFirstRow = TDBGrid0.FirstRow
    '最後に選択している場所
    TDBGrid0.MarqueeStyle = MarqueeEnum.NoMarquee

    '番号を振り直す。
    For i = TDBGrid0.Bookmark To DataArray.GetUpperBound(1)
      ' Sequence numbers are 1-based row positions. Inserting at row 2 gives the new row 3 and
      ' moves the old third row to 4.
      DataArray(0, i) = i + 1
      TDBGrid0.Item(i, 0) = i + 1
    Next

    TDBGrid0.FirstRow = SFirstRow
    TDBGrid0.Focus()
    If sindex <> -1 Then

      TDBGrid0.Row = sindex

    End If

    TDBGrid0.Splits(0).MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell
    TDBGrid0.Splits(1).MarqueeStyle = MarqueeEnum.HighlightRow

    ' Only dataMode 0 has _tmp copies to keep in step.
    If dataMode = 0 Then

      Using cn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))

        Dim strSQL As String          'SQL文

        cn.Open()

        'dat_MoridoRyo_tmp
        strSQL = "UPDATE dat_MoridoRyo_tmp SET dat_MoridoRyo_tmp.lngJyunban = [lngJyunban]+1"

        ' Records at or after the inserted position move down by one. After inserting at row 2
        ' (number 3), records numbered 3 and above become 4 and above, matching the shifted
        ' stations.
        strSQL = strSQL + " WHERE (((dat_MoridoRyo_tmp.lngJyunban)>=" & DataArray(0, TDBGrid0.Bookmark) & ") AND ((dat_MoridoRyo_tmp.bytSekkeijyotai)=" & planMode.ToString() & "));"

        Using cmd = New OleDb.OleDbCommand(strSQL, cn)

          cmd.ExecuteNonQuery()

        End Using

        'dat_Henshin_tmp
        strSQL = "UPDATE dat_Henshin_tmp SET dat_Henshin_tmp.lngJyunban = [lngJyunban]+1"

        strSQL = strSQL + " WHERE (((dat_Henshin_tmp.lngJyunban)>=" & DataArray(0, TDBGrid0.Bookmark) & ") AND ((dat_Henshin_tmp.bytSekkeijyotai)=" & planMode.ToString() & "));"

        Using cmd = New OleDb.OleDbCommand(strSQL, cn)

          cmd.ExecuteNonQuery()

        End Using

      End Using

    End If

  End Sub
#End Region


#Region "カーソル移動"

  ''' <summary>
  ''' Validates and normalises cells in the K-style format. Column 1 names take the form "nnnK
  ''' mmm.mm", column 2 is a distance, column 3 a radius, and columns above 3 are areas. Each
  ''' rejection shows a message, returns focus and sets e.Cancel.
  ''' </summary>
  Private Sub Section_TDBGrid_BeforeColUpdate_K(ByRef e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs)
    Dim strToComp(9) As String
    Dim D As String
    Dim ieX As Integer
    Dim KPosi As Integer

    KPosi = 0

    With TDBGrid0
      Select Case e.ColIndex
        Case 1

          ieX = .Bookmark
          ' A blank entry falls back to the previous value.
          D = Trim(.Columns(1).Text)

          If Len(D) = 0 Then
            D = Trim(e.OldValue.ToString())
          End If

          ' The position of K is found after converting to upper case and narrow characters, so
          ' "k" and full-width K count too.
          KPosi = InStr(StrConv(D, VbStrConv.Uppercase + VbStrConv.Narrow), "K")
          Select Case KPosi
            ' With K at position 2 or later, the part before it must be numeric and at least -99.
            Case Is >= 2
              If isInputNumeric(VB.Left(D, KPosi - 1)) = False Then
                VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
                TDBGrid0.Focus()
                e.Cancel = True
                Exit Sub
              End If

              If Val(VB.Left(D, KPosi - 1)) < -99 Then
                VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
                TDBGrid0.Focus()
                e.Cancel = True
                Exit Sub
              End If

            ' Without K, the entry is a plain meter value that must be numeric and not negative.
            Case 0
              If isInputNumeric(D) = False Then
                VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
                TDBGrid0.Focus()
                e.Cancel = True
                Exit Sub
              End If
              If Val(D) < 0 Then
                VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
                TDBGrid0.Focus()
                e.Cancel = True
                Exit Sub
              End If
              '２．４．パッチ　課題№３７No.-12.50　最終行保存で桁数のエラー

              If DataArray.GetLength(1) = 1 And TDBGrid0.Row = 0 Or ieX = 0 And TDBGrid0.Row = 0 Then
                '最終行、0行目は000データキャッチ
                D = "000K " & D
                ' On the first row, a bare meter value gets the prefix "000K ", so row 0 always
                ' carries a K part for the later rows to inherit.
                KPosi = InStr(StrConv(D, VbStrConv.Uppercase + VbStrConv.Narrow), "K")

              End If
            ' A K at position 1, with no number before it, is rejected.
            Case Else
              VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub
          End Select

          ' Examples: "12K34.5" becomes "012K 034.50", "-1K5" becomes "-01K 005.00", and "-0K5"
          ' becomes "-00K 005.00". "34.5" without K becomes "034.50", padded to 11 characters,
          ' which matches how repeated prefixes are shown after load.
          If KPosi Then

            If Val(VB.Left(D, KPosi - 1)) < 0 Then
              D = Format(Val(VB.Left(D, KPosi - 1)), "00") & "K " & Format(Val(Mid(D, KPosi + 1)), "000.00")

            ElseIf Trim(VB.Left(D, 1)) = "-" And Val(VB.Left(D, KPosi - 1)) = 0 Then
              D = "-00K " & Format(Val(Mid(D, KPosi + 1)), "000.00")
            Else
              D = Format(Val(VB.Left(D, KPosi - 1)), "000") & "K " & Format(Val(Mid(D, KPosi + 1)), "000.00")
            End If
          Else
            D = Format(Val(D), "000.00")
            If Len(D) < 11 Then
              D = Space(11 - Len(D)) & D
            End If
          End If

          TDBGrid0.Columns(1).Text = D
          DataArray(1, TDBGrid0.Bookmark) = D
          ' The distance routine receives the edited row, or the last row while that row is new.
          If isNewRow = False Then
            Section_TDBGrid_Tankyori_K(TDBGrid0.Bookmark)
          Else
            Section_TDBGrid_Tankyori_K(DataArray.GetUpperBound(1))
          End If

          '------------------- (単距離)
        Case 2

          ' Only a changed distance is checked, and a value above Tankyori needs confirmation.
          If .Columns(e.ColIndex).DataChanged Then

            If isInputNumeric(.Columns(e.ColIndex).Text) = False Then
              VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub
            End If

            If Val(.Columns(e.ColIndex).Text) > Tankyori Then
              If VB.MsgBox("標準単距離の設定数値を超えています。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                TDBGrid0.Focus()
                e.Cancel = True
                Exit Sub
              End If
            End If

            ieX = .Bookmark

            .Columns(2).Text = Format(Val(.Columns(e.ColIndex).Text), "#0.00")

          End If

          DataArray(2, TDBGrid0.Bookmark) = .Columns(2).Text

          ' A zero distance is stored blank, which Section_EndBtn_Click then reports as a missing
          ' distance.
          If Val(DataArray(2, TDBGrid0.Bookmark)) = 0 Then
            DataArray(2, TDBGrid0.Bookmark) = ""
          End If

          '------------------------ (曲線半径)
        Case 3

          If isInputNumeric(.Columns(e.ColIndex).Text) = False Then
            VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
            TDBGrid0.Focus()
            e.Cancel = True
            Exit Sub
          End If

          ' The radius is limited to the range -100 to 100.
          If Math.Abs(Val(.Columns(e.ColIndex).Text)) > 100 Then
            VB.MsgBox("曲線半径が、範囲外です。", MsgBoxStyle.Information, My.Application.Info.Title)
            TDBGrid0.Focus()
            e.Cancel = True
            Exit Sub
          End If

          DataArray(3, TDBGrid0.Bookmark) = .Columns(3).Text

        Case Is > 3

          If isInputNumeric(.Columns(e.ColIndex).Text) = False Then
            VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
            TDBGrid0.Focus()
            e.Cancel = True
            Exit Sub
          End If


          ' Areas: 0 becomes blank, absolute values of 1,000,000 or more are rejected, and other
          ' values get the column's decimals from strSeido.
          If .Columns(e.ColIndex).Text <> "" Then

            If Val(.Columns(e.ColIndex).Text) = 0 Then

              .Columns(e.ColIndex).Text = ""

              DataArray(e.ColIndex, TDBGrid0.Bookmark) = .Columns(e.ColIndex).Text

            ElseIf Val(.Columns(e.ColIndex).Text) >= 1000000 Then

              VB.MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub

            ElseIf Val(.Columns(e.ColIndex).Text) <= -1000000 Then

              VB.MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub

            Else
              If Val(CaptArray(2, CInt(e.ColIndex - 4))) = 2 Then '小数点以下の桁数は2
                .Columns(e.ColIndex).Text = Format(Val(.Columns(e.ColIndex).Text), "#0.00")
                DataArray(e.ColIndex, TDBGrid0.Bookmark) = .Columns(e.ColIndex).Text
              Else
                .Columns(e.ColIndex).Text = Format(Val(.Columns(e.ColIndex).Text), "#0.0")
                DataArray(e.ColIndex, TDBGrid0.Bookmark) = .Columns(e.ColIndex).Text

              End If
            End If
          End If
          DataArray(e.ColIndex, TDBGrid0.Bookmark) = .Columns(e.ColIndex).Text

      End Select
    End With
  End Sub

  ''' <summary>
  ''' Keeps sequence numbers filled after an edit, refreshes the add-new permission, and, for a
  ''' plain intermediate station, recalculates all distances.
  ''' </summary>
  Private Sub Section_TDBGrid_AfterColUpdate(ByRef e As C1.Win.C1TrueDBGrid.ColEventArgs)

    Dim i As Short

    Select Case isNewRow
      Case False
        ' When the current row has no sequence number, all rows are renumbered 1 to n in DataArray
        ' and the grid.
        If IsDBNull(TDBGrid0.Columns(0).Value) Then
          For i = 0 To DataArray.GetUpperBound(1) 'Form_Load(Load_Load)で記述があったので追加 変更 
            DataArray(0, i) = i + 1
            TDBGrid0.Item(i, 0) = DataArray(0, i)
          Next
          TDBGrid0.Refresh()
        End If

      Case True

        ' A new row gets Row + 1, its 1-based position.
        TDBGrid0.Columns(0).Value = TDBGrid0.Row + 1
        DataArray(0, TDBGrid0.Bookmark) = TDBGrid0.Columns(0).Text

    End Select
    '単距離△は、自動計算を行うので、改めて入力できる
    Section_AllowAddNew()

    ' Runs only in column 2, for a row that is neither a main station ("No.") nor an offset (sign
    ' at position 7). Section_TDBGrid_Tankyori2 then recomputes every distance.
    If TDBGrid0.Col = 2 Then
      If InStr(1, Trim(TDBGrid0.Columns(1).Text), "No.", CompareMethod.Text) <> 1 And _
      InStr(1, Mid(TDBGrid0.Columns(1).Text, 7), "+", CompareMethod.Text) <> 1 And _
        InStr(1, Mid(TDBGrid0.Columns(1).Text, 7), "-", CompareMethod.Text) <> 1 Then
        If isNewRow = False Then
          Section_TDBGrid_Tankyori2(0)
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Derives single distances (column 2) from station names in the non-K format. Main stations
  ''' "No.n" are Tankyori apart, while "No.n  +x.xx" and offset rows "      +x.xx" lie x past the
  ''' last main station; other rows keep their typed distance. pTan tracks the position past the
  ''' last main station, p its sign (-1 after "No.-" names), and pNo the last main station's first
  ''' six characters.
  ''' </summary>
  Friend Sub Section_TDBGrid_Tankyori2(ByVal Bookmark As Integer)
    '===================================================================================================================
    '【自己設計単距離】

    Dim pBack As String
    Dim pTan As Single
    Dim q As Short
    Dim pNo2 As Short
    Dim p As Short         'Tankyoriの計算は原則として１測点位置より06/12/07　追記
    Dim pNo As String
    Dim qNo As Short

    If IsDBNull(Bookmark) Then Exit Sub
    If Bookmark < 0 Then Exit Sub

    p = 1
    pNo = ""

    ' For an existing row, one pass over every row rewrites each distance in DataArray and in the
    ' grid.
    If isNewRow = False Then

      '全ての単距離を再計算（非表示領域の移動にも対応）
      If TDBGrid0.EditActive And TDBGrid0.Col = 1 Then
        DataArray(1, Bookmark) = TDBGrid0.Columns(1).Text

      End If

      For q = 0 To TDBGrid0.RowCount - 1

        pBack = StrConv(Trim(DataArray(1, q)), VbStrConv.Narrow)

        '相対距離を入力した場合
        If VB.Left(Trim(pBack), 1) = "+" Or VB.Left(Trim(pBack), 1) = "-" Then

          '１測点目の相対距離は単距離になる
          If p = 1 Then

            ' An offset row after a non-negative main station gets the offset minus the position
            ' so far. With Tankyori 20, the rows "No.0", "+5.00", "No.1" get 0.00, then 5.00, then
            ' 20 - 5 = 15.00 at No.1.
            DataArray(2, q) = Format(Val(DataArray(1, q)) - pTan, "#0.00")
            TDBGrid0.Item(q, 2) = DataArray(2, q)

            pTan = pTan + Val(DataArray(2, q))

            ' The first row never has a distance.
            If q = 0 Then ' 06/12/07

              DataArray(2, q) = Format(0, "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)

            End If

            '引き続き相対距離を入力した場合
          Else

            '前の相対距離を単距離として採用
            If pTan > 0 Then
              ' When p is -1 (after a "No.-" station), the distance is the previous position minus
              ' this offset if that position is positive, else Tankyori minus the offset minus the
              ' position. The offset then becomes the new position.
              DataArray(2, q) = Format(pTan - Val(DataArray(1, q)), "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)

            Else 'ムコウ

              DataArray(2, q) = Format(Tankyori - Val(DataArray(1, q)) - pTan, "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)

            End If

            pTan = Val(Mid(DataArray(1, q), 7))

          End If

          '中間測点を入力した場合
        ElseIf InStr(1, pBack, "No.-", vbTextCompare) = 1 Then

          p = -1    '負の測点（-の後ろに数値がある）ではPを反転
          ' For "No.-n" with an offset from position 7, the distance is built from Tankyori, the
          ' offset and the previous position; the first row gets 0.00.
          If InStr(1, Mid(pBack, 7), "+", vbTextCompare) Or InStr(1, Mid(pBack, 7), "-", vbTextCompare) Then

            If InStr(1, pBack, "No.", vbTextCompare) = 1 Then

              pNo = Trim(VB.Left(DataArray(1, q), 6))

            End If

            If q <> 0 Then

              If pTan > 0 Then

                If p = -1 Then
                  DataArray(2, q) = Format(Tankyori - Val(Mid(DataArray(1, q), 7)) + pTan, "#0.00")
                  TDBGrid0.Item(q, 2) = DataArray(2, q)
                Else
                  DataArray(2, q) = Format(pTan - Val(Mid(DataArray(1, q), 7)), "#0.00")
                  TDBGrid0.Item(q, 2) = DataArray(2, q)
                End If

              Else 'ムコウ

                DataArray(2, q) = Format(Tankyori - Val(Mid(DataArray(1, q), 7)) - pTan, "#0.00")
                TDBGrid0.Item(q, 2) = DataArray(2, q)

              End If
            Else

              DataArray(2, q) = Format(0, "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)

            End If

            pTan = Val(Mid(DataArray(1, q), 7))

          ElseIf InStr(1, pBack, "No.", vbTextCompare) = 1 Then

            If q <> 0 Then
              '06/12/07　前　No.で空白の場合、２番目のゼロを通り越したので追記
              If Trim(VB.Left(DataArray(1, q), 6)) <> pNo And Not (InStr(1, Trim(DataArray(1, q)), "No.", vbTextCompare) = 1 And pTan <> 0) Then

                pTan = Tankyori + pTan

              End If
              DataArray(2, q) = Format(pTan, "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)
            Else
              DataArray(2, q) = Format(0, "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)
            End If

            pTan = 0
            pNo = Trim(VB.Left(DataArray(1, q), 6))

          Else
            pTan = pTan + Val(DataArray(2, q))

          End If

          If InStr(1, pBack, "No.0", vbTextCompare) = 1 And InStr(1, Mid(pBack, 7), "+", vbTextCompare) <> 1 And InStr(1, Mid(pBack, 7), "-", vbTextCompare) <> 1 Then
            p = 1
          End If

        ElseIf InStr(1, pBack, "No.", vbTextCompare) = 1 And (InStr(1, Mid(pBack, 5), "+", vbTextCompare) Or InStr(1, Mid(pBack, 5), "-", vbTextCompare)) Then

          ' Main station with an offset, such as "No.1  +5.00". Moving to a new main station
          ' shifts the position back by Tankyori, so after "No.0" the distance is 5 - (0 - 20) =
          ' 25.00, and after "No.1" it is 5.00.
          If InStr(1, pBack, "No.", vbTextCompare) = 1 Then

            If q <> 0 Then

              ' Crossing from "No.-0" to "No.0", or from any "No.-" station, only flips the sign
              ' of the position instead of subtracting Tankyori.
              If Trim(VB.Left(DataArray(1, q), 6)) = "No.0" And pNo = "No.-0" Then

                pTan = pTan * -1

              ElseIf VB.Left(pNo, 4) = "No.-" Then

                pTan = -pTan

              ElseIf Trim(VB.Left(DataArray(1, q), 6)) <> Trim(VB.Left(DataArray(1, q - 1), 6)) Then

                pTan = pTan - Tankyori

              End If

            End If
            pNo = Trim(VB.Left(DataArray(1, q), 6))

          End If

          If q <> 0 Then

            DataArray(2, q) = Format(Val(Mid(DataArray(1, q), 7)) - pTan, "#0.00")
            TDBGrid0.Item(q, 2) = DataArray(2, q)
            pTan = pTan + Val(DataArray(2, q))

          Else

            DataArray(2, q) = Format(0, "#0.00")
            TDBGrid0.Item(q, 2) = DataArray(2, q)
            pTan = Val(Mid(DataArray(1, q), 7))

          End If
          p = 1

        ElseIf InStr(1, pBack, "No.", vbTextCompare) = 1 Then

          ' A plain main station gets the rest of Tankyori after the last position, e.g. 20 - 5 =
          ' 15.00 after an offset of 5. Repeating the same station name gives the negated
          ' position, and the first row gets 0.00.
          DataArray(2, q) = Format(pTan, "#0.00")
          TDBGrid0.Item(q, 2) = DataArray(2, q)

          If q <> 0 Then

            If Trim(VB.Left(DataArray(1, q), 6)) = "No.0" Then

              ' A "No.0" directly after a "No.-" station with position 0 gets a full Tankyori.
              If Trim(VB.Left(DataArray(1, q - 1), 4)) = "No.-" And pTan = 0 Then

                DataArray(2, q) = Format(Tankyori, "#0.00")
                TDBGrid0.Item(q, 2) = DataArray(2, q)

              End If
            ElseIf Trim(VB.Left(DataArray(1, q), 6)) = Trim(VB.Left(DataArray(1, q - 1), 6)) Then

              DataArray(2, q) = Format(-pTan, "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)

            Else

              If InStr(1, Mid(pBack, 4), "-", vbTextCompare) <> 1 Then
                p = 1
              End If

              DataArray(2, q) = Format(Tankyori - (pTan * p), "#0.00")
              TDBGrid0.Item(q, 2) = DataArray(2, q)

            End If
          Else
            DataArray(2, q) = Format(0, "#0.00")
            TDBGrid0.Item(q, 2) = DataArray(2, q)

          End If

          ' A main station resets the position and the sign.
          pTan = 0
          p = 1
          pNo = Trim(VB.Left(DataArray(1, q), 6))

        Else

          ' Other rows keep their typed distance, reformatted. It is added to the position, or
          ' with p = -1 the position becomes the distance minus the position.
          If p = 1 Then
            pTan = pTan + Val(DataArray(2, q))
          Else
            pTan = Val(DataArray(2, q)) - pTan
          End If

          DataArray(2, q) = Format(Val(DataArray(2, q)), "#0.00")
          TDBGrid0.Item(q, 2) = DataArray(2, q)

        End If

      Next q

    Else

      ' For a new row, the nearest main station above it is found. Its name sets pNo, and a "No.-"
      ' name sets p to -1.
      For pNo2 = Bookmark - 1 To 0 Step -1

        If VB.Left(StrConv(Trim(DataArray(1, pNo2)), VbStrConv.Uppercase + VbStrConv.Narrow, 0), 3) = "NO." Then
          If InStr(1, DataArray(1, pNo2), "No.-", vbTextCompare) = 1 Then
            p = -1 '06/12/07
          End If

          pTan = 0

          pNo = Trim(VB.Left(DataArray(1, pNo2), 6))

          qNo = pNo2

          Exit For
        End If

      Next pNo2
      If pNo2 < 0 Then pNo2 = 0

      ' Rebuilds the position of the row above: offsets replace it and plain rows add their
      ' distance. When the loop ends, q equals Bookmark, so q - 1 below is the row directly above
      ' the new one.
      For q = pNo2 To Bookmark - 1

        If InStr(1, DataArray(1, q), "No.", vbTextCompare) = 1 Then

          If Trim(VB.Left(TDBGrid0.Columns(1).Value, 6)) <> Trim(VB.Left(DataArray(1, q), 6)) Then

            If InStr(1, Mid(DataArray(1, q), 7), "+", vbTextCompare) Or InStr(1, Mid(DataArray(1, q), 7), "-", vbTextCompare) Then
              pTan = Val(Mid(DataArray(1, q), 7))
            End If

          Else

            If InStr(1, Mid(DataArray(1, q), 7), "+", vbTextCompare) Or InStr(1, Mid(DataArray(1, q), 7), "-", vbTextCompare) Then
              pTan = Val(Mid(DataArray(1, q), 7))
            Else

              pTan = 0

            End If

          End If

        ElseIf VB.Left(DataArray(1, q), 1) = "+" Or VB.Left(DataArray(1, q), 1) = "-" Then

          pTan = Val(DataArray(1, q))

        Else

          pTan = pTan + Val(DataArray(2, q))

        End If

      Next q

      ' The new row's own name, read from the grid, then selects its distance through the same
      ' cases as the full pass.
      pBack = StrConv(Trim(TDBGrid0.Columns(1).Value), VbStrConv.Narrow)

      If VB.Left(pBack, 1) = "+" Or VB.Left(pBack, 1) = "-" Then

        If InStr(1, pNo, "No.-0", vbTextCompare) = 1 Then

          p = 1
        End If

        If p = 1 Then

          ' Example: after "No.1" at position 0, a new "+8.00" row gets 8.00.
          TDBGrid0.Columns(2).Value = Format(Val(TDBGrid0.Columns(1).Text) - pTan, "#0.00")
          DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

        Else

          TDBGrid0.Columns(2).Value = Format(Tankyori - Val(TDBGrid0.Columns(1).Text) - pTan, "#0.00")
          DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

        End If

        '中間測点を入力した場合
      ElseIf InStr(1, pBack, "No.-", vbTextCompare) = 1 Then

        p = -1    '負の測点（-の後ろに数値がある）ではPを反転

        If InStr(1, Mid(pBack, 7), "+", vbTextCompare) Or InStr(1, Mid(pBack, 7), "-", vbTextCompare) Then

          If InStr(1, pBack, "No.", vbTextCompare) = 1 Then

            If q <> 0 Then

              If Trim(VB.Left(TDBGrid0.Columns(1).Value, 6)) <> Trim(VB.Left(DataArray(1, q - 1), 6)) Then

                pTan = Tankyori + pTan

              End If
              TDBGrid0.Columns(2).Value = Format(pTan - Val(Mid(TDBGrid0.Columns(1).Text, 7)), "#0.00")
              DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

            Else

              TDBGrid0.Columns(2).Value = Format(0, "#0.00")
              DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

            End If

          End If

          pNo = Trim(VB.Left(TDBGrid0.Columns(1).Value, 6))

        Else
          If InStr(1, pBack, "No.", vbTextCompare) = 1 Then

            If q <> 0 Then

              If Trim(VB.Left(TDBGrid0.Columns(1).Value, 6)) <> Trim(VB.Left(DataArray(1, q - 1), 6)) Then

                pTan = Tankyori + pTan * p

              End If
              TDBGrid0.Columns(2).Value = Format(pTan, "#0.00")
              DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

            Else
              TDBGrid0.Columns(2).Value = Format(0, "#0.00")
              DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

            End If

            pNo = Trim(VB.Left(TDBGrid0.Columns(1).Value, 6))

          End If

        End If

      ElseIf Mid(pBack, 7, 1) = "+" Or Mid(pBack, 7, 1) = "-" Then

        p = 1

        If InStr(1, pBack, "No.", vbTextCompare) = 1 Then

          If InStr(1, Trim(VB.Left(DataArray(1, q - 1), 6)), "No.-", vbTextCompare) = 1 Then

            '06/12/07	無条件で Tankyoriを加えルので条件追加
            pTan = pTan + Tankyori

            TDBGrid0.Columns(2).Value = Format(Val(Mid(TDBGrid0.Columns(1).Text, 7)) + pTan, "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

          ElseIf Trim(VB.Left(TDBGrid0.Columns(1).Value, 6)) <> Trim(VB.Left(DataArray(1, DataArray.GetUpperBound(1)), 6)) Then

            pTan = Tankyori - pTan

            TDBGrid0.Columns(2).Value = Format(Val(Mid(TDBGrid0.Columns(1).Text, 7)) + pTan, "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

          ElseIf StrComp(Trim(VB.Left(TDBGrid0.Columns(1).Value, 6)), Trim(VB.Left(DataArray(1, DataArray.GetUpperBound(1)), 6)), CompareMethod.Text) = 0 Then

            TDBGrid0.Columns(2).Value = Format(Val(Mid(TDBGrid0.Columns(1).Text, 7)) - pTan, "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Value

          End If
        End If
        pNo = Trim(VB.Left(TDBGrid0.Columns(1).Value, 6))

      ElseIf InStr(1, pBack, "No.", vbTextCompare) = 1 Then

        p = 1

        If q <> 0 Then

          If InStr(1, Trim(VB.Left(DataArray(1, q - 1), 6)), "No.-", vbTextCompare) = 1 Then

            TDBGrid0.Columns(2).Value = Format(Tankyori + pTan, "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text
          ElseIf Trim(VB.Left(TDBGrid0.Columns(1).Value, 6)) = Trim(VB.Left(DataArray(1, q - 1), 6)) Then

            TDBGrid0.Columns(2).Value = Format(-pTan, "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

          Else

            TDBGrid0.Columns(2).Value = Format(Tankyori - pTan, "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

          End If

        Else

          TDBGrid0.Columns(2).Value = Format(Tankyori - pTan, "#0.00")
          DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

        End If

        pNo = Trim(VB.Left(TDBGrid0.Columns(1).Value, 6))

      End If

      If qNo <> 0 Then qNo = qNo - 1

    End If

    TDBGrid0.Refresh()

  End Sub


  ''' <summary>
  ''' In the K-style format, a distance is the absolute difference of chainages K * 1000 + meters
  ''' between a row and the row above. A row's K part is the nearest non-blank first five characters
  ''' at or above it, and a leading "-" negates the meters. "001K 020.00" then "     050.00" gives
  ''' 30.00; "001K 990.00" then "002K 010.00" gives 20.00.
  ''' </summary>
  Friend Sub Section_TDBGrid_Tankyori_K(ByVal Bookmark As Integer)
    '===================================================================================================================
    '【表形式単距離】

    Dim pTan As Single = 0
    Dim pTan2 As Single = 0
    Dim q As Short
    Dim p As Short
    Dim pTan_back As String = ""
    Dim pTan2_back As String = ""

    'ブックマークが無ければ単距離を計算せず終了
    If IsDBNull(Bookmark) Then Exit Sub
    ' Nothing is computed while the station cell is blank.
    If Len(Trim(TDBGrid0.Columns(1).Text)) = 0 Then Exit Sub

    If isNewRow = False Then

      ' A one-row table gets 0.00 on row 0.
      If Bookmark <= 0 And DataArray.GetLength(1) <= 1 Then

        DataArray(2, 0) = Format(0, "#0.00")
        TDBGrid0.Item(0, 2) = DataArray(2, 0)
        TDBGrid0.Refresh()
        Exit Sub

      End If

      ' When the edited row is the current one, the grid's text is copied into DataArray before
      ' distances are computed.
      If Bookmark = TDBGrid0.Bookmark Then
        DataArray(1, Bookmark) = TDBGrid0.Columns(1).Text
        TDBGrid0.Item(Bookmark, 1) = DataArray(1, Bookmark)
      End If

      ' Row 0 always has 0.00, and computing then starts at row 1.
      If Bookmark <= 0 Then

        DataArray(2, 0) = Format(0, "#0.00")
        TDBGrid0.Item(0, 2) = DataArray(2, 0)
        Bookmark = Bookmark + 1

      End If

      ' Both the edited row and the row below are recomputed, because the next row's distance also
      ' depends on the edited name. The loop stops at the end of the table.
      For p = Bookmark To Bookmark + 1

        If p = DataArray.GetLength(1) Then Exit For

        pTan = Val(Mid(DataArray(1, p), 6))
        pTan2 = Val(Mid(DataArray(1, p - 1), 6))

        ' The search starts at the row itself, so a row with its own K part uses it, and a blank
        ' prefix inherits the one above.
        For q = p To DataArray.GetLowerBound(1) Step -1

          If Len(Trim(VB.Left(DataArray(1, q), 5))) > 0 Then

            pTan_back = Trim(VB.Left(DataArray(1, q), 5))

            If VB.Left(pTan_back, 1) = "-" Then

              pTan = -pTan

            End If

            Exit For
          End If

        Next q

        For q = p - 1 To DataArray.GetLowerBound(1) Step -1

          If Len(Trim(VB.Left(DataArray(1, q), 5))) > 0 Then

            pTan2_back = Trim(VB.Left(DataArray(1, q), 5))

            If VB.Left(pTan2_back, 1) = "-" Then

              pTan2 = -pTan2

            End If

            Exit For

          End If

        Next q

        ' Val stops at "K", so "-01K" gives -1, and "-01K 005.00" becomes -1000 - 5 = -1005.
        pTan = Val(pTan_back) * 1000 + pTan
        pTan2 = Val(pTan2_back) * 1000 + pTan2

        DataArray(2, p) = Format(Math.Abs(pTan - pTan2), "#0.00")
        TDBGrid0.Item(p, 2) = DataArray(2, p)

      Next

    Else

      ' A new row is compared only with the row above. If its own first five characters are blank,
      ' it inherits that row's K part.
      If Bookmark <= 0 Then

        TDBGrid0.Columns(2).Value = Format(0, "#0.00")
        DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

        TDBGrid0.Refresh()

        Exit Sub

      End If
      pTan = Val(Mid(TDBGrid0.Columns(1).Value, 6))
      pTan2 = Val(Mid(DataArray(1, Bookmark - 1), 6))

      For q = Bookmark - 1 To DataArray.GetLowerBound(1) Step -1
        If Len(Trim(VB.Left(DataArray(1, q), 5))) > 0 Then
          pTan2_back = Trim(VB.Left(DataArray(1, q), 5))
          If VB.Left(pTan2_back, 1) = "-" Then
            pTan2 = -pTan2
          End If
          Exit For
        End If
      Next q

      If Len(Trim(VB.Left(TDBGrid0.Columns(1).Value, 5))) > 0 Then
        pTan_back = Trim(VB.Left(TDBGrid0.Columns(1).Value, 5))
      Else
        pTan_back = pTan2_back
      End If

      If VB.Left(pTan_back, 1) = "-" Then
        pTan = -pTan
      End If
      pTan = Val(pTan_back) * 1000 + pTan
      pTan2 = Val(pTan2_back) * 1000 + pTan2

      TDBGrid0.Columns(2).Value = Format(Math.Abs(pTan - pTan2), "#0.00")
      DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

    End If

    TDBGrid0.Refresh()


  End Sub

#End Region

#Region "終了時データベース更新"

  ''' <summary>
  ''' Validates every station, then rewrites this planMode's dat_Danmenseki and dat_Sokuten records
  ''' from the arrays. In dataMode 0, it copies the _tmp side tables back, and it records process
  ''' state. It returns False, with the offending cell opened for editing, when a name is blank or a
  ''' distance is blank or contains "-", and True after a full write.
  ''' </summary>
  Private Function Section_EndBtn_Click() As Boolean

    Dim p As Short
    Dim q As Short

    Dim strSQL As String          'SQL文
    Dim columnValue As String
    Dim RHead As String = ""

    Cursor.Current = Cursors.WaitCursor

    ' A pending edit or add-new row is committed first, so its validation runs and DataArray is
    ' current.
    If TDBGrid0.DataChanged = True Or TDBGrid0.AddNewMode <> AddNewModeEnum.NoAddNew Then
      TDBGrid0.Update()
      TDBGrid0.Refresh()
      System.Windows.Forms.Application.DoEvents()
    End If

    For p = 0 To DataArray.GetUpperBound(1)
      If Trim(DataArray(1, p)) = "" Then
        VB.MsgBox("測点名が空白です。確認して下さい。", MsgBoxStyle.Information, My.Application.Info.Title)
        ' Field-move mode is switched off, so that the station cell can be edited.
        If chkフィールド移動.Checked Then chkフィールド移動.Checked = False
        TDBGrid0.Col = 1
        TDBGrid0.Row = p
        TDBGrid0.EditActive = True
        Return False
      End If
      ' A distance containing "-" (shown red by FetchCellStyle) or a blank distance, including one
      ' blanked for being 0, stops the save.
      If InStr(DataArray(2, p), "-") <> 0 Or Trim(DataArray(2, p)) = "" Then
        VB.MsgBox("単距離の赤表示及び空白を再度確認して下さい。", MsgBoxStyle.Information, My.Application.Info.Title)
        If chkフィールド移動.Checked Then chkフィールド移動.Checked = False
        TDBGrid0.Col = 2
        TDBGrid0.Row = p
        TDBGrid0.EditActive = True
        Return False
      End If
    Next p

    Dim working_connectionString As String
    working_connectionString = makeConnDBStr("Tmp.ewj", GPath)

    Using cn = New OleDb.OleDbConnection(working_connectionString)
      cn.Open()

      'dat_Danmenseki
      strSQL = "DELETE dat_Danmenseki.*, dat_Danmenseki.bytSekkeijyotai From dat_Danmenseki" & _
               " WHERE (((dat_Danmenseki.bytSekkeijyotai)=" & planMode.ToString() & "));"
      ' Existing area records of this planMode are removed before reinsertion.
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        cmd.ExecuteNonQuery()
      End Using

      ' Each non-empty area cell becomes one record. lngJyunban comes from column 0, intKosyuID
      ' and the soil ID from caption column q - 4, and the area and MaeData go in as parameters.
      For p = 0 To DataArray.GetUpperBound(1)

        For q = 4 To DataArray.GetUpperBound(0)
          If DataArray(q, p) <> "" Then
            strSQL = _
              "INSERT INTO dat_Danmenseki" & _
              " ( bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData )" & _
              " SELECT DISTINCTROW " & planMode.ToString() & "," & DataArray(0, p) & "," & CaptArray(1, q - 4) & "," & CaptArray(0, q - 4) & ", ?, ?;"
            Using cmd = New OleDb.OleDbCommand(strSQL, cn)
              cmd.Parameters.AddWithValue("@strDanmenseki", If(DataArray(q, p), ""))
              cmd.Parameters.AddWithValue("@strMaeData", If(MaeData(q - 4, p), ""))
              cmd.ExecuteNonQuery()
            End Using
          End If

        Next q
      Next p

      'dat_Sokuten
      strSQL = "DELETE dat_Sokuten.*, dat_Sokuten.bytSekkeijyotai From dat_Sokuten" & _
               " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode.ToString() & "));"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        cmd.ExecuteNonQuery()
      End Using

      ' K-style format: rows shown with a blank prefix get the last full prefix back (the text up
      ' to one character past K). "     050.00" after "001K 020.00" is saved as "001K 050.00", and
      ' DataArray itself is rewritten.
      If dataMode = 1 And intSokuKeisiki = 1 Then

        For p = 0 To DataArray.GetUpperBound(1)

          If InStr(DataArray(1, p), "K") <> 0 Then

            RHead = Mid(DataArray(1, p), 1, InStr(DataArray(1, p), "K") + 1)

          Else

            DataArray(1, p) = RHead & Trim(DataArray(1, p))

          End If
          ' A radius of "-" or blank is saved as 0.
          If DataArray(3, p) = "-" Or DataArray(3, p) = "" Then

            columnValue = "0"

          Else

            columnValue = DataArray(3, p)

          End If

          ' 標準単距離
          strSQL = "INSERT INTO dat_Sokuten" & _
                   " ( bytSekkeijyotai, lngJyunban, strSokutenmei, strTankyo, intHankei, strKosyumei )" & _
                   " SELECT DISTINCTROW " & planMode.ToString() & ", " & _
                          DataArray(0, p) & ", ?, ?, " & columnValue & ", ?;"
          Using cmd = New OleDb.OleDbCommand(strSQL, cn)
            cmd.Parameters.AddWithValue("@strSokutenmei", If(DataArray(1, p), ""))
            cmd.Parameters.AddWithValue("@strTankyo", If(DataArray(2, p), ""))
            cmd.Parameters.AddWithValue("@strKosyumei", If(NameArray(0, p), ""))
            cmd.ExecuteNonQuery()
          End Using
        Next p

      Else

        For p = 0 To DataArray.GetUpperBound(1)

          ' Non-K format: a "No." row sets RHead to its first word, e.g. "No.3" from "No.3
          ' +5.00". Other plain names are trimmed. Offset rows get RHead, padded to six
          ' characters, in front, so "      + 5.00" after "No.3" is saved as "No.3  + 5.00" and
          ' DataArray keeps that form.
          If InStr(1, Trim(DataArray(1, p)), "No.", vbTextCompare) = 1 Then

            RHead = DataArray(1, p)
            RHead = RHead.Split(CChar(" "))(0).Trim

          ElseIf InStr(1, Trim(DataArray(1, p)), "No.", vbTextCompare) <> 1 And InStr(1, Trim(DataArray(1, p)), "+", vbTextCompare) <> 1 And InStr(1, Trim(DataArray(1, p)), "-", vbTextCompare) <> 1 Then

            DataArray(1, p) = Trim(DataArray(1, p))

          ElseIf InStr(1, Trim(DataArray(1, p)), "+", vbTextCompare) <> 1 Then

            If Len(RHead) < 7 Then

              DataArray(1, p) = RHead & Space(6 - Len(RHead)) & Trim(DataArray(1, p))

            End If

          ElseIf InStr(1, Trim(DataArray(1, p)), "-", vbTextCompare) <> 1 Then

            If Len(RHead) < 7 Then

              DataArray(1, p) = RHead & Space(6 - Len(RHead)) & Trim(DataArray(1, p))

            End If

          End If


          If DataArray(3, p) = "-" Or DataArray(3, p) = "" Then
            columnValue = "0"
          Else
            columnValue = DataArray(3, p)
          End If

          ' 標準単距離
          strSQL = "INSERT INTO dat_Sokuten" & _
                   " ( bytSekkeijyotai, lngJyunban, strSokutenmei, strTankyo, intHankei, strKosyumei )" & _
                   " SELECT DISTINCTROW " & planMode.ToString() & ", " & _
                          DataArray(0, p) & ", ?, ?, " & columnValue & ", ?;"
          Using cmd = New OleDb.OleDbCommand(strSQL, cn)
            cmd.Parameters.AddWithValue("@strSokutenmei", If(DataArray(1, p), ""))
            cmd.Parameters.AddWithValue("@strTankyo", If(DataArray(2, p), ""))
            cmd.Parameters.AddWithValue("@strKosyumei", If(NameArray(0, p), ""))
            cmd.ExecuteNonQuery()
          End Using
        Next p

      End If
      '現在の状態が全開の場合
      If dataMode = 0 Then

        'dat_MoridoRyo
        strSQL = "DELETE dat_MoridoRyo.bytSekkeijyotai, dat_MoridoRyo.*"
        strSQL = strSQL + " From dat_MoridoRyo"
        strSQL = strSQL + " WHERE (((dat_MoridoRyo.bytSekkeijyotai)=" & planMode & "));"
        Using cmd = New OleDb.OleDbCommand(strSQL, cn)
          cmd.ExecuteNonQuery()
        End Using

        ' The _tmp copy, including any renumbering from station inserts, replaces this plan's
        ' dat_MoridoRyo records; dat_Henshin is handled the same way below.
        strSQL = "INSERT INTO dat_MoridoRyo"
        strSQL = strSQL + " SELECT dat_MoridoRyo_tmp.*"
        strSQL = strSQL + " From dat_MoridoRyo_tmp"
        strSQL = strSQL + " WHERE (((dat_MoridoRyo_tmp.bytSekkeijyotai)=" & planMode & "));"
        Using cmd = New OleDb.OleDbCommand(strSQL, cn)
          cmd.ExecuteNonQuery()
        End Using

        'dat_Henshin
        strSQL = "DELETE dat_Henshin.bytSekkeijyotai, dat_Henshin.*"
        strSQL = strSQL + " From dat_Henshin"
        strSQL = strSQL + " WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode & "));"
        Using cmd = New OleDb.OleDbCommand(strSQL, cn)
          cmd.ExecuteNonQuery()
        End Using

        strSQL = "INSERT INTO dat_Henshin"
        strSQL = strSQL + " SELECT dat_Henshin_tmp.*"
        strSQL = strSQL + " From dat_Henshin_tmp"
        strSQL = strSQL + " WHERE (((dat_Henshin_tmp.bytSekkeijyotai)=" & planMode & "));"
        Using cmd = New OleDb.OleDbCommand(strSQL, cn)
          cmd.ExecuteNonQuery()
        End Using

      End If

      'データがある場合
      strSQL = "SELECT dat_Danmenseki.* From dat_Danmenseki WHERE (((dat_Danmenseki.bytSekkeijyotai)=" & planMode.ToString() & "));"
      Using cmd = New OleDb.OleDbCommand(strSQL, cn)
        ' Only when both tables now hold records for this plan is setProcState called: with 5 and
        ' 6 in dataMode 0, or with 24 in dataMode 1, each with the value 1.
        If cmd.ExecuteReader().HasRows = True Then
          strSQL = "SELECT dat_Sokuten.* From dat_Sokuten WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode.ToString() & "));"
          Using cmd2 = New OleDb.OleDbCommand(strSQL, cn)
            If cmd2.ExecuteReader().HasRows = True Then
              Select Case dataMode
                Case 0

                  setProcState(planMode, 5, 1)
                  setProcState(planMode, 6, 1)

                Case 1
                  setProcState(planMode, 24, 1)

              End Select
            End If
          End Using
        End If
      End Using

    End Using

    Return True

  End Function

  ''' <summary>
  ''' Validates and normalises cells in the non-K format. A station entry is either a main station
  ''' ("No.n", optionally "No.n+x") or an offset ("+x" or "-x"). Both are rewritten into fixed
  ''' columns, so the distance routine can read the offset from position 7.
  ''' </summary>
  Private Sub Section_TDBGrid_BeforeColUpdate_R2(ByRef e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs)
    Dim pTan As Single
    Dim pBack As String
    Dim Tankyoriback As String
    Dim pTanSum As Single
    Dim pTanback As Single
    Dim q, p As Short
    Dim pNo As Integer = 0
    Dim pCol(9) As String

    '↓相対距離の型チェック -------------------------

    'もし、1行目（Bookmark=0）の時は最終行の単距離を参照する
    Select Case e.ColIndex
      '測点の入力可能ブロック-------------------------------------------------- (測点)
      Case 1
        Select Case isNewRow
          Case False
            If IsDBNull(TDBGrid0.Bookmark) Then Exit Sub
            ' pTan becomes the position of the row above: either its offset, or the sum of
            ' distances since the last main station. pNo is the edited row.
            pNo = TDBGrid0.Bookmark

            If pNo = 0 Then
              pBack = StrConv(Trim(TDBGrid0.Columns(e.ColIndex).Text), VbStrConv.Narrow)
            Else
              pBack = StrConv(Trim(DataArray(1, pNo - 1)), VbStrConv.Narrow)
            End If

            If VB.Left(pBack, 1) = "+" Or VB.Left(pBack, 1) = "-" Then    '数値に正負許可 +010101 又は -010101 の様に

              pTan = Val(pBack)
            ElseIf InStr(1, pBack, "NO.", vbTextCompare) <> 1 Then

              ' The loop leaves q at the last "No." row above, or at -1 when there is none, so the
              ' sum starts at the row after it.
              For q = pNo - 1 To 0 Step -1
                '空白NO.だけは自己単距離計算を可能にする
                If VB.Left(StrConv(Trim(DataArray(1, q)), VbStrConv.Uppercase + VbStrConv.Narrow, 0), 3) = "NO." Then Exit For
              Next


              pTanSum = 0

              For p = q + 1 To pNo - 1

                pTan = pTan + Val(DataArray(2, p))

              Next p
            Else

              If Trim(VB.Left(DataArray(1, pNo), 6)) <> Trim(VB.Left(pBack, 6)) Then
                pTan = 0
              Else
                pTan = pTan + Val(Mid(TDBGrid0.Columns(1).Text, 7))
              End If
            End If

            '============================================================
            If pNo = 0 Then
              pBack = StrConv(Trim(DataArray(1, 0)), VbStrConv.Narrow)
            Else
              pBack = StrConv(Trim(TDBGrid0.Columns(e.ColIndex).Text), VbStrConv.Narrow)

            End If

          Case True

            pBack = StrConv(Trim(DataArray(1, DataArray.GetUpperBound(1))), VbStrConv.Narrow)
            If VB.Left(pBack, 1) = "+" Or VB.Left(pBack, 1) = "-" Then

              pTan = Val(pBack)

            Else
              pTan = 0

            End If

        End Select

        ' Offsets are rewritten to 12 characters with the sign at position 7. "+5" becomes six
        ' spaces and "+ 5.00", "-3" becomes six spaces and "- 3.00", "+12.5" becomes six spaces
        ' and "+12.50", and "-12" becomes six spaces and "-12.00".
        If VB.Left(Trim(TDBGrid0.Columns(1).Text), 1) = "+" Or VB.Left(Trim(TDBGrid0.Columns(1).Text), 1) = "-" Then

          Tankyoriback = Format(Val(TDBGrid0.Columns(1).Text), "#0.00")
          pTanback = Val(Tankyoriback)
          If pTanback <= -10 Then
            TDBGrid0.Columns(1).Text = Space(6) & Trim(Tankyoriback)
            DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
          ElseIf pTanback > -10 And pTanback < 0 Then
            TDBGrid0.Columns(1).Text = Space(6) & VB.Left(Trim(TDBGrid0.Columns(1).Text), 1) & Space(1) & Trim(Mid(Tankyoriback, 2))
            DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
          ElseIf pTanback >= 0 And pTanback < 10 Then
            TDBGrid0.Columns(1).Value = Space(6) & VB.Left(Trim(TDBGrid0.Columns(1).Text), 1) & Space(1) & Trim(Tankyoriback)
            DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Value
          ElseIf pTanback >= 10 Then
            TDBGrid0.Columns(1).Text = Space(6) & VB.Left(Trim(TDBGrid0.Columns(1).Text), 1) & Trim(Tankyoriback)
            DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
          End If
        Else
          ' For entries that are not offsets, pTanback is 0 on row 0 and Tankyori elsewhere, so
          ' the check below never finds them over Tankyori.
          If pNo = 0 Then
            pTanback = 0

          Else

            pTanback = Tankyori

          End If

        End If

        Application.DoEvents()

        If pTanback - pTan >= 0 Then
          ' On a new row, an offset smaller than the offset in the last row is rejected.
          If isNewRow Then
            pNo = DataArray.GetUpperBound(1)
            pBack = StrConv(TDBGrid0.Columns(1).Text, VbStrConv.Narrow)
            If VB.Left(pBack, 1) = "+" Or VB.Left(pBack, 1) = "-" Then
              If Val(DataArray(1, pNo)) > Val(pBack) Then

                VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
                e.Cancel = True
                Exit Sub
              End If
            End If
          End If

          ' An offset past Tankyori needs confirmation. On Yes, distances are recalculated at once
          ' and the remaining formatting is skipped.
          If pTanback > Tankyori Then
            If VB.MsgBoxResult.Yes = VB.MsgBox("標準単距離の設定数値を超えています。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
              Section_TDBGrid_Tankyori2(pNo)
              TDBGrid0.Refresh()
              TDBGrid0.Col = 1

            Else
              e.Cancel = True
            End If
            TDBGrid0.Focus()
            Exit Sub
          End If
        End If

        ' Any case or width of the "No." prefix is rewritten as "No.".
        If InStr(1, StrConv(Trim(TDBGrid0.Columns(1).Text), VbStrConv.Uppercase + VbStrConv.Narrow), "NO.", vbTextCompare) = 1 Then

          TDBGrid0.Columns(1).Text = "No." & Mid(Trim(TDBGrid0.Columns(1).Text), 4)
          DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text

        End If

        ' "No.n+x" is rebuilt as the name padded to six characters, the sign and the offset, with
        ' a space inserted for offsets below 10: "No.3+5" becomes "No.3  + 5.00". A name part
        ' longer than six characters, or a plain "No." name longer than six, is rejected.
        If InStr(1, Trim(TDBGrid0.Columns(1).Text), "No.", vbTextCompare) = 1 Then
          If InStr(1, Mid(TDBGrid0.Columns(1).Value, 5), "+", vbTextCompare) Then
            Tankyoriback = Trim(VB.Left(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "+", CompareMethod.Text) + 3))
            If Len(VB.Left(Tankyoriback, 7)) <= 6 Then
              TDBGrid0.Columns(1).Text = Tankyoriback & Space(6 - Len(VB.Left(Tankyoriback, 7))) & "+" & Format(Val(Mid(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "+", CompareMethod.Text) + 5)), "#0.00")
              DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
            Else
              VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub
            End If
            If CSng(Val(Mid(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "+", CompareMethod.Text) + 5))) < 10 Then
              TDBGrid0.Columns(1).Text = Mid(TDBGrid0.Columns(1).Text, 1, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "+", CompareMethod.Text) + 4) & Space(1) & Mid(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "+", CompareMethod.Text) + 5)
              DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
            End If
          ElseIf InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "-", vbTextCompare) Then
            Tankyoriback = Trim(VB.Left(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "-", CompareMethod.Text) + 3))
            If Len(VB.Left(Tankyoriback, 7)) <= 6 Then
              TDBGrid0.Columns(1).Text = Tankyoriback & Space(6 - Len(VB.Left(Tankyoriback, 7))) & "-" & Format(Val(Mid(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "-", CompareMethod.Text) + 5)), "#0.00")
              DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text

            Else
              VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub
            End If

            If CSng(Val(Mid(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "-", CompareMethod.Text) + 5))) < 10 Then
              TDBGrid0.Columns(1).Text = Mid(TDBGrid0.Columns(1).Text, 1, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "-", CompareMethod.Text) + 4) & Space(1) & Mid(TDBGrid0.Columns(1).Text, InStr(1, Mid(TDBGrid0.Columns(1).Text, 5), "-", CompareMethod.Text) + 5)
              DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
            End If
          Else

            If Len(VB.Left(TDBGrid0.Columns(1).Text, 7)) > 6 Then
              VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True
              Exit Sub
            End If
          End If

        End If

        DataArray(1, TDBGrid0.Bookmark) = TDBGrid0.Columns(1).Text
        If isNewRow = False Then
          Section_TDBGrid_Tankyori2(TDBGrid0.Bookmark)
        Else
          Section_TDBGrid_Tankyori2(TDBGrid0.Bookmark)
        End If

        '------------------- (単距離)
      Case 2

        ' Distance edits must be numeric, and values above Tankyori need confirmation.
        If TDBGrid0.Columns(e.ColIndex).DataChanged Then

          If isInputNumeric(TDBGrid0.Columns(e.ColIndex).Text) = False Then
            VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
            TDBGrid0.Focus()
            e.Cancel = True
            Exit Sub
          End If

          If Val(TDBGrid0.Columns(e.ColIndex).Text) > Tankyori Then

            If VB.MsgBoxResult.No = VB.MsgBox("標準単距離の設定数値を超えています。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then

              e.Cancel = True

              TDBGrid0.Focus()

              Exit Sub
            End If
          End If

          pTanSum = 0

          ' pNo becomes the next main station below the edited row, or the end of the table when
          ' there is none.
          If isNewRow Then
            pNo = DataArray.GetLength(1)
          Else
            If IsDBNull(TDBGrid0.Bookmark) Then Exit Sub

            For pNo = TDBGrid0.Bookmark + 1 To DataArray.GetLength(1) - 1
              If StrComp(VB.Left(DataArray(1, pNo), 3), "No.", CompareMethod.Text) = 0 Then Exit For
            Next

          End If

          '後行の測点距離調整　05/08/25

          If Trim(VB.Left(TDBGrid0.Columns(1).Text, 1)) <> "+" And Trim(VB.Left(TDBGrid0.Columns(1).Text, 1)) <> "-" Then

            ' 跨ぎが無い場合も先行の測点跨ぎを計算するよう修正　06/10/28
            For q = TDBGrid0.Bookmark To 0 Step -1
              If Trim(VB.Left(DataArray(1, q), 3)) = "No." Then Exit For
            Next q

            ' For a row that is not an offset, the distances from the previous main station up to
            ' the next one are summed, using the grid value for the edited row. With Tankyori 20,
            ' the distances 8.00 and an edited 15.00 between "No.1" and "No.2" sum to 23, which
            ' needs confirmation.
            For p = q + 1 To pNo - 1
              If p = TDBGrid0.Bookmark Then
                pTanSum = pTanSum + Val(TDBGrid0.Columns(2).Text)
              Else
                pTanSum = pTanSum + Val(DataArray(2, p))
              End If
            Next p
          End If

          ' The question is asked only when the entry alone did not already trigger the first
          ' prompt.
          If pTanSum > Tankyori Then
            If Val(TDBGrid0.Columns(e.ColIndex).Text) <= Tankyori Then
              If VB.MsgBoxResult.No = VB.MsgBox("標準単距離の設定数値を超えています。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
                e.Cancel = True

                TDBGrid0.Focus()

                Exit Sub
              Else
                TDBGrid0.Focus()
              End If
            End If
          End If

          If dataMode = 1 And intSokuKeisiki = 1 Then

            TDBGrid0.Columns(2).Text = Format(Val(TDBGrid0.Columns(e.ColIndex).Text), "#0.00")
            DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text
          Else
            ' Outside the K format, a distance of 100 or more is rejected.
            If Val(TDBGrid0.Columns(e.ColIndex).Text) >= 100 Then

              VB.MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True

              Exit Sub

            Else

              TDBGrid0.Columns(2).Text = Format(Val(TDBGrid0.Columns(e.ColIndex).Text), "#0.00")
              DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text

            End If

          End If

        End If

        DataArray(2, TDBGrid0.Bookmark) = TDBGrid0.Columns(2).Text
        ' A zero distance is stored blank.
        If Val(DataArray(2, TDBGrid0.Bookmark)) = 0 Then DataArray(2, TDBGrid0.Bookmark) = ""

        '------------------------ (曲線半径)
      Case 3

        If isInputNumeric(TDBGrid0.Columns(e.ColIndex).Text) = False Then
          VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
          TDBGrid0.Focus()
          e.Cancel = True

          Exit Sub
        End If

        If Math.Abs(Val(TDBGrid0.Columns(e.ColIndex).Text)) > 100 Then
          VB.MsgBox("曲線半径が、範囲外です。", MsgBoxStyle.Information, My.Application.Info.Title)
          TDBGrid0.Focus()
          e.Cancel = True

          Exit Sub

        End If

        DataArray(3, TDBGrid0.Bookmark) = TDBGrid0.Columns(3).Text

      ' Area columns follow the same rules as in the K format: zero becomes blank, absolute values
      ' of 1,000,000 or more are rejected, and the decimals come from strSeido.
      Case Is > 3

        If isInputNumeric(TDBGrid0.Columns(e.ColIndex).Text) = False Then
          VB.MsgBox("入力データに誤りがあります。", MsgBoxStyle.Information, My.Application.Info.Title)
          e.Cancel = True

          Exit Sub

        End If

        'データが入力されていたら2桁以内の小数点に補正
        If TDBGrid0.Columns(e.ColIndex).Text <> "" Then

          If Val(TDBGrid0.Columns(e.ColIndex).Text) = 0 Then

            TDBGrid0.Columns(e.ColIndex).Text = ""
            DataArray(e.ColIndex, TDBGrid0.Bookmark) = TDBGrid0.Columns(e.ColIndex).Text

          Else
            If Val(TDBGrid0.Columns(e.ColIndex).Text) >= 1000000 Then

              VB.MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True

              Exit Sub
            ElseIf Val(TDBGrid0.Columns(e.ColIndex).Text) <= -1000000 Then

              VB.MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Information, My.Application.Info.Title)
              TDBGrid0.Focus()
              e.Cancel = True

              Exit Sub
            Else

              If Val(CaptArray(2, CInt(e.ColIndex - 4))) = 2 Then '小数点以下の桁数は2
                TDBGrid0.Columns(e.ColIndex).Text = Format(Val(TDBGrid0.Columns(e.ColIndex).Text), "#0.00")
                DataArray(e.ColIndex, TDBGrid0.Bookmark) = TDBGrid0.Columns(e.ColIndex).Text
              Else
                TDBGrid0.Columns(e.ColIndex).Text = Format(Val(TDBGrid0.Columns(e.ColIndex).Text), "#0.0")
                DataArray(e.ColIndex, TDBGrid0.Bookmark) = TDBGrid0.Columns(e.ColIndex).Text
              End If

            End If

          End If
        End If

        DataArray(e.ColIndex, TDBGrid0.Bookmark) = TDBGrid0.Columns(e.ColIndex).Text

    End Select
    '↑相対距離の型チェック ---------------------------------------------

  End Sub


  ''' <summary>
  ''' With Enter set to move down, Enter on the last row ends the edit and jumps to row 0 of the
  ''' next column, so entry runs column by column. e.Handled keeps the grid from processing the key
  ''' itself.
  ''' </summary>
  Private Sub TDBGrid0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TDBGrid0.KeyPress

    If e.KeyChar = Chr(Keys.Enter) Then

      If TDBGrid0.DirectionAfterEnter = DirectionAfterEnterEnum.MoveDown Then
        If TDBGrid0.Row = TDBGrid0.RowCount - 1 Then

          TDBGrid0.EditActive = False
          TDBGrid0.Row = 0
          TDBGrid0.Col += 1
          e.Handled = True

        End If

      End If
    End If

  End Sub

#End Region

End Class
