' Provides shared helpers for a Windows Forms app: turning a six-digit Japanese-era date into a
' Western-calendar string using the era start year stored in mst_Nengou, formatting dates in the
' Japanese calendar, limiting which keys text boxes accept, and filling and selecting combo boxes.
' gb_SetHandler attaches the KeyPress filters and the zero-padding Validated handler to a box
' according to a Con_Enum_Control_Ptn value. gb_MakeComboBox fills a box with gb_ComboItem
' entries, either fixed or read from System.ewj or SysConf320.ewj, and gb_SetComboItem later
' selects an entry by its Number. Each database routine builds its connection string with
' makeConnDBStr and GPath and opens its own connection. MentMaster applies four fixed updates to
' master tables.
Option Explicit On

Imports System.Globalization

Imports System.Data.OleDb

Module sdmCommon3

#Region "和暦関連"

    ''' <summary>
    ''' 「yy/MM/dd」形式の日付から「/」を除いた6桁の日付を返すメソッド
    ''' </summary>
    Public Function gbChengeDate(wkDate As String) As String
        ' Takes characters 1-2, 4-5 and 7-8, so whatever sits at positions 3 and 6 is dropped:
        ' "24/03/15" gives "240315". A shorter input yields shorter pieces, because Mid returns
        ' only what is available.
        Return Mid(wkDate, 1, 2) & Mid(wkDate, 4, 2) & Mid(wkDate, 7, 2)
    End Function

    ''' <summary>
    ''' 日付を和暦（元号付き）の文字列に整形するメソッド
    ''' </summary>
    Public Function gbFormatDate(wkDate As DateTime) As String
        ' A new culture object is built on each call, so changing its calendar does not touch the
        ' thread's current culture.
        Dim wkCulture As New CultureInfo("ja-JP")
        ' With the Japanese calendar in place, "gg" in the format prints the era name and "y"
        ' prints the year counted within that era instead of the Gregorian year.
        wkCulture.DateTimeFormat.Calendar = New JapaneseCalendar()
        Return wkDate.ToString("ggy年MM月dd日", wkCulture)
    End Function

    ''' <summary>
    ''' 和暦を⇔西暦に切り替えるメソッド
    ''' </summary>
    ''' <param name="wkDate">切替対象として渡される年月日</param>
    ''' <param name="wkMODE">0 = 6桁和暦→8桁西暦 / 1 = 6桁和暦→8桁「/」付き西暦  / 2 = 6桁和暦→7桁「経過日数付き」西暦</param>
    ''' <param name="wkID">mst_Nengouテーブルの主キー</param>
    ''' <returns>戻り値として返された年月日</returns>
    ''' <remarks></remarks>
    Public Function gbfncGetSeireki(wkDate As String, wkMODE As Integer, wkID As Integer) As String
        '【引数】wkDate：切替対象として渡される年月日
        '      wkMODE：0 = 6桁和暦→8桁西暦 / 1 = 6桁和暦→8桁「/」付き西暦
        '              2 = 6桁和暦→7桁「経過日数付き」西暦
        '      wkID：mst_Nengouテーブルの主キー
        '【戻値】戻り値として返された年月日
        Dim wkHizuke As String = ""           '日付
        ' Holds the era's start year as text; the year arithmetic below relies on VB converting
        ' this string to a number when it is added to a Double.
        Dim wkYear As String = ""             '結果として表示させる年
        Dim cmConn As New OleDbConnection() '接続オブジェクト
        Dim cmCmd As OleDbCommand = New OleDbCommand()  'データベース操作
        Dim cmAdapter As OleDbDataAdapter = New OleDbDataAdapter()

        ' The connection is opened before the length check, so it is also opened for input that is
        ' then rejected.
        cmConn = New OleDbConnection(makeConnDBStr("System.ewj", GPath)) 'プロジェクトフォルダのSystem.ewjに接続
        cmConn.Open()
        Try
        cmCmd = cmConn.CreateCommand()

        ' Empty is the result for every path that does not reach the final assignment, including
        ' input whose trimmed length is not six.
        gbfncGetSeireki = ""

        '引数が6桁なら処理を始める
        If Len(Trim(wkDate)) = 6 Then
            Dim wkSQL As String = ""
            Dim cmDR As OleDbDataReader

            wkSQL = ""
            wkSQL = wkSQL & "SELECT *" & vbCr
            wkSQL = wkSQL & "FROM" & vbCr
            wkSQL = wkSQL & "    mst_Nengou" & vbCr
            wkSQL = wkSQL & "WHERE" & vbCr
            ' wkID is an Integer, so it is written into the SQL text as plain digits.
            wkSQL = wkSQL & "    intNengouNum = " & wkID & vbCr

            cmCmd.CommandText = wkSQL
            ' If no mst_Nengou row has this intNengouNum, wkHizuke stays "" and the function
            ' returns "".
            cmDR = cmCmd.ExecuteReader(CommandBehavior.SingleResult)
            If cmDR.HasRows = True Then
                cmDR.Read()
                Select Case wkMODE
                    Case 0
                        '6桁和暦→8桁西暦
                        '年：Mid(wkDate,1,2) 月：Mid(wkDate,3,2) 日：Mid(wkDate,5,2)
                        wkYear = Mid(cmDR("dtmNengouStart").ToString, 1, 4)
                        ' The first year of an era is its start year, hence the -1. With a
                        ' start-year text of "1989" and wkDate "050312": 5 + 1989 - 1 = 1993, and
                        ' Format "00" gives "1993", so the result is "1993年03月12日". "00" pads only
                        ' results below 10. CDbl throws if the first two characters are not
                        ' numeric.
                        wkHizuke = Format((CDbl(Mid(wkDate, 1, 2)) + wkYear - 1), "00") & "年"
                        wkHizuke = wkHizuke & Mid(wkDate, 3, 2) & "月" & Mid(wkDate, 5, 2) & "日"
                    Case 1
                        '6桁和暦→8桁「/」付き西暦
                        '年：Mid(wkDate,1,2) 月：Mid(wkDate,3,2) 日：Mid(wkDate,5,2)
                        wkYear = Mid(cmDR("dtmNengouStart").ToString, 1, 4)
                        ' Uses the same year arithmetic, so the same example gives "1993/03/12".
                        wkHizuke = Format((CDbl(Mid(wkDate, 1, 2)) + wkYear - 1), "00") & "/"
                        wkHizuke = wkHizuke & Mid(wkDate, 3, 2) & "/" & Mid(wkDate, 5, 2)
                    Case 2
                        '6桁和暦→7桁「経過日数付き」西暦
                        '年：Mid(wkDate,1,2) 月：Mid(wkDate,3,4)
                        wkYear = Mid(cmDR("dtmNengouStart").ToString, 1, 4)
                        ' Uses the same year, then appends characters 3 to 6 of wkDate unchanged,
                        ' so "050312" gives "19930312".
                        wkHizuke = Format((CDbl(Mid(wkDate, 1, 2)) + wkYear - 1), "00")
                        wkHizuke = wkHizuke + Mid(wkDate, 3, 4)
                    Case Else
                        ' Any mode other than 0, 1 or 2 returns "" even when the era row exists.
                        wkHizuke = ""
                End Select
            End If
            cmDR.Close()
            cmConn.Close()
            cmConn.Dispose()

            gbfncGetSeireki = wkHizuke
        Else
            ' Reached when the trimmed input is not six characters long; no query runs and the
            ' result stays "".
            cmConn.Close()
            cmConn.Dispose()
        End If
        Finally
            ' Runs on every path, including when the query or CDbl throws. The exception is not
            ' caught and reaches the caller, but the connection is still released.
            cmConn.Dispose()
        End Try
    End Function

#End Region

#Region "テキストボックス関連"

    ''' <summary>
    ''' テキストボックスの入力制御を設定するメソッド
    ''' </summary>
    Public Sub gb_SetHandler(ByRef wkObj As Object, ByVal wkType As Con_Enum_Control_Ptn, ByVal wkMaxLength As Integer)
        ' CType throws InvalidCastException when wkObj is not a TextBox.
        Dim wkTextBox As TextBox = CType(wkObj, TextBox)

        ' Every pattern sets the IME mode and MaxLength; the Zero patterns also use MaxLength as
        ' the padding width. Handlers are added and never removed, so a second call for the same
        ' box attaches each handler again. Any value outside the listed cases leaves the box
        ' untouched.
        Select Case wkType
            Case Con_Enum_Control_Ptn.Text_Japanese_On
                wkTextBox.ImeMode = ImeMode.On
                wkTextBox.MaxLength = wkMaxLength
            Case Con_Enum_Control_Ptn.Text_Japanese_Off
                wkTextBox.ImeMode = ImeMode.Off
                wkTextBox.MaxLength = wkMaxLength
            Case Con_Enum_Control_Ptn.Text_Code_An
                ' Disable keeps the user from turning the IME on, while Off only starts it off;
                ' the code patterns therefore receive single-byte keystrokes for their filters.
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressAlphaNum
            Case Con_Enum_Control_Ptn.Text_Code_An_Zero
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressAlphaNum
                ' The Zero patterns also pad the text with leading zeros once the value is
                ' validated when focus leaves the box.
                AddHandler wkTextBox.Validated, AddressOf gbtxt_CODE_N_ZERO_Validated
            Case Con_Enum_Control_Ptn.Text_Code_An2
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressAlphaKigouNum
            Case Con_Enum_Control_Ptn.Text_Code_An2_Zero
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressAlphaKigouNum
                AddHandler wkTextBox.Validated, AddressOf gbtxt_CODE_N_ZERO_Validated
            Case Con_Enum_Control_Ptn.Text_Code_N
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressNumOnly
            Case Con_Enum_Control_Ptn.Text_Code_N_Zero
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressNumOnly
                AddHandler wkTextBox.Validated, AddressOf gbtxt_CODE_N_ZERO_Validated
            Case Con_Enum_Control_Ptn.Text_Code_N_Mai
                wkTextBox.ImeMode = ImeMode.Disable
                wkTextBox.MaxLength = wkMaxLength
                AddHandler wkTextBox.KeyPress, AddressOf gbKeyPressNum_Mai
        End Select
    End Sub

    ''' <summary>
    ''' 数字のみ入力可能
    ''' </summary>
    Friend Sub gbKeyPressNumOnly(ByVal wkSender As Object, ByVal e As KeyPressEventArgs)
        ' Setting Handled keeps the TextBox from inserting the character. Anything outside 0-9 is
        ' rejected unless it is Backspace or Enter, or Ctrl is held down, which lets Ctrl
        ' shortcuts through.
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            If e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> ControlChars.Cr AndAlso (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 入力確定時に桁数まで前ゼロを埋める
    ''' </summary>
    Friend Sub gbtxt_CODE_N_ZERO_Validated(ByVal wkSender As Object, ByVal e As EventArgs)
        ' Casts the sender, so this handler works only when attached to a TextBox.
        Dim wkTextBox As TextBox = CType(wkSender, TextBox)
        ' Uses the box's MaxLength as the width: with MaxLength 5, "12" becomes "00012".
        wkTextBox.Text = gb_ZeroPress(wkTextBox.Text, wkTextBox.MaxLength)
    End Sub

    ''' <summary>
    ''' 指定桁数まで前ゼロを埋めた文字列を返す（空文字の場合は空文字）
    ''' </summary>
    Public Function gb_ZeroPress(ByVal wkStr As String, ByVal wkKeta As Integer) As String
        ' Trimming first makes a blank-only entry count as empty and keeps spaces out of the
        ' padded result.
        wkStr = Trim(wkStr)
        If wkStr = "" Then
            gb_ZeroPress = ""
        Else
            ' Prepends wkKeta zeros and keeps the rightmost wkKeta characters: "12" with width 5
            ' gives "0000012", then "00012". Input longer than the width loses characters on the
            ' left: "123456" with width 4 gives "3456".
            gb_ZeroPress = Right(StrDup(wkKeta, "0") & wkStr, wkKeta)
        End If
    End Function

    ''' <summary>
    ''' 英数字と「*」「?」のみ入力可能
    ''' </summary>
    Friend Sub gbKeyPressAlphaKigouNum(ByVal wkSender As Object, ByVal e As KeyPressEventArgs)
        ' The checks go from digits to upper-case and then lower-case ASCII letters. Only a
        ' character outside all three ranges reaches the last test, where *, ?, Backspace, Enter
        ' or a held Ctrl key keeps it. Full-width letters and digits fall outside these ranges and
        ' are rejected.
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            If e.KeyChar < "A"c OrElse e.KeyChar > "Z"c Then
                If e.KeyChar < "a"c OrElse e.KeyChar > "z"c Then
                    If e.KeyChar <> "*"c AndAlso e.KeyChar <> "?"c AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> ControlChars.Cr AndAlso (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 英数字のみ入力可能
    ''' </summary>
    Friend Sub gbKeyPressAlphaNum(ByVal wkSender As Object, ByVal e As KeyPressEventArgs)
        ' Uses the same nested range checks as gbKeyPressAlphaKigouNum, but without the * and ?
        ' exceptions.
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            If e.KeyChar < "A"c OrElse e.KeyChar > "Z"c Then
                If e.KeyChar < "a"c OrElse e.KeyChar > "z"c Then
                    If e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> ControlChars.Cr AndAlso (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 数字と「-」「.」のみ入力可能
    ''' </summary>
    Friend Sub gbKeyPressNum_Mai(ByVal wkSender As Object, ByVal e As KeyPressEventArgs)
        ' Accepts - and . in addition to digits. The key filter does not check where or how often
        ' they appear in the value.
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            If e.KeyChar <> "-"c AndAlso e.KeyChar <> "."c AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> ControlChars.Cr AndAlso (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                e.Handled = True
            End If
        End If
    End Sub

#End Region

#Region "コンボボックス関連"
    ''' <summary>
    ''' コンボボックス用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Structure gb_ComboItem
        ''' <summary>
        ''' Shown as the item's label through ToString.
        ''' </summary>
        Public Text As String
        ''' <summary>
        ''' The key that gb_SetComboItem compares against when selecting an item.
        ''' </summary>
        Public Number As Integer
        ''' <summary>
        ''' ComboBox shows each object's ToString result, so this override makes the list display
        ''' Text.
        ''' </summary>
        Overrides Function ToString() As String
            Return Text
        End Function
        Sub New(ByVal S As String, ByVal I As Integer)
            Text = S
            Number = I
        End Sub
    End Structure

    ''' <summary>
    ''' These values match the Numbers given to the two 形式 entries in gb_MakeComboBox.
    ''' </summary>
    Friend Const conKeisikiKawa As Integer = 1 '形式: 距離標で作成
    Friend Const conKeisikiSyokiti As Integer = 2 '形式: 測点番号で作成

    ''' <summary>
    ''' コンボボックスの識別子
    ''' </summary>
    Public Enum Con_Enum_ComboBox_Identifier As Integer
        元号 = 1
        道路種別 = 2
        形式 = 3
        設計種別 = 4
        河川種別 = 5
        自治体種別 = 6
        土質流用優先方式 = 7
        道路種別_MSTDOURO = 8
        移動場所 = 9
    End Enum

    ''' <summary>
    ''' テキストボックスの入力パターン
    ''' </summary>
    Public Enum Con_Enum_Control_Ptn As Integer
        ''' <summary>
        ''' The tens digit groups the patterns: 1x only sets IME mode, 2x allows alphanumerics, and
        ''' 3x allows digits. 21, 23 and 31 add zero padding on Validated.
        ''' </summary>
        Text_Japanese_On = 10
        Text_Japanese_Off = 11
        Text_Code_An = 20
        Text_Code_An_Zero = 21
        Text_Code_An2 = 22
        Text_Code_An2_Zero = 23
        Text_Code_N = 30
        Text_Code_N_Zero = 31
        Text_Code_N_Mai = 32
    End Enum

    ''' <summary>
    ''' コンボボックスに項目を設定するメソッド
    ''' </summary>
    Public Sub gb_MakeComboBox(ByVal wkComb As ComboBox, ByVal wkKbn As Con_Enum_ComboBox_Identifier)
        Dim cmConn As New OleDbConnection() '接続オブジェクト
        Dim cmAdapter As OleDbDataAdapter = New OleDbDataAdapter()
        Dim cmCmdDummy As OleDbCommand = New OleDbCommand()

        ' Clearing first means a repeated call replaces the list instead of appending to it. An
        ' identifier without a case leaves the box empty.
        wkComb.Items.Clear()

        Dim cmDR As OleDbDataReader
        Dim wkSQL As String

        Select Case wkKbn
            ' Each era item's Number is its intNengouNum, the key that gbfncGetSeireki takes as
            ' wkID, so a selected item's Number can be passed straight to it.
            Case Con_Enum_ComboBox_Identifier.元号
                Try
                    cmConn = New OleDbConnection(makeConnDBStr("System.ewj", GPath))
                    cmConn.Open()
                    Dim cmCmd As OleDbCommand = cmConn.CreateCommand()
                    wkSQL = ""
                    wkSQL = wkSQL & "SELECT * FROM mst_Nengou ORDER BY intNengouNum" & vbCr
                    cmCmd.CommandText = wkSQL
                    cmDR = cmCmd.ExecuteReader(CommandBehavior.SingleResult)
                    While cmDR.Read()
                        ' CInt throws on a null or non-numeric key. The empty Catch then swallows
                        ' the error and keeps the items added so far.
                        wkComb.Items.Add(New gb_ComboItem(cmDR("strNengouName").ToString, CInt(cmDR("intNengouNum"))))
                    End While
                    cmDR.Close()
                    cmConn.Close()
                    cmConn.Dispose()
                Catch ex As Exception
                Finally
                    cmConn.Dispose()
                End Try

            ' Errors in the database cases are caught and discarded, so a missing file or table
            ' leaves the box empty or partly filled with no message.
            Case Con_Enum_ComboBox_Identifier.道路種別
                Try
                    cmConn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
                    cmConn.Open()
                    Dim cmCmd As OleDbCommand = cmConn.CreateCommand()
                    wkSQL = ""
                    ' Ordering by bytHyoujiJyun makes the list follow the table's display order,
                    ' not the key order.
                    wkSQL = wkSQL & "SELECT * FROM mst_RosenKubun ORDER BY bytHyoujiJyun" & vbCr
                    cmCmd.CommandText = wkSQL
                    cmDR = cmCmd.ExecuteReader(CommandBehavior.SingleResult)
                    If cmDR.HasRows = True Then
                        While cmDR.Read()
                            wkComb.Items.Add(New gb_ComboItem(cmDR("strRoadKubunName").ToString, CInt(cmDR("bytRoadKubun"))))
                        End While
                        cmDR.Close()
                    End If
                    cmConn.Close()
                    cmConn.Dispose()
                Catch ex As Exception
                End Try

            ' Numbers 1 and 2 equal conKeisikiKawa and conKeisikiSyokiti.
            Case Con_Enum_ComboBox_Identifier.形式
                wkComb.Items.Add(New gb_ComboItem("距離標で作成", 1))
                wkComb.Items.Add(New gb_ComboItem("測点番号で作成", 2))

            Case Con_Enum_ComboBox_Identifier.設計種別
                wkComb.Items.Add(New gb_ComboItem("実施", 1))
                wkComb.Items.Add(New gb_ComboItem("全体", 2))
                wkComb.Items.Add(New gb_ComboItem("概略", 3))

            Case Con_Enum_ComboBox_Identifier.河川種別
                wkComb.Items.Add(New gb_ComboItem("一級河川", 1))
                wkComb.Items.Add(New gb_ComboItem("二級河川", 2))
                wkComb.Items.Add(New gb_ComboItem("準用河川", 3))

            Case Con_Enum_ComboBox_Identifier.自治体種別
                Try
                    cmConn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
                    cmConn.Open()
                    Dim cmCmd As OleDbCommand = cmConn.CreateCommand()
                    wkSQL = ""
                    wkSQL = wkSQL & "SELECT * FROM mst_CityKubun ORDER BY bytHyoujiJyun" & vbCr
                    cmCmd.CommandText = wkSQL
                    cmDR = cmCmd.ExecuteReader(CommandBehavior.SingleResult)
                    While cmDR.Read()
                        wkComb.Items.Add(New gb_ComboItem(cmDR("strCityKubunName").ToString, CInt(cmDR("bytCityKubun"))))
                    End While
                    cmDR.Close()
                    cmConn.Close()
                    cmConn.Dispose()
                Catch ex As Exception
                End Try

            ' These Numbers start at 0, unlike most of the fixed lists here.
            Case Con_Enum_ComboBox_Identifier.土質流用優先方式
                wkComb.Items.Add(New gb_ComboItem("経済性優先順位", 0))
                wkComb.Items.Add(New gb_ComboItem("ﾕｰｻﾞｰ優先順位", 1))

            ' Runs the same query and column mapping as the 道路種別 case, so both identifiers produce
            ' identical lists.
            Case Con_Enum_ComboBox_Identifier.道路種別_MSTDOURO
                Try
                    cmConn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
                    cmConn.Open()
                    Dim cmCmd As OleDbCommand = cmConn.CreateCommand()
                    wkSQL = ""
                    wkSQL = wkSQL & "SELECT * FROM mst_RosenKubun ORDER BY bytHyoujiJyun" & vbCr
                    cmCmd.CommandText = wkSQL
                    cmDR = cmCmd.ExecuteReader(CommandBehavior.SingleResult)
                    If cmDR.HasRows = True Then
                        While cmDR.Read()
                            wkComb.Items.Add(New gb_ComboItem(cmDR("strRoadKubunName").ToString, CInt(cmDR("bytRoadKubun"))))
                        End While
                        cmDR.Close()
                    End If
                    cmConn.Close()
                    cmConn.Dispose()
                Catch ex As Exception
                End Try

            ' The two entries are numbered 0 and 1.
            Case Con_Enum_ComboBox_Identifier.移動場所
                wkComb.Items.Add(New gb_ComboItem("上", 0))
                wkComb.Items.Add(New gb_ComboItem("下", 1))

        End Select
    End Sub

    ''' <summary>
    ''' 値に一致する項目をコンボボックスで選択するメソッド
    ''' </summary>
    Public Sub gb_SetComboItem(ByVal wkComb As ComboBox, ByVal wkVal As Integer)
        Dim i As Integer
        ' Scans in list order and selects the first item whose Number equals wkVal. If nothing
        ' matches, the current selection is left as it is. CType throws if an item checked before
        ' a match is not a gb_ComboItem.
        For i = 0 To wkComb.Items.Count - 1
            If CType(wkComb.Items(i), gb_ComboItem).Number = wkVal Then
                wkComb.SelectedIndex = i
                Return
            End If
        Next
    End Sub
#End Region

#Region "マスタメンテ用　（データ数値化後使用しない予定）"
    ''' <summary>
    ''' Applies four fixed UPDATE statements to SysConf320.ewj on one connection.
    ''' </summary>
    Public Sub MentMaster()
        Dim mySql As String = ""
        Dim wkjMSTPath As String = makeConnDBStr("SysConf320.ewj", GPath)

        ' Using closes the connection even when an update throws; the exception itself is not
        ' caught and reaches the caller.
        Using cmConn As New OleDbConnection(wkjMSTPath)
            '接続オブジェクト
            cmConn.Open()

            ' This and the next statement swap the name and auxiliary text between the SEQ 95 /
            ' intKosyuID 37 row and the SEQ 94 / intKosyuID 38 row. Each WHERE clause requires the
            ' values from before the swap, so running MentMaster again matches no rows and changes
            ' nothing.
            mySql = "UPDATE mst_Honkouji SET mst_Honkouji.strKosyuName = ""盛土部法面整形（締固め有り）"", mst_Honkouji.strKosyuHojyo = ""ＢＨ築立"" "
            mySql = mySql & "WHERE (((mst_Honkouji.strKosyuName)=""盛土部法面整形（締固め無し）"") AND ((mst_Honkouji.strKosyuHojyo)=""ＢＨ削取"") AND ((mst_Honkouji.SEQ)=95) AND ((mst_Honkouji.intKosyuID)=37));"
            Using cmCmd As OleDbCommand = New OleDbCommand(mySql, cmConn)
                cmCmd.ExecuteNonQuery()
            End Using

            mySql = "UPDATE mst_Honkouji SET mst_Honkouji.strKosyuName = ""盛土部法面整形（締固め無し）"", mst_Honkouji.strKosyuHojyo = ""ＢＨ削取"" "
            mySql = mySql & "WHERE (((mst_Honkouji.strKosyuName)=""盛土部法面整形（締固め有り）"") AND ((mst_Honkouji.strKosyuHojyo)=""ＢＨ築立"") AND ((mst_Honkouji.SEQ)=94) AND ((mst_Honkouji.intKosyuID)=38));"
            Using cmCmd As OleDbCommand = New OleDbCommand(mySql, cmConn)
                cmCmd.ExecuteNonQuery()
            End Using

            ' This and the next statement swap strKosyuShort2 between intKosyuID 9 and 283. Each
            ' one filters on a different ID, so the second statement cannot undo the first.
            mySql = "UPDATE mst_Kosyu SET mst_Kosyu.strKosyuShort2 = ""BR障害無"""
            mySql = mySql & " WHERE (((mst_Kosyu.strKosyuShort2)=""BR障害有"") AND ((mst_Kosyu.intKosyuID)=9));"
            Using cmCmd As OleDbCommand = New OleDbCommand(mySql, cmConn)
                cmCmd.ExecuteNonQuery()
            End Using

            mySql = "UPDATE mst_Kosyu SET mst_Kosyu.strKosyuShort2 = ""BR障害有"""
            mySql = mySql & " WHERE (((mst_Kosyu.strKosyuShort2)=""BR障害無"") AND ((mst_Kosyu.intKosyuID)=283));"
            Using cmCmd As OleDbCommand = New OleDbCommand(mySql, cmConn)
                cmCmd.ExecuteNonQuery()
            End Using

            cmConn.Close()
        End Using

    End Sub
#End Region

End Module
