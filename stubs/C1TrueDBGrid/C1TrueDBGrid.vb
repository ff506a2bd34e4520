' Stand-in for the ComponentOne TrueDBGrid control: a grid built on a DataGridView (virtual mode) over a DataTable.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.C1.Win.C1TrueDBGrid

    ''' <summary>
    ''' Rows live in a DataTable: the bound one (SetDataBinding, DataSource with a DataTable or
    ''' DataView), or the grid's own one when SetDataBinding is called without a source (AddRows,
    ''' AddRow, Rows). Row numbers are positions in that table, and Bookmark equals Row. The
    ''' DataGridView inside only shows the rows and takes the user's typing; edits pass through
    ''' BeforeColUpdate, where Columns(i).Text and Value hold the typed value, before they are stored.
    ''' With AllowAddNew an empty row is shown below the data (AddNewMode = AddNewCurrent there).
    ''' PropBag, Images, PrintInfo and PreviewInfo are kept and not interpreted.
    ''' </summary>
    Public Class C1TrueDBGrid
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Event RowColChange As EventHandler(Of RowColChangeEventArgs)
        Public Event BeforeColUpdate As EventHandler(Of BeforeColUpdateEventArgs)
        Public Event AfterColUpdate As EventHandler(Of ColEventArgs)
        Public Event BeforeColEdit As EventHandler(Of BeforeColEditEventArgs)
        Public Event ColEdit As EventHandler(Of ColEventArgs)
        Public Event AfterColEdit As EventHandler(Of ColEventArgs)
        Public Event AfterUpdate As EventHandler
        Public Event FetchCellStyle As EventHandler(Of FetchCellStyleEventArgs)
        Public Event FetchRowStyle As EventHandler(Of FetchRowStyleEventArgs)
        Public Event FetchCellTips As EventHandler(Of FetchCellTipsEventArgs)
        Public Event HeadClick As EventHandler(Of ColEventArgs)
        Public Event LeftColChange As EventHandler(Of SplitEventArgs)
        Public Event SplitChange As EventHandler

        Private ReadOnly view As GridView
        Private ReadOnly captionBar As New Label With {.Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter, .Visible = False}
        Public ReadOnly Columns As C1DataColumnCollection
        Public ReadOnly Splits As SplitCollection
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)

        ' Settings kept as given.
        Public PropBag As String
        Public ReadOnly Images As New List(Of Image)
        Public ReadOnly PrintInfo As New PrintInfo
        Public ReadOnly PreviewInfo As New PrintPreviewWinSettings
        ''' <summary>
        ''' These flags are only stored and nothing in this class reads them. A header click here
        ''' only raises HeadClick, and the view's columns are created NotSortable. In the library
        ''' grid, AllowSort lets a header click sort the column and AllowColMove lets the user drag
        ''' columns to new places; neither happens in this stub.
        ''' </summary>
        Public AllowColMove, AllowColSelect, AllowDrag, AllowFilter, AllowRowSelect, AllowSort As Boolean
        ''' <summary>
        ''' AllowDelete is never read. The view is made with AllowUserToDeleteRows False, so the
        ''' user cannot delete a row from the keyboard and only a call to Delete removes one. In the
        ''' library grid, AllowDelete lets the user delete rows with the Delete key.
        ''' </summary>
        Public AllowDelete, AllowUpdateOnBlur, ScrollTrack, TabAcrossSplits, WrapCellPointer As Boolean
        Public AllowArrows As Boolean = True
        ''' <summary>
        ''' EmptyRows and ExtendRightColumn are kept but never applied. The area below the last row
        ''' stays blank, and the last column keeps its own width. In the library grid, EmptyRows
        ''' fills that area with empty rows and ExtendRightColumn widens the last column to the
        ''' grid's right edge.
        ''' </summary>
        Public EmptyRows, ExtendRightColumn, FetchRowStyles, UseCompatibleTextRendering As Boolean
        ''' <summary>
        ''' AllowRowSizing is never read, and the view is made with AllowUserToResizeRows False, so
        ''' rows keep RowHeight. The library grid lets the user drag row borders to resize rows
        ''' unless this is set to none.
        ''' </summary>
        Public AllowRowSizing As RowSizingEnum
        Public FlatStyle As FlatModeEnum
        ''' <summary>
        ''' MultiSelect is never read. The view is made with MultiSelect False, and nothing in this
        ''' class adds to SelectedRows, so SelectedRows stays empty. In the library grid, clicks on
        ''' the record selectors select rows into SelectedRows when MultiSelect allows it.
        ''' </summary>
        Public MultiSelect As MultiSelectEnum
        Public ExposeCellMode As ExposeCellModeEnum
        Public CellTips As CellTipEnum
        Public CellTipsDelay As Integer
        Public GroupByCaption As String = ""
        Public Caption As String = ""
        Public CaptionHeight As Integer
        Public DirectionAfterEnter As DirectionAfterEnterEnum = DirectionAfterEnterEnum.MoveRight
        Public ReadOnly RowDivider As New GridLines
        Public ReadOnly VScrollBar As New GridScrollBar
        Public ReadOnly SelectedRows As New SelectedIndexCollection
        Public ReadOnly SelectedCols As New SelectedIndexCollection

        ' Styles: the whole grid, headings, alternate rows, the current row.
        Public ReadOnly Style As New Style
        Public ReadOnly HeadingStyle As New Style
        Public ReadOnly EvenRowStyle As New Style
        Public ReadOnly OddRowStyle As New Style
        Public ReadOnly HighLightRowStyle As New Style With {.BackColor = SystemColors.Highlight, .ForeColor = SystemColors.HighlightText}

        Private _allowAddNew, _allowUpdate As Boolean
        Private _alternatingRows, _recordSelectors, _columnHeaders As Boolean
        Private _rowHeight As Integer = 16
        Friend DefColWidth As Integer = 80
        Private _marquee As MarqueeEnum = MarqueeEnum.HighlightRow

        ' The rows: table and view; rowList caches the rows in grid order.
        Private table As DataTable
        Private source As DataView
        Private boundSource As Object
        Private bound As Boolean
        Private rowList As List(Of DataRow)
        Private keySerial As Integer

        ' Current cell, and the state of an edit being stored.
        Private curRow, curCol As Integer
        Private rowDirty As Boolean
        Friend pendingColumn As C1DataColumn
        Private pendingValue As Object
        Private commitCancelled As Boolean
        Friend EditingColumn As C1DataColumn

        ' Showing: suspend depth, a queued refresh, and depth of events raised from the view.
        Private suspendDepth As Integer
        Private syncQueued, syncing, quiet As Boolean
        Private eventDepth As Integer
        Private lastLeftCol As Integer = -1
        Private wantLeftCol As Integer = -1
        Private editBox As Control
        Private keyRaised As Boolean
        Private editDirty As Boolean

        Public Sub New()
            view = New GridView(Me)
            Columns = New C1DataColumnCollection(Me)
            Splits = New SplitCollection(Me)
            _recordSelectors = True
            _columnHeaders = True
            _allowUpdate = True
            With view
                .Dock = DockStyle.Fill
                .BorderStyle = BorderStyle.None
                .VirtualMode = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AutoGenerateColumns = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .EnableHeadersVisualStyles = False
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ShowCellToolTips = False
                .RowTemplate.Height = _rowHeight
            End With
            AddHandler view.CellValueNeeded, AddressOf View_CellValueNeeded
            AddHandler view.CellValuePushed, AddressOf View_CellValuePushed
            AddHandler view.CellBeginEdit, AddressOf View_CellBeginEdit
            AddHandler view.CellEndEdit, AddressOf View_CellEndEdit
            AddHandler view.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler view.CellFormatting, AddressOf View_CellFormatting
            AddHandler view.CellPainting, AddressOf View_CellPainting
            AddHandler view.CellToolTipTextNeeded, AddressOf View_CellToolTipTextNeeded
            AddHandler view.ColumnHeaderMouseClick, AddressOf View_ColumnHeaderMouseClick
            AddHandler view.EditingControlShowing, AddressOf View_EditingControlShowing
            AddHandler view.Scroll, AddressOf View_Scroll
            AddHandler view.Click, Sub(s, e) OnClick(e)
            AddHandler view.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler view.KeyPress, AddressOf View_KeyPress
            AddHandler view.KeyDown, AddressOf View_KeyDown
            AddHandler view.GotFocus, Sub(s, e) OnGotFocus(e)
            Controls.Add(view)
            Controls.Add(captionBar)
            Dim s0 As Split = Splits(0)
            SetDataBinding()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

#Region "Settings that change the view"
        Public Property AllowAddNew() As Boolean
            Get
                Return _allowAddNew
            End Get
            Set(ByVal value As Boolean)
                _allowAddNew = value
                LayoutChanged()
            End Set
        End Property

        Public Property AllowUpdate() As Boolean
            Get
                Return _allowUpdate
            End Get
            Set(ByVal value As Boolean)
                _allowUpdate = value
                LayoutChanged()
            End Set
        End Property

        Public Property AlternatingRows() As Boolean
            Get
                Return _alternatingRows
            End Get
            Set(ByVal value As Boolean)
                _alternatingRows = value
                LayoutChanged()
            End Set
        End Property

        Public Property RecordSelectors() As Boolean
            Get
                Return _recordSelectors
            End Get
            Set(ByVal value As Boolean)
                _recordSelectors = value
                LayoutChanged()
            End Set
        End Property

        Public Property ColumnHeaders() As Boolean
            Get
                Return _columnHeaders
            End Get
            Set(ByVal value As Boolean)
                _columnHeaders = value
                LayoutChanged()
            End Set
        End Property

        Public Property RowHeight() As Integer
            Get
                Return _rowHeight
            End Get
            Set(ByVal value As Integer)
                _rowHeight = value
                LayoutChanged()
            End Set
        End Property

        ''' <summary>Sets the marquee of every split.</summary>
        Public Property MarqueeStyle() As MarqueeEnum
            Get
                Return _marquee
            End Get
            Set(ByVal value As MarqueeEnum)
                _marquee = value
                For i As Integer = 0 To Splits.Count - 1
                    Splits(i).MarqueeStyle = value
                Next
            End Set
        End Property
#End Region

#Region "Binding and rows"
        ''' <summary>Unbinds: the grid keeps its columns and holds its own, empty, rows.</summary>
        Public Sub SetDataBinding()
            Dim t As New DataTable
            For Each c As C1DataColumn In Columns
                keySerial += 1
                c.Key = "c" & keySerial.ToString()
                t.Columns.Add(c.Key, GetType(Object))
            Next
            boundSource = Nothing
            bound = False
            Attach(t, t.DefaultView)
        End Sub

        Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
            SetDataBinding(dataSource, dataMember, False)
        End Sub

        ''' <summary>Binds to a DataTable, DataView or a DataSet's table. Columns of the same field keep
        ''' their settings.</summary>
        Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String, ByVal holdFields As Boolean)
            ' holdFields is ignored in this stub. Columns whose DataField matches a table column
            ' always keep their settings, and every other table column gets a fresh column,
            ' whatever is passed. In the library grid, True keeps the grid's current column layout
            ' instead of rebuilding it from the source.
            Dim v As DataView = Nothing
            If TypeOf dataSource Is DataView Then
                v = DirectCast(dataSource, DataView)
            ElseIf TypeOf dataSource Is DataTable Then
                v = DirectCast(dataSource, DataTable).DefaultView
            ElseIf TypeOf dataSource Is DataSet Then
                Dim ds As DataSet = DirectCast(dataSource, DataSet)
                v = If(String.IsNullOrEmpty(dataMember), ds.Tables(0), ds.Tables(dataMember)).DefaultView
            End If
            ' Any other kind of source, such as a List or a BindingSource, leaves the grid unbound
            ' over an empty table of its own. The library grid binds to any IList or IBindingList
            ' source and shows its items.
            If v Is Nothing Then
                SetDataBinding()
                Return
            End If
            Dim old As New List(Of C1DataColumn)(Columns.List)
            Columns.List.Clear()
            For Each dc As DataColumn In v.Table.Columns
                Dim c As C1DataColumn = old.Find(Function(x) String.Compare(x.DataField, dc.ColumnName, True) = 0)
                If c Is Nothing Then
                    c = New C1DataColumn(dc.ColumnName, dc.DataType)
                    c.DataField = dc.ColumnName
                End If
                c.Owner = Me
                c.Key = dc.ColumnName
                Columns.List.Add(c)
            Next
            boundSource = dataSource
            bound = True
            Attach(v.Table, v)
        End Sub

        Public Property DataSource() As Object
            Get
                Return boundSource
            End Get
            Set(ByVal value As Object)
                SetDataBinding(value, "", True)
            End Set
        End Property

        Private Sub Attach(ByVal t As DataTable, ByVal v As DataView)
            If table IsNot Nothing Then
                RemoveHandler table.RowChanged, AddressOf Table_Changed
                RemoveHandler table.RowDeleted, AddressOf Table_Changed
                RemoveHandler table.TableCleared, AddressOf Table_Cleared
            End If
            table = t
            source = v
            rowList = Nothing
            AddHandler table.RowChanged, AddressOf Table_Changed
            AddHandler table.RowDeleted, AddressOf Table_Changed
            AddHandler table.TableCleared, AddressOf Table_Cleared
            If curRow >= RowCount Then curRow = 0
            rowDirty = False
            LayoutChanged()
        End Sub

        Friend ReadOnly Property IsBound() As Boolean
            Get
                Return bound
            End Get
        End Property

        Private Sub Table_Changed(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
            If e.Action = DataRowAction.Change Then
                If view.IsHandleCreated Then view.Invalidate()
            Else
                rowList = Nothing
                LayoutChanged()
            End If
        End Sub

        Private Sub Table_Cleared(ByVal sender As Object, ByVal e As DataTableClearEventArgs)
            rowList = Nothing
            LayoutChanged()
        End Sub

        ' Rows in grid order: the view's order when it sorts or filters, else the table's.
        Private Function RowsInOrder() As List(Of DataRow)
            If rowList Is Nothing Then
                Dim l As New List(Of DataRow)
                If source.Sort <> "" OrElse source.RowFilter <> "" Then
                    For Each rv As DataRowView In source
                        l.Add(rv.Row)
                    Next
                Else
                    For Each r As DataRow In table.Rows
                        If r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached Then l.Add(r)
                    Next
                End If
                rowList = l
            End If
            Return rowList
        End Function

        ''' <summary>The rows of the table behind the grid.</summary>
        Public ReadOnly Property Rows() As DataRowCollection
            Get
                Return table.Rows
            End Get
        End Property

        Public Function NewRow() As DataRow
            Return table.NewRow()
        End Function

        ''' <summary>Number of data rows (the add-new row not counted).</summary>
        Public ReadOnly Property RowCount() As Integer
            Get
                Return RowsInOrder().Count
            End Get
        End Property

        Public Sub AddRows(ByVal count As Integer)
            For i As Integer = 1 To count
                table.Rows.Add(table.NewRow())
            Next
        End Sub

        ''' <summary>Adds a row whose first column holds text.</summary>
        Public Sub AddRow(ByVal text As String)
            Dim r As DataRow = table.NewRow()
            If Columns.Count > 0 AndAlso table.Columns.Contains(Columns(0).Key) Then Store(r, Columns(0).Key, text)
            table.Rows.Add(r)
        End Sub

        ''' <summary>Removes the current row.</summary>
        Public Sub Delete()
            If curRow < 0 OrElse curRow >= RowCount Then Return
            Dim r As DataRow = RowsInOrder()(curRow)
            If bound Then r.Delete() Else table.Rows.Remove(r)
            If curRow >= RowCount Then curRow = Math.Max(0, RowCount - 1)
        End Sub

        Public Sub SuspendBinding()
            suspendDepth += 1
        End Sub

        Public Sub ResumeBinding()
            If suspendDepth > 0 Then suspendDepth -= 1
            LayoutChanged()
        End Sub
#End Region

#Region "Cell values"
        Private Function ValueAt(ByVal row As Integer, ByVal c As C1DataColumn) As Object
            Dim l As List(Of DataRow) = RowsInOrder()
            If row < 0 OrElse row >= l.Count OrElse Not table.Columns.Contains(c.Key) Then Return DBNull.Value
            Return l(row)(c.Key)
        End Function

        Private Sub SetValueAt(ByVal row As Integer, ByVal c As C1DataColumn, ByVal value As Object)
            Dim l As List(Of DataRow) = RowsInOrder()
            If row < 0 OrElse row >= l.Count OrElse Not table.Columns.Contains(c.Key) Then Return
            Store(l(row), c.Key, value)
        End Sub

        ' A value the column's type cannot take (e.g. "" in a number column) is stored as null.
        Private Sub Store(ByVal r As DataRow, ByVal key As String, ByVal value As Object)
            If value Is Nothing Then value = DBNull.Value
            Try
                r(key) = value
            Catch ex As Exception
                r(key) = DBNull.Value
            End Try
        End Sub

        Private Function ColumnOf(ByVal col As Object) As C1DataColumn
            If TypeOf col Is String Then Return Columns(CStr(col))
            Return Columns(CInt(col))
        End Function

        ''' <summary>The value in a row (0 = first data row) and a column given by index or name.</summary>
        Default Public Property Item(ByVal row As Integer, ByVal col As Object) As Object
            Get
                Return ValueAt(row, ColumnOf(col))
            End Get
            Set(ByVal value As Object)
                SetValueAt(row, ColumnOf(col), value)
            End Set
        End Property

        ' Value of a column in the current row; while it is edited or BeforeColUpdate runs, the typed value.
        Friend Function CurrentValue(ByVal c As C1DataColumn) As Object
            If pendingColumn Is c Then Return pendingValue
            If EditingColumn Is c AndAlso editDirty AndAlso editBox IsNot Nothing Then Return editBox.Text
            Return ValueAt(curRow, c)
        End Function

        Friend Sub SetCurrentValue(ByVal c As C1DataColumn, ByVal value As Object)
            If pendingColumn Is c Then
                pendingValue = value
            Else
                SetValueAt(curRow, c, value)
            End If
        End Sub

        ''' <summary>Text shown for a value: ValueItems translation, then NumberFormat.</summary>
        Friend Function FormatValue(ByVal c As C1DataColumn, ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If c.ValueItems.Translate Then
                For Each vi As ValueItem In c.ValueItems.Values
                    If vi.Value IsNot Nothing AndAlso vi.Value.ToString() = value.ToString() Then Return If(vi.DisplayValue Is Nothing, "", vi.DisplayValue.ToString())
                Next
            End If
            If c.NumberFormat <> "" AndAlso Not TypeOf value Is Boolean AndAlso IsNumeric(value) Then
                Return Microsoft.VisualBasic.Format(CDbl(value), c.NumberFormat)
            End If
            Return value.ToString()
        End Function
#End Region

#Region "Current cell"
        Public Property Row() As Integer
            Get
                Return curRow
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, curCol)
            End Set
        End Property

        Public Property Col() As Integer
            Get
                Return curCol
            End Get
            Set(ByVal value As Integer)
                MoveTo(curRow, value)
            End Set
        End Property

        ''' <summary>Same as Row: rows are identified by their position.</summary>
        Public Property Bookmark() As Integer
            Get
                Return curRow
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, curCol)
            End Set
        End Property

        Public Sub SetActiveCell(ByVal row As Integer, ByVal col As Integer)
            MoveTo(row, col)
        End Sub

        Public Sub MoveLast()
            If RowCount > 0 Then MoveTo(RowCount - 1, curCol)
        End Sub

        Public ReadOnly Property AddNewMode() As AddNewModeEnum
            Get
                ' Only AddNewCurrent and NoAddNew come from this stub, because typing in the
                ' add-new row adds a real row at once. The library grid also reports AddNewPending
                ' while a row begun there has not yet been saved.
                If _allowAddNew AndAlso curRow >= RowCount Then Return AddNewModeEnum.AddNewCurrent
                Return AddNewModeEnum.NoAddNew
            End Get
        End Property

        ''' <summary>The split showing the current column.</summary>
        Public Property SplitIndex() As Integer
            Get
                Return Math.Max(0, SplitOf(curCol))
            End Get
            Set(ByVal value As Integer)
                If SplitOf(curCol) = value Then Return
                For i As Integer = 0 To Columns.Count - 1
                    If SplitOf(i) = value AndAlso Splits(value).DisplayColumns(i).AllowFocus Then
                        MoveTo(curRow, i)
                        Return
                    End If
                Next
            End Set
        End Property

        ' Moves the current cell by code: the edit is stored first and the view follows.
        Private Sub MoveTo(ByVal row As Integer, ByVal col As Integer)
            If row = curRow AndAlso col = curCol Then Return
            If eventDepth = 0 Then CommitEdit()
            ChangeCurrent(row, col)
            ShowCurrent()
        End Sub

        ' Leaving a changed row raises AfterUpdate; then RowColChange and, between splits, SplitChange.
        Private Sub ChangeCurrent(ByVal row As Integer, ByVal col As Integer)
            Dim lastRow As Integer = curRow, lastCol As Integer = curCol
            Dim lastSplit As Integer = SplitOf(lastCol)
            If row <> lastRow AndAlso rowDirty Then
                rowDirty = False
                RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            End If
            curRow = row
            curCol = col
            If view.IsHandleCreated Then view.Invalidate()
            eventDepth += 1
            Try
                RaiseEvent RowColChange(Me, New RowColChangeEventArgs(lastRow, lastCol))
                If SplitOf(curCol) <> lastSplit Then RaiseEvent SplitChange(Me, EventArgs.Empty)
            Finally
                eventDepth -= 1
            End Try
        End Sub

        Private Sub ShowCurrent()
            If eventDepth > 0 OrElse suspendDepth > 0 OrElse Not view.IsHandleCreated Then
                LayoutChanged()
            Else
                SyncView()
            End If
        End Sub

        Public Property EditActive() As Boolean
            Get
                Return view.IsCurrentCellInEditMode
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    If view.IsHandleCreated Then SyncView()
                    If view.CurrentCell IsNot Nothing Then view.BeginEdit(True)
                Else
                    CommitEdit()
                End If
            End Set
        End Property

        ''' <summary>True when the current row or the cell being edited holds a change not yet passed on.</summary>
        Public Property DataChanged() As Boolean
            Get
                Return rowDirty OrElse (view.IsCurrentCellInEditMode AndAlso (editDirty OrElse view.IsCurrentCellDirty))
            End Get
            Set(ByVal value As Boolean)
                rowDirty = value
            End Set
        End Property

        ' Ends an edit: the typed value goes through BeforeColUpdate. False when it was refused.
        Private Function CommitEdit() As Boolean
            commitCancelled = False
            If view.IsCurrentCellInEditMode Then view.EndEdit()
            Return Not commitCancelled
        End Function

        ''' <summary>Stores the cell being edited and ends a changed row (AfterUpdate).</summary>
        Public Sub UpdateData()
            CommitEdit()
            If rowDirty Then
                rowDirty = False
                RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>Stores the cell being edited, then repaints.</summary>
        Public Shadows Sub Update()
            CommitEdit()
            MyBase.Update()
        End Sub

        Public Overrides Sub Refresh()
            rowList = Nothing
            If view.IsHandleCreated AndAlso eventDepth = 0 AndAlso suspendDepth = 0 Then SyncView() Else LayoutChanged()
            MyBase.Refresh()
        End Sub

        Public Shadows Function Focus() As Boolean
            Return view.Focus()
        End Function

        Public Shadows Sub [Select]()
            view.Select()
        End Sub
#End Region

#Region "Splits and scrolling"
        ''' <summary>The split a column belongs to: the first where it is visible; -1 when hidden.</summary>
        Friend Function SplitOf(ByVal col As Integer) As Integer
            If col < 0 OrElse col >= Columns.Count Then Return -1
            For s As Integer = 0 To Splits.Count - 1
                If Splits(s).DisplayColumns(col).Visible Then Return s
            Next
            Return -1
        End Function

        Private Function DisplayOf(ByVal col As Integer) As C1DisplayColumn
            Return Splits(Math.Max(0, SplitOf(col))).DisplayColumns(col)
        End Function

        Private Function IsLocked(ByVal row As Integer, ByVal col As Integer) As Boolean
            If Not _allowUpdate OrElse col < 0 OrElse col >= Columns.Count Then Return True
            If row >= RowCount AndAlso Not _allowAddNew Then Return True
            Dim s As Integer = SplitOf(col)
            If s < 0 Then Return True
            Dim d As C1DisplayColumn = Splits(s).DisplayColumns(col)
            Return Splits(s).Locked OrElse d.Locked OrElse Not d.AllowFocus
        End Function

        ''' <summary>First column shown at the left of the scrolling part.</summary>
        Public Property LeftCol() As Integer
            Get
                If view.IsHandleCreated AndAlso view.FirstDisplayedScrollingColumnIndex >= 0 Then Return view.FirstDisplayedScrollingColumnIndex
                Return Math.Max(0, wantLeftCol)
            End Get
            Set(ByVal value As Integer)
                wantLeftCol = Math.Max(0, value)
                If view.IsHandleCreated AndAlso Not syncing Then ApplyLeftCol()
            End Set
        End Property

        Private Sub ApplyLeftCol()
            Dim v As Integer = wantLeftCol
            If v < 0 OrElse v >= view.ColumnCount OrElse Not view.Columns(v).Visible OrElse view.Columns(v).Frozen Then Return
            Try
                view.FirstDisplayedScrollingColumnIndex = v
                wantLeftCol = -1
                lastLeftCol = v
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Friend Function SplitLeftCol(ByVal s As Split) As Integer
            If s.Index = 0 AndAlso Splits.Count > 1 Then Return 0
            Dim l As Integer = LeftCol
            If SplitOf(l) = s.Index Then Return l
            For i As Integer = 0 To Columns.Count - 1
                If SplitOf(i) = s.Index Then Return i
            Next
            Return l
        End Function

        Public Property FirstRow() As Integer
            Get
                Return Math.Max(0, view.FirstDisplayedScrollingRowIndex)
            End Get
            Set(ByVal value As Integer)
                Try
                    If value >= 0 AndAlso value < view.RowCount AndAlso view.Rows(value).Visible Then view.FirstDisplayedScrollingRowIndex = value
                Catch ex As InvalidOperationException
                End Try
            End Set
        End Property

        ''' <summary>Number of rows that fit in the grid.</summary>
        Public ReadOnly Property VisibleRows() As Integer
            Get
                Dim h As Integer = view.ClientSize.Height - If(_columnHeaders, view.ColumnHeadersHeight, 0)
                Return Math.Max(1, h \ Math.Max(1, _rowHeight))
            End Get
        End Property
#End Region

#Region "Keeping the view in step"
        ' A column was added to the collection (by Add, or made on first use).
        Friend Sub ColumnAdded(ByVal c As C1DataColumn)
            c.Owner = Me
            If Not bound Then
                keySerial += 1
                c.Key = "c" & keySerial.ToString()
                If table IsNot Nothing Then table.Columns.Add(c.Key, GetType(Object))
            Else
                c.Key = c.DataField
            End If
            LayoutChanged()
        End Sub

        ''' <summary>Something shown changed: the view is brought in step once the caller is done.</summary>
        Friend Sub LayoutChanged()
            If syncQueued OrElse suspendDepth > 0 Then Return
            If view.IsHandleCreated AndAlso Not IsDisposed Then
                syncQueued = True
                view.BeginInvoke(New MethodInvoker(AddressOf QueuedSync))
            End If
        End Sub

        Private Sub QueuedSync()
            syncQueued = False
            If suspendDepth = 0 AndAlso Not IsDisposed Then SyncView()
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            LayoutChanged()
        End Sub

        ' The form scales its controls to its font (here larger than the one the forms were laid out
        ' with): the grid's own pixel sizes given so far scale once with its location (Mono scales a
        ' grid's size in a second call, or not at all inside a SplitContainer), so its columns and rows
        ' stay in line with the controls the designer placed beside and over it.
        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            MyBase.ScaleControl(factor, specified)
            If (specified And BoundsSpecified.Location) = 0 Then Return
            For s As Integer = 0 To Splits.Count - 1
                For Each d As C1DisplayColumn In Splits(s).DisplayColumns
                    d.Width = CInt(d.Width * factor.Width)
                Next
                Splits(s).ColumnCaptionHeight = CInt(Splits(s).ColumnCaptionHeight * factor.Height)
            Next
            DefColWidth = CInt(DefColWidth * factor.Width)
            RowHeight = CInt(_rowHeight * factor.Height)
            CaptionHeight = CInt(CaptionHeight * factor.Height)
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then LayoutChanged()
        End Sub

        ' Columns, row count and current cell of the view from the grid's state.
        Private Sub SyncView()
            If syncing Then Return
            syncing = True
            quiet = True
            Try
                Dim n As Integer = RowCount + If(_allowAddNew, 1, 0)
                If curRow >= n Then curRow = Math.Max(0, n - 1)
                Dim cc As DataGridViewCell = view.CurrentCell
                If cc IsNot Nothing Then
                    Dim ci As Integer = cc.ColumnIndex, ri As Integer = cc.RowIndex
                    If ri >= n OrElse ci >= Columns.Count OrElse SplitOf(ci) < 0 OrElse HiddenRows.Contains(ri) OrElse view.RowTemplate.Height <> _rowHeight Then
                        view.CurrentCell = Nothing
                    End If
                End If
                Do While view.ColumnCount > Columns.Count
                    view.Columns.RemoveAt(view.ColumnCount - 1)
                Loop
                Do While view.ColumnCount < Columns.Count
                    Dim tc As New DataGridViewTextBoxColumn
                    tc.SortMode = DataGridViewColumnSortMode.NotSortable
                    view.Columns.Add(tc)
                Loop
                Dim multi As Boolean = Splits.Count > 1
                For i As Integer = 0 To Columns.Count - 1
                    Dim s As Integer = SplitOf(i)
                    Dim d As C1DisplayColumn = DisplayOf(i)
                    Dim vc As DataGridViewColumn = view.Columns(i)
                    vc.HeaderText = Columns(i).Caption
                    vc.Width = Math.Max(2, d.Width)
                    vc.ReadOnly = IsLocked(0, i)
                    vc.Visible = s >= 0
                    vc.Frozen = multi AndAlso s = 0
                    vc.DefaultCellStyle = New DataGridViewCellStyle
                    d.Style.ApplyTo(vc.DefaultCellStyle)
                    Dim hs As New DataGridViewCellStyle
                    HeadingStyle.ApplyTo(hs)
                    If s >= 0 Then Splits(s).HeadingStyle.ApplyTo(hs)
                    d.HeadingStyle.ApplyTo(hs)
                    hs.WrapMode = DataGridViewTriState.True
                    vc.HeaderCell.Style = hs
                Next
                captionBar.Text = Caption
                captionBar.Visible = Caption <> ""
                captionBar.Height = If(CaptionHeight > 0, CaptionHeight, 18)
                ' Headings as tall as the caption with most lines.
                Dim lines As Integer = 1
                For Each c As C1DataColumn In Columns
                    lines = Math.Max(lines, c.Caption.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf)).Length)
                Next
                view.ColumnHeadersHeight = Math.Max(lines * (Font.Height + 3) + 6, Splits(0).ColumnCaptionHeight)
                view.ColumnHeadersVisible = _columnHeaders
                view.RowHeadersVisible = _recordSelectors
                ' A grid without headings is a heading strip over another grid: it does not scroll by
                ' itself and shows no current cell.
                If Not _columnHeaders Then
                    view.ScrollBars = ScrollBars.None
                Else
                    view.ScrollBars = If(VScrollBar.Width = 0 OrElse Not VScrollBar.Visible, ScrollBars.Horizontal, ScrollBars.Both)
                End If
                view.Font = Font
                If view.RowTemplate.Height <> _rowHeight Then
                    view.RowCount = 0
                    view.RowTemplate.Height = _rowHeight
                End If
                If view.RowCount <> n Then view.RowCount = n
                For Each i As Integer In HiddenRows
                    If i < n Then view.Rows(i).Visible = False
                Next
                If Not _columnHeaders Then
                    view.CurrentCell = Nothing
                ElseIf curRow >= 0 AndAlso curRow < n AndAlso curCol >= 0 AndAlso curCol < view.ColumnCount _
                   AndAlso view.Columns(curCol).Visible AndAlso view.Rows(curRow).Visible Then
                    If view.CurrentCell Is Nothing OrElse view.CurrentCell.RowIndex <> curRow OrElse view.CurrentCell.ColumnIndex <> curCol Then
                        view.CurrentCell = view(curCol, curRow)
                    End If
                End If
                If wantLeftCol >= 0 Then ApplyLeftCol()
                If Not _columnHeaders Then
                    For i As Integer = 0 To n - 1
                        If view.Rows(i).Visible Then
                            view.FirstDisplayedScrollingRowIndex = i
                            Exit For
                        End If
                    Next
                End If
                view.Invalidate()
            Finally
                quiet = False
                syncing = False
            End Try
            CheckLeftCol()
        End Sub

#End Region

#Region "Events of the view"
        Private Sub View_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            If e.ColumnIndex < Columns.Count AndAlso e.RowIndex < RowCount Then
                e.Value = FormatValue(Columns(e.ColumnIndex), ValueAt(e.RowIndex, Columns(e.ColumnIndex)))
            End If
        End Sub

        ' The user's typing: BeforeColUpdate may change or refuse it, then it is stored and
        ' AfterColUpdate follows. Typing in the add-new row adds a row first.
        Private Sub View_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            If e.ColumnIndex >= Columns.Count Then Return
            Dim c As C1DataColumn = Columns(e.ColumnIndex)
            Dim old As Object = ValueAt(e.RowIndex, c)
            Dim typed As String = If(e.Value Is Nothing, "", e.Value.ToString())
            editDirty = False
            If typed = FormatValue(c, old) Then Return
            Dim a As New BeforeColUpdateEventArgs(e.ColumnIndex, c, old)
            pendingColumn = c
            pendingValue = typed
            eventDepth += 1
            Try
                RaiseEvent BeforeColUpdate(Me, a)
            Finally
                eventDepth -= 1
                pendingColumn = Nothing
            End Try
            If a.Cancel Then
                commitCancelled = True
                view.InvalidateCell(e.ColumnIndex, e.RowIndex)
                Return
            End If
            If e.RowIndex >= RowCount Then AddRows(e.RowIndex - RowCount + 1)
            SetValueAt(e.RowIndex, c, pendingValue)
            rowDirty = True
            eventDepth += 1
            Try
                RaiseEvent AfterColUpdate(Me, New ColEventArgs(e.ColumnIndex, c))
            Finally
                eventDepth -= 1
            End Try
            LayoutChanged()
        End Sub

        Private Sub View_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            If quiet OrElse IsLocked(e.RowIndex, e.ColumnIndex) OrElse (DisplayOf(e.ColumnIndex).FetchStyle AndAlso CellStyleOf(e.RowIndex, e.ColumnIndex).Locked) Then
                e.Cancel = True
                Return
            End If
            Dim c As C1DataColumn = Columns(e.ColumnIndex)
            ' KeyChar is always zero here, even when the edit was started by typing a character.
            ' The library grid passes the character that started the edit and gives zero only when
            ' the edit began some other way, such as with the mouse.
            Dim a As New BeforeColEditEventArgs(e.ColumnIndex, c, ChrW(0))
            eventDepth += 1
            Try
                RaiseEvent BeforeColEdit(Me, a)
                If a.Cancel Then
                    e.Cancel = True
                Else
                    EditingColumn = c
                    editDirty = False
                    RaiseEvent ColEdit(Me, New ColEventArgs(e.ColumnIndex, c))
                End If
            Finally
                eventDepth -= 1
            End Try
        End Sub

        Private Sub View_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If EditingColumn Is Nothing Then Return
            Dim c As C1DataColumn = EditingColumn
            EditingColumn = Nothing
            eventDepth += 1
            Try
                RaiseEvent AfterColEdit(Me, New ColEventArgs(e.ColumnIndex, c))
            Finally
                eventDepth -= 1
            End Try
        End Sub

        ' The user moved the current cell.
        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If quiet Then Return
            Dim p As Point = view.CurrentCellAddress
            If p.X < 0 OrElse p.Y < 0 OrElse (p.Y = curRow AndAlso p.X = curCol) Then Return
            eventDepth += 1
            Try
                ChangeCurrent(p.Y, p.X)
            Finally
                eventDepth -= 1
            End Try
            If curRow <> p.Y OrElse curCol <> p.X Then LayoutChanged()
            view.BeginInvoke(New MethodInvoker(AddressOf CheckLeftCol))
        End Sub

        ' Colours: grid style, alternate rows, column style, FetchRowStyle and FetchCellStyle, then
        ' the marquee of the current row.
        Private Function CellStyleOf(ByVal row As Integer, ByVal col As Integer) As Style
            Dim s As Integer = Math.Max(0, SplitOf(col))
            Dim st As New Style
            Merge(st, Style)
            If _alternatingRows OrElse Splits(s).AlternatingRowStyle Then
                Merge(st, If(row Mod 2 = 1, EvenRowStyle, OddRowStyle))
            End If
            Merge(st, DisplayOf(col).Style)
            If FetchRowStyles Then RaiseEvent FetchRowStyle(Me, New FetchRowStyleEventArgs(s, row, st))
            If DisplayOf(col).FetchStyle Then RaiseEvent FetchCellStyle(Me, New FetchCellStyleEventArgs(s, row, col, st))
            Dim m As MarqueeEnum = Splits(s).MarqueeStyle
            If row = curRow AndAlso m <> MarqueeEnum.NoMarquee AndAlso Not (m = MarqueeEnum.HighlightRowRaiseCell AndAlso col = curCol) Then
                Merge(st, HighLightRowStyle)
            End If
            Return st
        End Function

        Private Sub View_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            CellStyleOf(e.RowIndex, e.ColumnIndex).ApplyTo(e.CellStyle)
            e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
            e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
        End Sub

        ' The text is drawn here: Mono leaves it out of rows as low as the designers set (16 pixels).
        Private Sub View_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
            Dim a As Integer = CInt(e.CellStyle.Alignment)
            Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
            If (a And &H444) <> 0 Then flags = flags Or TextFormatFlags.Right
            If (a And &H222) <> 0 Then flags = flags Or TextFormatFlags.HorizontalCenter
            If (a And &H700) <> 0 Then flags = flags Or TextFormatFlags.Bottom Else If (a And &H7) = 0 Then flags = flags Or TextFormatFlags.VerticalCenter
            Dim r As Rectangle = e.CellBounds
            r.Inflate(-2, 0)
            TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, r, e.CellStyle.ForeColor, flags)
            e.Handled = True
        End Sub

        Private Shared Sub Merge(ByVal target As Style, ByVal st As Style)
            If Not st.BackColor.IsEmpty Then target.BackColor = st.BackColor
            If Not st.ForeColor.IsEmpty Then target.ForeColor = st.ForeColor
            If st.HorizontalAlignment <> AlignHorzEnum.General Then
                target.HorizontalAlignment = st.HorizontalAlignment
                target.VerticalAlignment = st.VerticalAlignment
            End If
            If st.Font IsNot Nothing Then target.Font = st.Font
        End Sub

        Private Sub View_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs)
            If CellTips = CellTipEnum.None OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim a As New FetchCellTipsEventArgs(Math.Max(0, SplitOf(e.ColumnIndex)), e.RowIndex, e.ColumnIndex, "")
            RaiseEvent FetchCellTips(Me, a)
            e.ToolTipText = a.CellTip
        End Sub

        Private Sub View_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.ColumnIndex >= 0 AndAlso e.ColumnIndex < Columns.Count Then
                RaiseEvent HeadClick(Me, New ColEventArgs(e.ColumnIndex, Columns(e.ColumnIndex)))
            End If
        End Sub

        ' Keys typed into a cell editor are the grid's KeyPress too. The key that starts an edit
        ' reaches the editor after the view: it is raised once.
        Private Sub View_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
            If editBox IsNot e.Control Then
                If editBox IsNot Nothing Then
                    RemoveHandler editBox.KeyPress, AddressOf EditBox_KeyPress
                    RemoveHandler editBox.KeyDown, AddressOf EditBox_KeyDown
                    RemoveHandler editBox.TextChanged, AddressOf EditBox_TextChanged
                End If
                editBox = e.Control
                AddHandler editBox.KeyPress, AddressOf EditBox_KeyPress
                AddHandler editBox.KeyDown, AddressOf EditBox_KeyDown
                AddHandler editBox.TextChanged, AddressOf EditBox_TextChanged
            End If
            editBox.ImeMode = Columns(view.CurrentCellAddress.X).ImeMode
        End Sub

        ' One KeyPress per keystroke, whether the view or the editor gets the character.
        Private Sub View_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If keyRaised Then Return
            keyRaised = True
            OnKeyPress(e)
        End Sub

        Private Sub View_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            keyRaised = False
        End Sub

        Private Sub EditBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If keyRaised OrElse e.KeyChar = ChrW(13) Then Return
            keyRaised = True
            OnKeyPress(e)
        End Sub

        ' Enter and Tab in the editor (Mono passes them there, not to the view).
        Private Sub EditBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            keyRaised = False
            If e.KeyData = Keys.Enter OrElse e.KeyData = Keys.Tab Then
                e.Handled = True
                e.SuppressKeyPress = True
                If e.KeyData = Keys.Enter Then
                    EnterKey()
                ElseIf CommitEdit() Then
                    MoveRight()
                End If
            End If
        End Sub

        Private Sub EditBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If EditingColumn IsNot Nothing Then editDirty = True
        End Sub

        Private Sub View_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then CheckLeftCol()
        End Sub

        ' LeftColChange when the first scrolling column changed (scroll bar or moving the cell).
        Private Sub CheckLeftCol()
            If quiet OrElse Not view.IsHandleCreated Then Return
            Dim l As Integer = view.FirstDisplayedScrollingColumnIndex
            If l = lastLeftCol Then Return
            lastLeftCol = l
            ' The split index passed is always that of the last split, whichever split actually
            ' scrolled. The library grid reports the index of the split whose LeftCol changed.
            RaiseEvent LeftColChange(Me, New SplitEventArgs(Splits.Count - 1))
        End Sub

        ' Enter: KeyPress first (a handler may take the key), then the edit is stored and the
        ' current cell moves as DirectionAfterEnter says.
        Friend Function EnterKey() As Boolean
            Dim k As New KeyPressEventArgs(ChrW(13))
            keyRaised = True
            OnKeyPress(k)
            If k.Handled Then Return True
            If Not CommitEdit() Then Return True
            Select Case DirectionAfterEnter
                Case DirectionAfterEnterEnum.MoveDown
                    If curRow < LastRow() Then MoveTo(curRow + 1, curCol)
                Case DirectionAfterEnterEnum.MoveRight
                    MoveRight()
            End Select
            Return True
        End Function

        ' Last row the cell can move to: the add-new row when it is shown.
        Private Function LastRow() As Integer
            Return RowCount - If(_allowAddNew, 0, 1)
        End Function

        ' To the next column of the split, or with WrapCellPointer to the first of the next row.
        Private Sub MoveRight()
            Dim s As Integer = SplitOf(curCol)
            For i As Integer = curCol + 1 To Columns.Count - 1
                If CanEnter(i, s) Then
                    MoveTo(curRow, i)
                    Return
                End If
            Next
            If WrapCellPointer AndAlso curRow < LastRow() Then
                For i As Integer = 0 To Columns.Count - 1
                    If CanEnter(i, s) Then
                        MoveTo(curRow + 1, i)
                        Return
                    End If
                Next
            End If
        End Sub

        Private Function CanEnter(ByVal col As Integer, ByVal split As Integer) As Boolean
            Dim s As Integer = SplitOf(col)
            If s < 0 OrElse (Not TabAcrossSplits AndAlso s <> split) Then Return False
            Return Splits(s).DisplayColumns(col).AllowFocus
        End Function
#End Region

    End Class

    ''' <summary>The DataGridView inside the grid; Enter goes to the grid.</summary>
    Friend Class GridView
        Inherits DataGridView

        Private ReadOnly owner As C1TrueDBGrid

        Friend Sub New(ByVal owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter Then Return owner.EnterKey()
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyData = Keys.Enter Then Return owner.EnterKey()
            Return MyBase.ProcessDataGridViewKey(e)
        End Function
    End Class

End Namespace
