' Stand-in for the ComponentOne TrueDBGrid control: enums, event arguments and style objects the forms use.
Option Strict Off
Option Explicit On

Namespace Global.C1.Win.C1TrueDBGrid

    Public Enum MarqueeEnum
        NoMarquee = 0
        HighlightRow = 1
        HighlightRowRaiseCell = 2
    End Enum

    Public Enum AlignHorzEnum
        General = 0
        Near = 1
        Center = 2
        Far = 3
    End Enum

    Public Enum AlignVertEnum
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Public Enum DirectionAfterEnterEnum
        MoveNone = 0
        MoveRight = 1
        MoveDown = 2
    End Enum

    Public Enum RowSizingEnum
        None = 0
    End Enum

    Public Enum FlatModeEnum
        Standard = 0
        Flat = 1
    End Enum

    Public Enum LineStyleEnum
        None = 0
        [Single] = 1
    End Enum

    ''' <summary>NoAddNew: the current row is a data row. AddNewCurrent: the current row is the empty
    ''' row below the data, shown while AllowAddNew is on.</summary>
    Public Enum AddNewModeEnum
        NoAddNew = 0
        AddNewCurrent = 1
        AddNewPending = 2
    End Enum

    Public Enum MultiSelectEnum
        None = 0
    End Enum

    Public Enum SortDirEnum
        None = 0
    End Enum

    Public Enum CellTipEnum
        None = 0
        NoCellTips = 0
        Floating = 1
    End Enum

    Public Enum ExposeCellModeEnum
        ScrollOnEdit = 0
    End Enum

    ''' <summary>Colours and alignment of a cell, column, heading or row. Empty colours and
    ''' General alignment mean "not set", so the next style down applies.</summary>
    Public Class Style
        Public BackColor As System.Drawing.Color = System.Drawing.Color.Empty
        Public ForeColor As System.Drawing.Color = System.Drawing.Color.Empty
        Public HorizontalAlignment As AlignHorzEnum = AlignHorzEnum.General
        Public VerticalAlignment As AlignVertEnum = AlignVertEnum.Center
        Public Font As System.Drawing.Font
        ' Set by FetchCellStyle: the cell cannot be edited.
        Public Locked As Boolean

        Public Sub ResetHorizontalAlignment()
            HorizontalAlignment = AlignHorzEnum.General
        End Sub

        ' Copies into a cell style what is set here.
        Friend Sub ApplyTo(ByVal cs As System.Windows.Forms.DataGridViewCellStyle)
            If Not BackColor.IsEmpty Then cs.BackColor = BackColor
            If Not ForeColor.IsEmpty Then cs.ForeColor = ForeColor
            If Font IsNot Nothing Then cs.Font = Font
            If HorizontalAlignment <> AlignHorzEnum.General Then
                Dim v As Integer = CInt(VerticalAlignment)
                cs.Alignment = CType(CInt(System.Windows.Forms.DataGridViewContentAlignment.TopLeft) << (4 * v) << (CInt(HorizontalAlignment) - 1), System.Windows.Forms.DataGridViewContentAlignment)
            End If
        End Sub
    End Class

    Public Class GridLines
        Public Color As System.Drawing.Color = System.Drawing.Color.Empty
        Public Style As LineStyleEnum = LineStyleEnum.Single
    End Class

    ''' <summary>The vertical scroll bar; a width of 0 or Visible off hides it.</summary>
    Public Class GridScrollBar
        Public Width As Integer = -1
        Public Visible As Boolean = True
    End Class

    ''' <summary>Print and preview settings the designers set; kept, not used.</summary>
    Public Class PrintInfo
        Public PageSettings As System.Drawing.Printing.PageSettings
    End Class

    Public Class PrintPreviewWinSettings
        Public Caption As String = ""
        Public Location As System.Drawing.Point
        Public Size As System.Drawing.Size
        Public ZoomFactor As Double = 100
    End Class

    Public Class ValueItem
        Public Value As Object
        Public DisplayValue As Object
    End Class

    ''' <summary>Translate on: a cell whose value equals an item's Value shows its DisplayValue.</summary>
    Public Class ValueItems
        Public Translate As Boolean
        Public ReadOnly Values As New System.Collections.Generic.List(Of ValueItem)
    End Class

    ''' <summary>Row or column numbers picked by the user; the forms only clear them.</summary>
    Public Class SelectedIndexCollection
        Inherits System.Collections.Generic.List(Of Integer)
    End Class

    Public Class RowColChangeEventArgs
        Inherits System.EventArgs
        Public ReadOnly LastRow As Integer
        Public ReadOnly LastCol As Integer
        Public Sub New(ByVal lastRow As Integer, ByVal lastCol As Integer)
            Me.LastRow = lastRow
            Me.LastCol = lastCol
        End Sub
    End Class

    Public Class ColEventArgs
        Inherits System.EventArgs
        Public ReadOnly ColIndex As Integer
        Public ReadOnly Column As C1DataColumn
        Public Sub New(ByVal colIndex As Integer, ByVal column As C1DataColumn)
            Me.ColIndex = colIndex
            Me.Column = column
        End Sub
    End Class

    Public Class BeforeColUpdateEventArgs
        Inherits ColEventArgs
        Public Cancel As Boolean
        Public ReadOnly OldValue As Object
        Public Sub New(ByVal colIndex As Integer, ByVal column As C1DataColumn, ByVal oldValue As Object)
            MyBase.New(colIndex, column)
            Me.OldValue = oldValue
        End Sub
    End Class

    Public Class BeforeColEditEventArgs
        Inherits ColEventArgs
        Public Cancel As Boolean
        Public ReadOnly KeyChar As Char
        Public Sub New(ByVal colIndex As Integer, ByVal column As C1DataColumn, ByVal keyChar As Char)
            MyBase.New(colIndex, column)
            Me.KeyChar = keyChar
        End Sub
    End Class

    Public Class SplitEventArgs
        Inherits System.EventArgs
        Public ReadOnly SplitIndex As Integer
        Public Sub New(ByVal splitIndex As Integer)
            Me.SplitIndex = splitIndex
        End Sub
    End Class

    ''' <summary>Row is the grid row number, Col the column index, Split the split showing the cell.
    ''' The handler changes CellStyle.</summary>
    Public Class FetchCellStyleEventArgs
        Inherits System.EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public ReadOnly Split As Integer
        Public ReadOnly CellStyle As Style
        Public Sub New(ByVal split As Integer, ByVal row As Integer, ByVal col As Integer, ByVal cellStyle As Style)
            Me.Split = split
            Me.Row = row
            Me.Col = col
            Me.CellStyle = cellStyle
        End Sub
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits System.EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Split As Integer
        Public ReadOnly CellStyle As Style
        Public Sub New(ByVal split As Integer, ByVal row As Integer, ByVal cellStyle As Style)
            Me.Split = split
            Me.Row = row
            Me.CellStyle = cellStyle
        End Sub
    End Class

    ''' <summary>The handler sets CellTip to the text to show; empty shows nothing.</summary>
    Public Class FetchCellTipsEventArgs
        Inherits System.EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly ColIndex As Integer
        Public ReadOnly SplitIndex As Integer
        Public CellTip As String = ""
        Public Sub New(ByVal split As Integer, ByVal row As Integer, ByVal col As Integer, ByVal tip As String)
            SplitIndex = split
            Me.Row = row
            ColIndex = col
            CellTip = tip
        End Sub
    End Class

End Namespace
