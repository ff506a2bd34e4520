' Stand-in for the ComponentOne print-document object model (C1.C1Preview): units, line definitions, styles and the render objects the reports build. Rendering is in C1PrintDocument.vb.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace Global.C1.C1Preview

    Public Enum UnitTypeEnum
        Auto = 0
        Percent = 1
        Inch = 2
        Mm = 3 ' the 敷均し転圧総括表's frame (Unit(271.1, 3) across an area 28cm wide) is in millimetres
        Cm = 4
        Pixel = 5
        Point = 6
        Twip = 7
        Twips = 7
    End Enum

    Public Enum AlignHorzEnum
        Left = 0
        Center = 1
        Right = 2
        Near = 3
    End Enum

    Public Enum AlignVertEnum
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Public Enum BreakEnum
        None = 0
        Page = 1
    End Enum

    Public Enum StretchTableEnum
        None = 0
        Never = 1
    End Enum

    Public Enum TableSizingModeEnum
        Auto = 0
        Fixed = 1
        Grow = 2
    End Enum

    ''' <summary>A length with its unit. The default value (Auto) means "not given".</summary>
    Public Structure Unit
        Public ReadOnly Value As Double
        Public ReadOnly Units As UnitTypeEnum

        Public Sub New(ByVal value As Double, ByVal units As UnitTypeEnum)
            Me.Value = value
            Me.Units = units
        End Sub

        ''' <summary>Parses "2.5cm", "0.5pt", "6mm", "1in", "100twips", "93%"; a bare number is in points.</summary>
        Public Sub New(ByVal text As String)
            Dim s As String = If(text, "").Trim().ToLowerInvariant()
            Dim i As Integer = 0
            While i < s.Length AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c OrElse s(i) = "-"c)
                i += 1
            End While
            If i = 0 Then Return ' "auto" or empty
            Value = Double.Parse(s.Substring(0, i), Globalization.CultureInfo.InvariantCulture)
            Select Case s.Substring(i).Trim()
                Case "cm" : Units = UnitTypeEnum.Cm
                Case "mm" : Units = UnitTypeEnum.Mm
                Case "in" : Units = UnitTypeEnum.Inch
                Case "px" : Units = UnitTypeEnum.Pixel
                Case "twip", "twips" : Units = UnitTypeEnum.Twip
                Case "%" : Units = UnitTypeEnum.Percent
                Case Else : Units = UnitTypeEnum.Point
            End Select
        End Sub

        Public Shared Widening Operator CType(ByVal text As String) As Unit
            Return New Unit(text)
        End Operator

        Public Shared Widening Operator CType(ByVal points As Double) As Unit
            Return New Unit(points, UnitTypeEnum.Point)
        End Operator

        Friend ReadOnly Property IsSet As Boolean
            Get
                Return Units <> UnitTypeEnum.Auto
            End Get
        End Property

        ''' <summary>The length in points; a percentage is taken of <paramref name="whole"/> (points).</summary>
        Friend Function ToPoints(Optional ByVal whole As Double = 0) As Double
            Select Case Units
                Case UnitTypeEnum.Auto : Return 0
                Case UnitTypeEnum.Percent : Return whole * Value / 100
                Case UnitTypeEnum.Inch : Return Value * 72
                Case UnitTypeEnum.Cm : Return Value * 72 / 2.54
                Case UnitTypeEnum.Mm : Return Value * 72 / 25.4
                Case UnitTypeEnum.Pixel : Return Value * 0.75
                Case UnitTypeEnum.Twip : Return Value / 20
                Case Else : Return Value
            End Select
        End Function

        Public Overrides Function ToString() As String
            Return Value.ToString(Globalization.CultureInfo.InvariantCulture) & Units.ToString().ToLowerInvariant()
        End Function
    End Structure

    Public Class UnitPoint
        Public X As Unit
        Public Y As Unit
        Public Sub New(ByVal x As Unit, ByVal y As Unit)
            Me.X = x
            Me.Y = y
        End Sub
    End Class

    Public Class LineDef
        Public ReadOnly Width As Unit
        Public ReadOnly Color As Color
        Public ReadOnly DashStyle As DashStyle
        Public Sub New(ByVal width As Unit, ByVal color As Color, Optional ByVal dashStyle As DashStyle = DashStyle.Solid)
            Me.Width = width
            Me.Color = color
            Me.DashStyle = dashStyle
        End Sub
        Public Sub New(ByVal color As Color)
            Me.New("1pt", color)
        End Sub
    End Class

    ''' <summary>Grid lines of a table (or borders of an object); kept, not drawn.</summary>
    Public Class TableLines
        Public Top, Bottom, Left, Right, Vert, Horz As LineDef
        Friend Function Copy() As TableLines
            Return DirectCast(MemberwiseClone(), TableLines)
        End Function
    End Class

    Public Class Spacing
        Public Left, Right, Top, Bottom As Unit
        Friend Function Copy() As Spacing
            Return DirectCast(MemberwiseClone(), Spacing)
        End Function
    End Class

    ''' <summary>
    ''' This stub keeps only KeepAspectRatio. The ComponentOne ImageAlign also has horizontal and
    ''' vertical alignment, stretch and tile settings, which this class does not have.
    ''' </summary>
    Public Class ImageAlign
        Public KeepAspectRatio As Boolean
    End Class

    ''' <summary>Style of an object, table vector or cell. Unset values are inherited (see LayoutEngine).</summary>
    Public Class Style
        Friend FontValue As Font
        Friend FontNameValue As String
        Friend FontSizeValue As Single
        Friend AlignHorzValue As AlignHorzEnum?
        Friend AlignVertValue As AlignVertEnum?
        Friend TextColorValue As Color?
        Public TextAngle As Single
        Public ShapeLine As LineDef
        Public GridLines As New TableLines
        Public Borders As New TableLines
        Public Padding As New Spacing
        Public ImageAlign As New ImageAlign

        Public Property Font As Font
            Get
                If FontValue IsNot Nothing Then Return FontValue
                If FontNameValue Is Nothing AndAlso FontSizeValue = 0 Then Return Nothing
                Return New Font(If(FontNameValue, "ＭＳ 明朝"), If(FontSizeValue > 0, FontSizeValue, 10.0F))
            End Get
            Set(ByVal value As Font)
                FontValue = value
            End Set
        End Property

        Public Property FontName As String
            Get
                Return If(FontValue IsNot Nothing, FontValue.Name, FontNameValue)
            End Get
            Set(ByVal value As String)
                FontNameValue = value
                FontValue = Nothing
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return If(FontValue IsNot Nothing, FontValue.SizeInPoints, FontSizeValue)
            End Get
            Set(ByVal value As Single)
                If FontValue IsNot Nothing AndAlso FontNameValue Is Nothing Then FontNameValue = FontValue.Name
                FontSizeValue = value
                FontValue = Nothing
            End Set
        End Property

        Public Property TextAlignHorz As AlignHorzEnum
            Get
                Return AlignHorzValue.GetValueOrDefault()
            End Get
            Set(ByVal value As AlignHorzEnum)
                AlignHorzValue = value
            End Set
        End Property

        Public Property TextAlignVert As AlignVertEnum
            Get
                Return AlignVertValue.GetValueOrDefault()
            End Get
            Set(ByVal value As AlignVertEnum)
                AlignVertValue = value
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return TextColorValue.GetValueOrDefault(Color.Black)
            End Get
            Set(ByVal value As Color)
                TextColorValue = value
            End Set
        End Property

        Friend Function Copy() As Style
            Dim s As Style = DirectCast(MemberwiseClone(), Style)
            s.GridLines = GridLines.Copy()
            s.Borders = Borders.Copy()
            s.Padding = Padding.Copy()
            s.ImageAlign = New ImageAlign With {.KeepAspectRatio = ImageAlign.KeepAspectRatio}
            Return s
        End Function
    End Class

    Public Class DocumentInfo
        Public Title As String = ""
    End Class

    ''' <summary>Paper and margins of the document. Unset margins print as 1 inch.</summary>
    Public Class C1PageSettings
        Public PaperKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.A4
        Public Landscape As Boolean
        Public TopMargin, LeftMargin, RightMargin, BottomMargin As Unit
    End Class

    Public Class PageLayout
        Public ReadOnly Document As C1PrintDocument
        Public ReadOnly PageSettings As New C1PageSettings
        ''' <summary>Drawn at the top margin of every page; "[PageNo]" and "[PageCount]" are replaced.</summary>
        Public PageHeader As RenderObject
        Friend Sub New(ByVal doc As C1PrintDocument)
            Document = doc
        End Sub
    End Class

    Public Class RenderObjectCollection
        Inherits List(Of RenderObject)
    End Class

    ''' <summary>Base of all render objects. X/Y place an object (a body child: from the paper's corner;
    ''' a child of an area: from the area's corner); without them it flows below the previous object.</summary>
    Public MustInherit Class RenderObject
        Public X, Y, Width, Height As Unit
        Public BreakBefore As BreakEnum
        Public Style As New Style

        Public Overridable Function Clone() As RenderObject
            Dim o As RenderObject = DirectCast(MemberwiseClone(), RenderObject)
            o.Style = Style.Copy()
            Return o
        End Function
    End Class

    Public Class RenderText
        Inherits RenderObject
        Public Text As String = ""
        Public Sub New()
        End Sub
        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub
        Public Sub New(ByVal text As String, ByVal font As Font)
            Me.Text = text
            Style.Font = font
        End Sub
    End Class

    ''' <summary>Rich text; printed as its plain text (see RtfToText).</summary>
    Public Class RenderRichText
        Inherits RenderObject
        Public Rtf As String = ""
        Public Sub New(ByVal rtf As String)
            Me.Rtf = rtf
        End Sub
    End Class

    Public Class RenderArea
        Inherits RenderObject
        Public Children As New RenderObjectCollection

        Public Overrides Function Clone() As RenderObject
            Dim a As RenderArea = DirectCast(MyBase.Clone(), RenderArea)
            a.Children = New RenderObjectCollection
            For Each c As RenderObject In Children
                a.Children.Add(c.Clone())
            Next
            Return a
        End Function
    End Class

    ''' <summary>A line from (X1, Y1) to (X2, Y2), from the corner of its container.</summary>
    Public Class RenderLine
        Inherits RenderObject
        Public ReadOnly X1, Y1, X2, Y2 As Unit
        Public ReadOnly LineDef As LineDef
        Public Sub New(ByVal x1 As Unit, ByVal y1 As Unit, ByVal x2 As Unit, ByVal y2 As Unit, ByVal lineDef As LineDef)
            Me.X1 = x1 : Me.Y1 = y1 : Me.X2 = x2 : Me.Y2 = y2
            Me.LineDef = lineDef
        End Sub
    End Class

    Public Class PolyLine
        Public Points As UnitPoint()
        Public Closed As Boolean = True
    End Class

    ''' <summary>A polygon (a polyline unless Closed) through Line.Points, from the corner of its container, drawn with Style.ShapeLine.</summary>
    Public Class RenderPolygon
        Inherits RenderObject
        Public Line As New PolyLine
    End Class

    Public Class RenderImage
        Inherits RenderObject
        Public Image As Image
    End Class

    ''' <summary>A column or row of a table.</summary>
    Public Class TableVector
        Public Width, Height As Unit
        Public Style As New Style
        Friend Function Copy() As TableVector
            Dim v As TableVector = DirectCast(MemberwiseClone(), TableVector)
            v.Style = Style.Copy()
            Return v
        End Function
    End Class

    Public Class TableVectorCollection
        Friend ReadOnly Items As New Dictionary(Of Integer, TableVector)
        Friend CellExtent As Integer ' rows (or columns) reached by the cells
        ''' <summary>Any index is valid; a vector is made on first use.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TableVector
            Get
                Dim v As TableVector = Nothing
                If Not Items.TryGetValue(index, v) Then
                    v = New TableVector
                    Items(index) = v
                End If
                Return v
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Math.Max(CellExtent, If(Items.Count = 0, 0, Items.Keys.Max() + 1))
            End Get
        End Property
        Friend Function Find(ByVal index As Integer) As TableVector
            Dim v As TableVector = Nothing
            Items.TryGetValue(index, v)
            Return v
        End Function
        Friend Function Copy() As TableVectorCollection
            Dim c As New TableVectorCollection With {.CellExtent = CellExtent}
            For Each kv In Items
                c.Items(kv.Key) = kv.Value.Copy()
            Next
            Return c
        End Function
    End Class

    Public Class TableCell
        Public Text As String = ""
        Public Style As New Style
    End Class

    Public Class TableCellCollection
        Friend ReadOnly Items As New Dictionary(Of Long, TableCell)
        Private ReadOnly owner As RenderTable
        Friend Sub New(ByVal owner As RenderTable)
            Me.owner = owner
        End Sub
        ''' <summary>Any (row, col) is valid; the table's Rows and Cols grow to hold it.</summary>
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
            Get
                Dim c As TableCell = Nothing
                If Not Items.TryGetValue(CLng(row) << 32 Or col, c) Then
                    c = New TableCell
                    Items(CLng(row) << 32 Or col) = c
                    owner.Rows.CellExtent = Math.Max(owner.Rows.CellExtent, row + 1)
                    owner.Cols.CellExtent = Math.Max(owner.Cols.CellExtent, col + 1)
                End If
                Return c
            End Get
        End Property
        Friend Function Find(ByVal row As Integer, ByVal col As Integer) As TableCell
            Dim c As TableCell = Nothing
            Items.TryGetValue(CLng(row) << 32 Or col, c)
            Return c
        End Function
        Friend Function Copy(ByVal newOwner As RenderTable) As TableCellCollection
            Dim n As New TableCellCollection(newOwner)
            For Each kv In Items
                n.Items(kv.Key) = New TableCell With {.Text = kv.Value.Text, .Style = kv.Value.Style.Copy()}
            Next
            Return n
        End Function
    End Class

    ''' <summary>A table; Rows.Count and Cols.Count include every row and column a cell was set in.</summary>
    Public Class RenderTable
        Inherits RenderObject
        Public Cells As TableCellCollection
        Public Cols As New TableVectorCollection
        Public Rows As New TableVectorCollection
        Public CellStyle As New Style
        Public StretchColumns As StretchTableEnum
        Public ColumnSizingMode As TableSizingModeEnum

        Public Sub New()
            Cells = New TableCellCollection(Me)
        End Sub

        Public Overrides Function Clone() As RenderObject
            Dim t As RenderTable = DirectCast(MyBase.Clone(), RenderTable)
            t.Cols = Cols.Copy()
            t.Rows = Rows.Copy()
            t.Cells = Cells.Copy(t)
            t.CellStyle = CellStyle.Copy()
            Return t
        End Function
    End Class

End Namespace
