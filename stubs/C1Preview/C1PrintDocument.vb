' Stand-in for the ComponentOne print document (C1.C1Preview.C1PrintDocument): keeps the render objects, lays their texts and lines out on pages and prints them through System.Drawing.Printing.
Imports System.Drawing
Imports System.Drawing.Printing

Namespace Global.C1.C1Preview

    Public Class C1PrintDocument
        Implements IDisposable

        Public ReadOnly Body As New RenderArea
        Public ReadOnly DocumentInfo As New DocumentInfo
        Public ReadOnly PageLayout As PageLayout
        Private pagesValue As List(Of LaidOutPage)

        Public Sub New()
            PageLayout = New PageLayout(Me)
        End Sub

        ''' <summary>Lays the document out into pages (done again if objects were added since).</summary>
        Public Sub Generate()
            pagesValue = New LayoutEngine(Me).Run()
        End Sub

        Friend ReadOnly Property Pages As List(Of LaidOutPage)
            Get
                If pagesValue Is Nothing Then Generate()
                Return pagesValue
            End Get
        End Property

        ''' <summary>Read-only view for checks: the texts of each page in the order they are drawn (page
        ''' header first, "[PageNo]"/"[PageCount]" replaced, then the body in document order).</summary>
        Public Function GetPageTexts() As List(Of List(Of String))
            Dim result As New List(Of List(Of String))
            For n As Integer = 0 To Pages.Count - 1
                Dim index As Integer = n
                result.Add(Pages(n).Items.Where(Function(t) t.Points Is Nothing).Select(Function(t) PageText(t.Text, index)).ToList())
            Next
            Return result
        End Function

        ''' <summary>Texts of the body only (no page headers), in document order, across all pages.</summary>
        Public Function GetBodyTexts() As List(Of String)
            Return Pages.SelectMany(Function(p) p.Items.Where(Function(t) Not t.InHeader AndAlso t.Points Is Nothing).Select(Function(t) t.Text)).ToList()
        End Function

        Friend Function PageText(ByVal text As String, ByVal pageIndex As Integer) As String
            Return text.Replace("[PageNo]", CStr(pageIndex + 1)).Replace("[PageCount]", CStr(Pages.Count))
        End Function

        ''' <summary>A WinForms print document that draws this document's pages; used by Print and the preview.</summary>
        Friend Function MakePrintDocument(ByVal settings As PrinterSettings, ByVal preview As Boolean) As PrintDocument
            Dim pd As New PrintDocument
            If settings IsNot Nothing Then pd.PrinterSettings = settings
            pd.DocumentName = If(DocumentInfo.Title, "")
            pd.PrintController = New StandardPrintController
            Dim ps As C1PageSettings = PageLayout.PageSettings
            pd.DefaultPageSettings.Landscape = ps.Landscape
            For Each size As PaperSize In pd.PrinterSettings.PaperSizes
                If size.Kind = ps.PaperKind Then pd.DefaultPageSettings.PaperSize = size : Exit For
            Next
            If ps.Landscape Then ' Mono's preview ignores Landscape, and a print has only its first page landscape: turn the paper instead
                Dim size As PaperSize = pd.DefaultPageSettings.PaperSize
                pd.DefaultPageSettings.PaperSize = New PaperSize(size.PaperName, size.Height, size.Width)
                pd.DefaultPageSettings.Landscape = False
            End If
            Dim index As Integer = 0
            AddHandler pd.BeginPrint, Sub() index = 0
            AddHandler pd.PrintPage,
                Sub(sender As Object, e As PrintPageEventArgs)
                    ' Mono draws a printed page in points with fonts sized as at 96 dpi (but its lines in pixels of DpiX
                    ' per inch), and a preview page on a bitmap of 100 pixels per inch; elsewhere device pixels are DpiX per inch
                    e.Graphics.PageUnit = GraphicsUnit.Pixel
                    Dim onMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
                    Dim k As Single = If(Not onMono, e.Graphics.DpiX / 72, If(preview, 100.0F / 72, 1))
                    Dim fontScale As Single = If(Not onMono, 1, If(preview, 100.0F / 96, 0.75F))
                    Dim lineK As Single = If(onMono AndAlso Not preview, e.Graphics.DpiX / 72, k)
                    If Pages.Count > 0 Then DrawPage(e.Graphics, index, k, fontScale, lineK)
                    index += 1
                    e.HasMorePages = index < Pages.Count
                End Sub
            Return pd
        End Function

        ''' <summary>Draws one page in device units, <paramref name="k"/> per point (<paramref name="lineK"/> for the points of lines), fonts scaled by <paramref name="fontScale"/>.
        ''' Each line is drawn at a point: Mono's DrawString ignores PageUnit and drops text laid out in rectangles.</summary>
        Friend Sub DrawPage(ByVal g As Graphics, ByVal pageIndex As Integer, ByVal k As Single, ByVal fontScale As Single, ByVal lineK As Single)
            g.PageUnit = GraphicsUnit.Pixel
            Dim kx As Single = k, ky As Single = k
            For Each t As LaidOutText In Pages(pageIndex).Items
                Dim r As RectangleF = t.Bounds
                If t.Points IsNot Nothing Then
                    Using pen As New Pen(t.Pen.Color, CSng(t.Pen.Width.ToPoints() * k)) With {.DashStyle = t.Pen.DashStyle}
                        g.DrawLines(pen, t.Points.Select(Function(p) New PointF(p.X * lineK, p.Y * lineK)).ToArray())
                    End Using
                    Continue For
                End If
                If t.Image IsNot Nothing Then
                    g.DrawImage(t.Image, r.X * kx, r.Y * ky, r.Width * kx, r.Height * ky)
                    Continue For
                End If
                Dim lines As List(Of String) = LayoutEngine.WrapLines(PageText(t.Text, pageIndex), t.Font, r.Width)
                Dim lineH As Double = LayoutEngine.LineHeight(t.Font)
                Dim ty As Double = r.Y
                If t.AlignVert = AlignVertEnum.Center Then ty += (r.Height - lines.Count * lineH) / 2
                If t.AlignVert = AlignVertEnum.Bottom Then ty += r.Height - lines.Count * lineH
                Using brush As New SolidBrush(t.Color), f As New Font(t.Font.FontFamily, t.Font.SizeInPoints * fontScale, t.Font.Style, GraphicsUnit.Point)
                    For Each line As String In lines
                        Dim tx As Double = r.X
                        If t.AlignHorz = AlignHorzEnum.Center Then tx += (r.Width - LayoutEngine.TextWidth(line, t.Font)) / 2
                        If t.AlignHorz = AlignHorzEnum.Right Then tx += r.Width - LayoutEngine.TextWidth(line, t.Font)
                        g.DrawString(line, f, brush, CSng(tx * kx), CSng(ty * ky))
                        ty += lineH
                    Next
                End Using
            Next
        End Sub

        ''' <summary>Prints all pages to the printer of <paramref name="settings"/>.</summary>
        Public Sub Print(ByVal settings As PrinterSettings, Optional ByVal showProgress As Boolean = False)
            Using pd As PrintDocument = MakePrintDocument(settings, False)
                pd.Print()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            pagesValue = Nothing
        End Sub
    End Class

    ''' <summary>One drawn text (or image, or line through Points) of a page, in points from the paper's corner.</summary>
    Friend Class LaidOutText
        Public Text As String
        Public Font As Font
        Public Bounds As RectangleF
        Public AlignHorz As AlignHorzEnum
        Public AlignVert As AlignVertEnum
        Public Color As Color
        Public InHeader As Boolean
        Public Image As Image
        Public Points As PointF()
        Public Pen As LineDef
    End Class

    Friend Class LaidOutPage
        Public ReadOnly Items As New List(Of LaidOutText)
        Public HasBody As Boolean
    End Class

    ''' <summary>Walks the render objects in document order and places their texts and lines on pages.</summary>
    Friend Class LayoutEngine
        Private ReadOnly doc As C1PrintDocument
        Private ReadOnly pages As New List(Of LaidOutPage)
        Private page As LaidOutPage
        Private ReadOnly paperW, paperH, left, top, bodyW, bottom As Double
        Private bodyTop, y As Double
        Private inHeader As Boolean
        Private Shared ReadOnly measure As Graphics = MakeMeasureGraphics()
        Private Shared ReadOnly fontMap As New Dictionary(Of String, String)
        Private Shared ReadOnly fonts As New Dictionary(Of String, Font)

        Private Shared Function MakeMeasureGraphics() As Graphics
            Return Graphics.FromImage(New Bitmap(1, 1))
        End Function

        ''' <summary>Width in points of one line, measured at 100 times the size: Mono's MeasureString ignores PageUnit
        ''' and counts each glyph in whole 96-dpi pixels, which at 10pt makes a line up to 5% too wide.</summary>
        Friend Shared Function TextWidth(ByVal text As String, ByVal f As Font) As Double
            SyncLock measure
                Using big As New Font(f.FontFamily, f.SizeInPoints * 100, f.Style, GraphicsUnit.Point)
                    Return measure.MeasureString(text, big, PointF.Empty, StringFormat.GenericTypographic).Width * 0.0075
                End Using
            End SyncLock
        End Function

        Friend Shared Function LineHeight(ByVal f As Font) As Double
            Return f.GetHeight(72)
        End Function

        ''' <summary>The lines of <paramref name="text"/> broken at line ends and wherever <paramref name="w"/> points are full.</summary>
        Friend Shared Function WrapLines(ByVal text As String, ByVal f As Font, ByVal w As Double) As List(Of String)
            Dim result As New List(Of String)
            For Each part As String In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                If TextWidth(part, f) <= w Then result.Add(part) : Continue For
                Dim line As String = ""
                For Each ch As Char In part
                    If line <> "" AndAlso ch <> " "c AndAlso TextWidth(line & ch, f) > w Then
                        result.Add(line)
                        line = ""
                    End If
                    line &= ch
                Next
                result.Add(line)
            Next
            Return result
        End Function

        ''' <summary>Height in points of <paramref name="text"/> in <paramref name="w"/> points; a single line takes
        ''' <paramref name="given"/> points when the caller gave a height.</summary>
        Private Shared Function TextHeight(ByVal text As String, ByVal f As Font, ByVal w As Double, ByVal given As Double) As Double
            Dim n As Integer = WrapLines(text, f, w).Count
            If given > 0 AndAlso n = 1 Then Return Math.Max(given, f.SizeInPoints)
            Return Math.Max(n * LineHeight(f), given)
        End Function

        Public Sub New(ByVal doc As C1PrintDocument)
            Me.doc = doc
            Dim ps As C1PageSettings = doc.PageLayout.PageSettings
            paperW = 595.3 : paperH = 841.9 ' A4; other paper kinds are laid out the same way
            If ps.Landscape Then
                Dim t As Double = paperW : paperW = paperH : paperH = t
            End If
            left = Margin(ps.LeftMargin)
            top = Margin(ps.TopMargin)
            bodyW = paperW - left - Margin(ps.RightMargin)
            bottom = paperH - Margin(ps.BottomMargin)
        End Sub

        Private Shared Function Margin(ByVal u As Unit) As Double
            Return If(u.IsSet, u.ToPoints(), 72)
        End Function

        Public Function Run() As List(Of LaidOutPage)
            NewPage()
            For Each o As RenderObject In doc.Body.Children
                Place(o, 0, 0, bodyW, Nothing)
            Next
            Return pages
        End Function

        Private Sub NewPage()
            page = New LaidOutPage
            pages.Add(page)
            y = top
            Dim header As RenderObject = doc.PageLayout.PageHeader
            If header IsNot Nothing Then
                ' the header sits in the top margin, just above the body; a taller one pushes the body down
                inHeader = True
                Place(header, left, top, bodyW, Nothing)
                inHeader = False
                Dim shift As Single = CSng(Math.Min(y - top, top))
                For Each t As LaidOutText In page.Items
                    t.Bounds.Offset(0, -shift)
                Next
                y -= shift
            End If
            bodyTop = y
        End Sub

        ''' <summary>Gets space of <paramref name="h"/> points at the flow position, on a new page when
        ''' the current one is full; returns the top of the space.</summary>
        Private Function Take(ByVal h As Double) As Double
            If Not inHeader AndAlso page.HasBody AndAlso y + h > bottom AndAlso y > bodyTop Then NewPage()
            If Not inHeader Then page.HasBody = True
            Dim t As Double = y
            y += h
            Return t
        End Function

        ''' <summary>Places <paramref name="o"/> inside a container whose corner is (ox, oy) and whose width is
        ''' <paramref name="availW"/>; <paramref name="parents"/> are the containers' styles, innermost first.</summary>
        Private Sub Place(ByVal o As RenderObject, ByVal ox As Double, ByVal oy As Double, ByVal availW As Double, ByVal parents As List(Of Style))
            If o.BreakBefore = BreakEnum.Page AndAlso page.HasBody AndAlso Not inHeader Then NewPage()
            Dim styles As New List(Of Style) From {o.Style}
            If parents IsNot Nothing Then styles.AddRange(parents)
            Dim x As Double = If(o.X.IsSet, ox + o.X.ToPoints(availW), If(parents Is Nothing AndAlso Not inHeader, left, ox))
            Dim w As Double = If(o.Width.IsSet, o.Width.ToPoints(availW), If(parents Is Nothing AndAlso Not inHeader, bodyW, availW))
            Dim savedY As Double = y, startPage As LaidOutPage = page
            If o.Y.IsSet Then y = oy + o.Y.ToPoints()
            Dim startY As Double = y

            If TypeOf o Is RenderText Then
                PlaceText(DirectCast(o, RenderText).Text, x, w, o.Height, styles)
            ElseIf TypeOf o Is RenderRichText Then
                PlaceText(RtfToText(DirectCast(o, RenderRichText).Rtf), x, w, o.Height, styles)
            ElseIf TypeOf o Is RenderTable Then
                PlaceTable(DirectCast(o, RenderTable), x, w, styles)
            ElseIf TypeOf o Is RenderArea Then
                For Each c As RenderObject In DirectCast(o, RenderArea).Children
                    Place(c, x, If(page Is startPage, startY, bodyTop), w, styles)
                Next
                If o.Height.IsSet AndAlso page Is startPage Then y = Math.Max(y, startY + o.Height.ToPoints())
            ElseIf TypeOf o Is RenderImage AndAlso DirectCast(o, RenderImage).Image IsNot Nothing Then
                Dim img As Image = DirectCast(o, RenderImage).Image
                Dim h As Double = If(o.Height.IsSet, o.Height.ToPoints(), w * img.Height / img.Width)
                Dim t As Double = Take(h)
                page.Items.Add(New LaidOutText With {.Image = img, .Bounds = New RectangleF(CSng(x), CSng(t), CSng(w), CSng(h)), .InHeader = inHeader})
            ElseIf TypeOf o Is RenderLine Then
                Dim l As RenderLine = DirectCast(o, RenderLine)
                PlaceLine({New UnitPoint(l.X1, l.Y1), New UnitPoint(l.X2, l.Y2)}, False, l.LineDef, ox, oy, availW)
            ElseIf TypeOf o Is RenderPolygon Then
                PlaceLine(DirectCast(o, RenderPolygon).Line.Points, DirectCast(o, RenderPolygon).Line.Closed, o.Style.ShapeLine, ox, oy, availW)
            End If
            ' lines and polygons take no room in the flow
            If o.Y.IsSet AndAlso page Is startPage Then y = Math.Max(y, savedY)
        End Sub

        ''' <summary>A line through <paramref name="points"/>, placed from the container's corner (ox, oy) on the current page.</summary>
        Private Sub PlaceLine(ByVal points As UnitPoint(), ByVal closed As Boolean, ByVal pen As LineDef, ByVal ox As Double, ByVal oy As Double, ByVal availW As Double)
            If points Is Nothing OrElse points.Length < 2 Then Return
            Dim pts As List(Of PointF) = points.Select(Function(p) New PointF(CSng(ox + p.X.ToPoints(availW)), CSng(oy + p.Y.ToPoints()))).ToList()
            If closed Then pts.Add(pts(0))
            page.Items.Add(New LaidOutText With {.Points = pts.ToArray(), .Pen = pen, .InHeader = inHeader})
        End Sub

        Private Sub PlaceText(ByVal text As String, ByVal x As Double, ByVal w As Double, ByVal height As Unit, ByVal styles As List(Of Style))
            Dim f As Font = FontOf(styles)
            Dim h As Double = TextHeight(text, f, w, height.ToPoints())
            Dim t As Double = Take(h)
            If text.Trim() <> "" Then
                page.Items.Add(New LaidOutText With {.Text = text, .Font = f, .Bounds = New RectangleF(CSng(x), CSng(t), CSng(w), CSng(h)),
                    .AlignHorz = Pick(styles, Function(s) s.AlignHorzValue), .AlignVert = Pick(styles, Function(s) s.AlignVertValue),
                    .Color = Pick(styles, Function(s) s.TextColorValue, Color.Black), .InHeader = inHeader})
            End If
        End Sub

        Private Sub PlaceTable(ByVal tb As RenderTable, ByVal x As Double, ByVal w As Double, ByVal styles As List(Of Style))
            Dim nCols As Integer = tb.Cols.Count, nRows As Integer = tb.Rows.Count
            If nCols = 0 OrElse nRows = 0 Then Return
            ' column widths: given ones, the rest share what is left of the table's width
            Dim widths(nCols - 1) As Double
            Dim given As Double = 0, open As Integer = 0
            For c As Integer = 0 To nCols - 1
                Dim v As TableVector = tb.Cols.Find(c)
                If v IsNot Nothing AndAlso v.Width.IsSet Then widths(c) = v.Width.ToPoints(w) : given += widths(c) Else open += 1
            Next
            For c As Integer = 0 To nCols - 1
                Dim v As TableVector = tb.Cols.Find(c)
                If v Is Nothing OrElse Not v.Width.IsSet Then widths(c) = Math.Max(0, w - given) / open
            Next
            Dim padL As Double = tb.CellStyle.Padding.Left.ToPoints(), padR As Double = tb.CellStyle.Padding.Right.ToPoints()
            Dim rowH As Double = If(tb.Height.IsSet, tb.Height.ToPoints() / nRows, 0)
            For r As Integer = 0 To nRows - 1
                Dim rowV As TableVector = tb.Rows.Find(r)
                Dim cells As New List(Of LaidOutText)
                Dim h As Double = If(rowV IsNot Nothing AndAlso rowV.Height.IsSet, rowV.Height.ToPoints(), rowH)
                Dim cx As Double = x, cellH As Double = 0
                For c As Integer = 0 To nCols - 1
                    Dim cell As TableCell = tb.Cells.Find(r, c)
                    Dim chain As New List(Of Style)
                    If cell IsNot Nothing Then chain.Add(cell.Style)
                    If rowV IsNot Nothing Then chain.Add(rowV.Style)
                    Dim colV As TableVector = tb.Cols.Find(c)
                    If colV IsNot Nothing Then chain.Add(colV.Style)
                    chain.Add(tb.CellStyle)
                    chain.AddRange(styles)
                    Dim f As Font = FontOf(chain)
                    Dim text As String = If(cell Is Nothing, "", cell.Text)
                    Dim cw As Double = Math.Max(1, widths(c) - padL - padR)
                    cellH = Math.Max(cellH, TextHeight(text, f, cw, h))
                    If text.Trim() <> "" Then
                        cells.Add(New LaidOutText With {.Text = text, .Font = f, .Bounds = New RectangleF(CSng(cx + padL), 0, CSng(cw), 0),
                            .AlignHorz = Pick(chain, Function(s) s.AlignHorzValue), .AlignVert = Pick(chain, Function(s) s.AlignVertValue),
                            .Color = Pick(chain, Function(s) s.TextColorValue, Color.Black), .InHeader = inHeader})
                    End If
                    cx += widths(c)
                Next
                h = cellH
                Dim t As Double = Take(h)
                For Each item As LaidOutText In cells
                    item.Bounds = New RectangleF(item.Bounds.X, CSng(t), item.Bounds.Width, CSng(h))
                    page.Items.Add(item)
                Next
            Next
        End Sub

        Private Shared Function Pick(Of T As Structure)(ByVal styles As List(Of Style), ByVal getter As Func(Of Style, T?), Optional ByVal fallback As T = Nothing) As T
            For Each s As Style In styles
                Dim v As T? = getter(s)
                If v.HasValue Then Return v.Value
            Next
            Return fallback
        End Function

        ''' <summary>The first font set in the chain (default ＭＳ 明朝 10pt), with the family mapped to an installed one (cached).</summary>
        Private Shared Function FontOf(ByVal styles As List(Of Style)) As Font
            Dim f As Font = Nothing
            For Each s As Style In styles
                f = s.Font
                If f IsNot Nothing Then Exit For
            Next
            Dim name As String = If(f Is Nothing, "ＭＳ 明朝", If(f.OriginalFontName, f.Name))
            Dim key As String = name & "|" & If(f Is Nothing, 10, f.SizeInPoints) & "|" & If(f Is Nothing, 0, CInt(f.Style))
            SyncLock fonts
                Dim mapped As Font = Nothing
                If Not fonts.TryGetValue(key, mapped) Then
                    mapped = New Font(MapFamily(name), If(f Is Nothing, 10, f.SizeInPoints), If(f Is Nothing, FontStyle.Regular, f.Style), GraphicsUnit.Point)
                    fonts(key) = mapped
                End If
                Return mapped
            End SyncLock
        End Function

        ''' <summary>Windows Japanese font names are mapped to an installed CJK family (明朝 → serif, others → sans).</summary>
        Private Shared Function MapFamily(ByVal name As String) As String
            If name Is Nothing Then name = ""
            SyncLock fontMap
                Dim found As String = Nothing
                If fontMap.TryGetValue(name, found) Then Return found
                Dim installed As String() = (New Text.InstalledFontCollection()).Families.Select(Function(ff) ff.Name).ToArray()
                found = name
                If Not installed.Contains(name) Then
                    Dim serif As Boolean = name.Contains("明朝") OrElse name.ToLowerInvariant().Contains("mincho")
                    Dim wanted As String() = If(serif, {"Noto Serif CJK JP", "IPAMincho", "IPAexMincho", "Noto Sans CJK JP"},
                                                       {"Noto Sans CJK JP", "IPAGothic", "IPAexGothic", "Noto Serif CJK JP"})
                    Dim hit As String = wanted.FirstOrDefault(Function(n) installed.Contains(n))
                    If hit Is Nothing Then hit = installed.FirstOrDefault(Function(n) n.Contains("CJK JP"))
                    If hit IsNot Nothing Then found = hit
                End If
                fontMap(name) = found
                Return found
            End SyncLock
        End Function

        ''' <summary>Plain text of RTF: groups starting with \fonttbl etc. are skipped, \par ends a line,
        ''' \'hh bytes are read in the code page of \ansicpgN (default 932).</summary>
        Friend Shared Function RtfToText(ByVal rtf As String) As String
            Dim sb As New System.Text.StringBuilder
            Dim bytes As New List(Of Byte)
            Dim enc As System.Text.Encoding = Nothing
            Dim skipDepth As Integer = -1, depth As Integer = 0, i As Integer = 0
            Dim flush As Action = Sub()
                                      If bytes.Count = 0 Then Return
                                      If enc Is Nothing Then enc = System.Text.Encoding.GetEncoding(932)
                                      sb.Append(enc.GetString(bytes.ToArray()))
                                      bytes.Clear()
                                  End Sub
            While i < rtf.Length
                Dim ch As Char = rtf(i)
                If ch = "{"c Then
                    depth += 1 : i += 1
                ElseIf ch = "}"c Then
                    If depth = skipDepth Then skipDepth = -1
                    depth -= 1 : i += 1
                ElseIf ch = "\"c AndAlso i + 1 < rtf.Length AndAlso rtf(i + 1) = "'"c Then
                    If skipDepth < 0 Then bytes.Add(Convert.ToByte(rtf.Substring(i + 2, 2), 16))
                    i += 4
                ElseIf ch = "\"c Then
                    Dim j As Integer = i + 1
                    While j < rtf.Length AndAlso Char.IsLetter(rtf(j))
                        j += 1
                    End While
                    If j = i + 1 Then j += 1 ' control symbol such as \\ or \{
                    Dim word As String = rtf.Substring(i + 1, j - i - 1)
                    Dim k As Integer = j
                    While k < rtf.Length AndAlso (Char.IsDigit(rtf(k)) OrElse rtf(k) = "-"c)
                        k += 1
                    End While
                    Dim param As String = rtf.Substring(j, k - j)
                    If k < rtf.Length AndAlso rtf(k) = " "c Then k += 1
                    If skipDepth < 0 Then
                        Select Case word
                            Case "fonttbl", "colortbl", "stylesheet", "info", "*" : skipDepth = depth
                            Case "par", "line" : flush() : sb.Append(vbCrLf)
                            Case "tab" : flush() : sb.Append(vbTab)
                            Case "ansicpg" : enc = System.Text.Encoding.GetEncoding(CInt(param))
                            Case "\", "{", "}" : flush() : sb.Append(word)
                        End Select
                    End If
                    i = k
                Else
                    If skipDepth < 0 AndAlso ch <> vbCr AndAlso ch <> vbLf Then flush() : sb.Append(ch)
                    i += 1
                End If
            End While
            flush()
            Return sb.ToString().TrimEnd()
        End Function
    End Class

End Namespace

Namespace Global.C1.C1Report
    ' The reports import this namespace but use nothing from it.
End Namespace

Namespace Global.C1.C1Excel
    ' ModPrt.Render.vb imports this namespace but uses nothing from it.
End Namespace
