' Stand-in for the ComponentOne TrueDBGrid control: data columns, splits and display columns.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Namespace Global.C1.Win.C1TrueDBGrid

    ''' <summary>A grid column. DataField names the field of the bound table; Value and Text read and
    ''' write the cell of the current row (Row).</summary>
    Public Class C1DataColumn
        Friend Owner As C1TrueDBGrid
        ' Name of the field in the table holding the rows (the bound table, or the grid's own table).
        Friend Key As String = ""
        Private _caption As String = ""
        Public DataField As String = ""
        Public DataType As System.Type = GetType(Object)
        Public DataWidth As Integer
        Public NumberFormat As String = ""
        Public ImeMode As System.Windows.Forms.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Public SortDirection As SortDirEnum = SortDirEnum.None
        Public ReadOnly ValueItems As New ValueItems

        Public Sub New()
        End Sub

        Public Sub New(ByVal caption As String, ByVal dataType As System.Type)
            _caption = caption
            Me.DataType = dataType
        End Sub

        Public Property Caption() As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                If Owner IsNot Nothing Then Owner.LayoutChanged()
            End Set
        End Property

        Public Property Value() As Object
            Get
                If Owner Is Nothing Then Return DBNull.Value
                Return Owner.CurrentValue(Me)
            End Get
            Set(ByVal v As Object)
                If Owner IsNot Nothing Then Owner.SetCurrentValue(Me, v)
            End Set
        End Property

        Public Property Text() As String
            Get
                If Owner Is Nothing Then Return ""
                Return Owner.FormatValue(Me, Owner.CurrentValue(Me))
            End Get
            Set(ByVal v As String)
                If Owner IsNot Nothing Then Owner.SetCurrentValue(Me, v)
            End Set
        End Property

        ''' <summary>The text shown in the given row.</summary>
        Public Function CellText(ByVal row As Integer) As String
            If Owner Is Nothing Then Return ""
            Return Owner.FormatValue(Me, Owner.Item(row, Owner.Columns.IndexOf(Me)))
        End Function

        ''' <summary>True while the user's typing in this column is not yet stored.</summary>
        Public ReadOnly Property DataChanged() As Boolean
            Get
                Return Owner IsNot Nothing AndAlso ((Owner.EditingColumn Is Me AndAlso Owner.DataChanged) OrElse Owner.pendingColumn Is Me)
            End Get
        End Property

        Friend ReadOnly Property Name() As String
            Get
                If DataField <> "" Then Return DataField
                Return _caption
            End Get
        End Property
    End Class

    ''' <summary>The grid's columns by index or name. A column the code names or indexes before any
    ''' exists is made then, in an unbound grid: the designer layout that defined it is not read.</summary>
    Public Class C1DataColumnCollection
        Implements IEnumerable(Of C1DataColumn)

        Private ReadOnly owner As C1TrueDBGrid
        Friend ReadOnly List As New List(Of C1DataColumn)

        Friend Sub New(ByVal owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataColumn
            Get
                Do While index >= List.Count AndAlso index >= 0 AndAlso Not owner.IsBound
                    Add(New C1DataColumn(List.Count.ToString(), GetType(Object)))
                Loop
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As C1DataColumn
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then
                    If owner.IsBound Then Throw New ArgumentException("No column " & name)
                    Dim c As New C1DataColumn(name, GetType(Object))
                    c.DataField = name
                    Add(c)
                    i = List.Count - 1
                End If
                Return List(i)
            End Get
        End Property

        ''' <summary>Index of the column whose field, else caption, is name; -1 when none.</summary>
        Public Function IndexOf(ByVal name As String) As Integer
            For i As Integer = 0 To List.Count - 1
                If String.Compare(List(i).DataField, name, True) = 0 Then Return i
            Next
            For i As Integer = 0 To List.Count - 1
                If String.Compare(List(i).Caption, name, True) = 0 Then Return i
            Next
            Return -1
        End Function

        Public Function IndexOf(ByVal column As C1DataColumn) As Integer
            Return List.IndexOf(column)
        End Function

        Public Function Add(ByVal column As C1DataColumn) As Integer
            List.Add(column)
            owner.ColumnAdded(column)
            Return List.Count - 1
        End Function

        Public Function GetEnumerator() As IEnumerator(Of C1DataColumn) Implements IEnumerable(Of C1DataColumn).GetEnumerator
            Return List.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>How one split shows one column.</summary>
    Public Class C1DisplayColumn
        Private ReadOnly owner As C1TrueDBGrid
        Public ReadOnly DataColumn As C1DataColumn
        Private _visible As Boolean = True
        Private _width As Integer
        Private _locked As Boolean
        Public AllowSizing As Boolean = True
        Public AllowFocus As Boolean = True
        Public FetchStyle As Boolean
        Public Height As Integer
        Public ReadOnly Style As New Style
        Public ReadOnly HeadingStyle As New Style
        Public ReadOnly EditorStyle As New Style
        Public ReadOnly ColumnDivider As New GridLines

        Friend Sub New(ByVal owner As C1TrueDBGrid, ByVal column As C1DataColumn)
            Me.owner = owner
            DataColumn = column
            _width = owner.DefColWidth
        End Sub

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                owner.LayoutChanged()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                owner.LayoutChanged()
            End Set
        End Property

        Public Property Locked() As Boolean
            Get
                Return _locked
            End Get
            Set(ByVal value As Boolean)
                _locked = value
                owner.LayoutChanged()
            End Set
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return DataColumn.Name
            End Get
        End Property
    End Class

    Public Class C1DisplayColumnCollection
        Implements IEnumerable(Of C1DisplayColumn)

        Private ReadOnly owner As C1TrueDBGrid
        Private ReadOnly map As New Dictionary(Of C1DataColumn, C1DisplayColumn)

        Friend Sub New(ByVal owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Friend Function [For](ByVal column As C1DataColumn) As C1DisplayColumn
            Dim d As C1DisplayColumn = Nothing
            If Not map.TryGetValue(column, d) Then
                d = New C1DisplayColumn(owner, column)
                map(column) = d
            End If
            Return d
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return owner.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DisplayColumn
            Get
                Return [For](owner.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As C1DisplayColumn
            Get
                Return [For](owner.Columns(name))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of C1DisplayColumn) Implements IEnumerable(Of C1DisplayColumn).GetEnumerator
            Dim l As New List(Of C1DisplayColumn)
            For Each c As C1DataColumn In owner.Columns
                l.Add([For](c))
            Next
            Return l.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class SplitRow
        Private ReadOnly owner As C1TrueDBGrid
        Private ReadOnly index As Integer
        Friend Sub New(ByVal owner As C1TrueDBGrid, ByVal index As Integer)
            Me.owner = owner
            Me.index = index
        End Sub
        Public Property Visible() As Boolean
            Get
                Return Not owner.HiddenRows.Contains(index)
            End Get
            Set(ByVal value As Boolean)
                If value Then owner.HiddenRows.Remove(index) Else owner.HiddenRows.Add(index)
                owner.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class SplitRowCollection
        Private ReadOnly owner As C1TrueDBGrid
        Friend Sub New(ByVal owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As SplitRow
            Get
                Return New SplitRow(owner, index)
            End Get
        End Property
    End Class

    ''' <summary>A split is a part of the grid with its own column settings. The stand-in shows all
    ''' splits in one table: a column belongs to the first split where it is visible, and the columns
    ''' of split 0 stay fixed on the left while later splits scroll.</summary>
    Public Class Split
        Private ReadOnly owner As C1TrueDBGrid
        Friend ReadOnly Index As Integer
        Public ReadOnly DisplayColumns As C1DisplayColumnCollection
        Public ReadOnly HeadingStyle As New Style
        Public ReadOnly Rows As SplitRowCollection
        Private _locked As Boolean
        Private _marquee As MarqueeEnum = MarqueeEnum.HighlightRow
        Public AllowHorizontalSizing As Boolean = True
        Public AllowVerticalSizing As Boolean = True
        Public AlternatingRowStyle As Boolean
        Public ExtendRightColumn As Boolean
        Public ColumnCaptionHeight As Integer
        Public SplitSize As Integer

        Friend Sub New(ByVal owner As C1TrueDBGrid, ByVal index As Integer)
            Me.owner = owner
            Me.Index = index
            DisplayColumns = New C1DisplayColumnCollection(owner)
            Rows = New SplitRowCollection(owner)
            _marquee = owner.MarqueeStyle
        End Sub

        Public Property Locked() As Boolean
            Get
                Return _locked
            End Get
            Set(ByVal value As Boolean)
                _locked = value
                owner.LayoutChanged()
            End Set
        End Property

        Public Property MarqueeStyle() As MarqueeEnum
            Get
                Return _marquee
            End Get
            Set(ByVal value As MarqueeEnum)
                _marquee = value
                owner.Invalidate(True)
            End Set
        End Property

        ''' <summary>First column shown at the left of the split.</summary>
        Public Property LeftCol() As Integer
            Get
                Return owner.SplitLeftCol(Me)
            End Get
            Set(ByVal value As Integer)
                ' Writes to split 0 are dropped once a second split exists, and a write to any
                ' later split moves the grid-wide LeftCol, so every scrolling split shares one
                ' position; in ComponentOne's grid each split keeps its own LeftCol.
                If Index > 0 OrElse owner.Splits.Count = 1 Then owner.LeftCol = value
            End Set
        End Property
    End Class

    Public Class SplitCollection
        Private ReadOnly owner As C1TrueDBGrid
        Private ReadOnly list As New List(Of Split)

        Friend Sub New(ByVal owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>A split the code asks for is made when it does not exist yet.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Split
            Get
                ' Each missing index up to the one asked for adds a split and calls LayoutChanged;
                ' ComponentOne's SplitCollection instead throws for an index with no split.
                Do While list.Count <= index
                    list.Add(New Split(owner, list.Count))
                    owner.LayoutChanged()
                Loop
                Return list(index)
            End Get
        End Property
    End Class

End Namespace
