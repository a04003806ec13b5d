Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

''' <summary>
''' The program's own printing and layout class over a PrintDocument. Positions and sizes are
''' millimetres from the top-left corner of an A4 page, fonts are in points and line widths in
''' millimetres. Every drawing call is recorded on the current page and the pages are drawn one
''' by one when the document prints. The Grid type is also used in pixels by frmMessage.
''' </summary>
Public Class cls_XPrinter

#Region " Types "

    Public Structure Box
        Public X1 As Single, Y1 As Single, X2 As Single, Y2 As Single
    End Structure

    Public Structure Single_Point
        Public X As Single, Y As Single
    End Structure

    Public Structure PolygoneStructure
        Public P() As Single_Point
    End Structure

    Public Enum xPrintOrientation
        xp_ORI_NOTSET = 0
        xp_ORI_PORTRAIT = 1
        xp_ORI_LANDSCAPE = 2
    End Enum

    Public Enum xPrint_HorizontalAlignment
        xP_HA_LEFT = 0
        xP_HA_CENTER = 1
        xP_HA_RIGHT = 2
    End Enum

    ''' <summary>
    ''' CENTER_TOP centres the text in the upper half of the box, so it stands above a text
    ''' centred in the same box.
    ''' </summary>
    Public Enum xPrint_VerticalAlignment
        xP_VA_TOP = 0
        xP_VA_CENTER = 1
        xP_VA_BOTTOM = 2
        xP_VA_CENTER_TOP = 3
    End Enum

    ''' <summary>
    ''' ClosedShape fills the shape with the fill colour and draws no outline. The other styles
    ''' draw the outline with the line width and colour.
    ''' </summary>
    Public Enum XPrint_DrawStyle
        constant_DrawStyle_ClosedShape = 0
        constant_DrawStyle_Transparent = 1
        xPrnt_Drawstyle_quarterSolid = 2
    End Enum

    ''' <summary>
    ''' Solid fills the inside with the fill colour (no colour given leaves it empty);
    ''' Transparent never fills.
    ''' </summary>
    Public Enum XPrint_FillStyle
        constant_FillStyle_Solid = 0
        xPrnt_Transparent = 1
    End Enum

    ''' <summary>
    ''' A layout grid addressed (column, row). Rows and columns given a size keep it; the rest
    ''' of the grid's height and width is shared equally among the others by
    ''' RecalculateGridCells. Merged cells are numbered 1, 2, ... in creation order, 0 being the
    ''' whole grid.
    ''' </summary>
    Public Class Grid
        Public CellsX As Integer
        Public CellsY As Integer
        Private gridX, gridY, gridWidth, gridHeight As Single
        Private setWidths(), setHeights() As Single
        Private colWidths(), rowHeights() As Single
        Private mergedCells As New List(Of Integer())

        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal cols As Integer, ByVal rows As Integer)
            gridX = x
            gridY = y
            gridWidth = width
            gridHeight = height
            CellsX = cols
            CellsY = rows
            ReDim setWidths(cols - 1)
            ReDim setHeights(rows - 1)
            For i As Integer = 0 To cols - 1
                setWidths(i) = -1
            Next
            For i As Integer = 0 To rows - 1
                setHeights(i) = -1
            Next
            mergedCells.Add({0, 0, cols - 1, rows - 1})
            RecalculateGridCells()
        End Sub

        Public Sub New(ByVal limits As Box, ByVal cols As Integer, ByVal rows As Integer)
            Me.New(limits.X1, limits.Y1, limits.X2 - limits.X1, limits.Y2 - limits.Y1, cols, rows)
        End Sub

        Public Sub SetRowHeight(ByVal row As Integer, ByVal height As Single)
            setHeights(row) = height
        End Sub

        Public Sub SetColWidth(ByVal col As Integer, ByVal width As Single)
            setWidths(col) = width
        End Sub

        Public Sub RecalculateGridCells()
            colWidths = shareRest(setWidths, gridWidth)
            rowHeights = shareRest(setHeights, gridHeight)
        End Sub

        Private Shared Function shareRest(ByVal sizes() As Single, ByVal total As Single) As Single()
            Dim result(sizes.GetUpperBound(0)) As Single
            Dim rest As Single = total
            Dim freeCount As Integer = 0
            For i As Integer = 0 To sizes.GetUpperBound(0)
                If sizes(i) < 0 Then
                    freeCount += 1
                Else
                    rest -= sizes(i)
                End If
            Next
            For i As Integer = 0 To sizes.GetUpperBound(0)
                If sizes(i) < 0 Then
                    result(i) = rest / freeCount
                Else
                    result(i) = sizes(i)
                End If
            Next
            Return result
        End Function

        Public Function CreateMergedCell(ByVal col1 As Integer, ByVal row1 As Integer, ByVal col2 As Integer, ByVal row2 As Integer) As Integer
            mergedCells.Add({col1, row1, col2, row2})
            Return mergedCells.Count - 1
        End Function

        Public Function cellStartX(ByVal col As Integer) As Single
            Dim x As Single = gridX
            For i As Integer = 0 To col - 1
                x += colWidths(i)
            Next
            Return x
        End Function

        Public Function cellStartY(ByVal row As Integer) As Single
            Dim y As Single = gridY
            For i As Integer = 0 To row - 1
                y += rowHeights(i)
            Next
            Return y
        End Function

        Public Function ColWidth(ByVal col As Integer) As Single
            Return colWidths(col)
        End Function

        Public Function GetGridCell(ByVal col As Integer, ByVal row As Integer) As Box
            Dim b As Box
            b.X1 = cellStartX(col)
            b.Y1 = cellStartY(row)
            b.X2 = b.X1 + colWidths(col)
            b.Y2 = b.Y1 + rowHeights(row)
            Return b
        End Function

        Public Function GetGridMergedCell(ByVal index As Integer) As Box
            Dim m() As Integer = mergedCells(index)
            Dim b As Box
            b.X1 = cellStartX(m(0))
            b.Y1 = cellStartY(m(1))
            b.X2 = cellStartX(m(2) + 1)
            b.Y2 = cellStartY(m(3) + 1)
            Return b
        End Function

        Public Function GetGridRight() As Single
            Return cellStartX(CellsX)
        End Function

        Public Function GetGridBottom() As Single
            Return cellStartY(CellsY)
        End Function
    End Class

#End Region

#Region " Attributes "

    Private Const ptPerMm As Single = 72.0! / 25.4!
    Private Const a4Width As Single = 210
    Private Const a4Height As Single = 297

    Private WithEvents myDocument As PrintDocument
    Private myPrinterName As String

    ' The recorded drawing calls and the orientation of each page.
    Private pages As List(Of List(Of Action(Of Graphics)))
    Private pageOrientations As List(Of xPrintOrientation)
    Private nextOrientation As xPrintOrientation
    Private printPageIndex As Integer

    Private printFont As Font
    Private fontColor As Color
    Private drawStyle As XPrint_DrawStyle
    Private lineWidth As Single
    Private lineColor As Color
    Private fillStyle As XPrint_FillStyle
    Private fillColor As Color

    ' Set for each page while it prints: drawing units per millimetre and whether the page goes
    ' to a preview bitmap.
    Private unitsPerMm As Single
    Private toPreview As Boolean

#End Region

#Region " Constructor and document "

    ''' <summary>
    ''' "" shows a print preview, "&lt;SELECT&gt;" lets the user pick the printer, any other
    ''' name prints to that printer.
    ''' </summary>
    Public Sub New(ByVal printerName As String)
        myPrinterName = printerName
    End Sub

    Public Sub IniPrinter()
        myDocument = New PrintDocument
        myDocument.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)
        If myPrinterName <> "" And myPrinterName <> "<SELECT>" Then
            myDocument.PrinterSettings.PrinterName = myPrinterName
        End If
        pages = New List(Of List(Of Action(Of Graphics)))
        pageOrientations = New List(Of xPrintOrientation)
        pages.Add(New List(Of Action(Of Graphics)))
        pageOrientations.Add(xPrintOrientation.xp_ORI_PORTRAIT)
        nextOrientation = xPrintOrientation.xp_ORI_PORTRAIT
        ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular))
        ChangeDrawingSettings(XPrint_DrawStyle.constant_DrawStyle_Transparent)
    End Sub

    ''' <summary>
    ''' Sets the orientation of the next page; a page still empty takes it at once.
    ''' </summary>
    Public Sub ChangePageOrientation(ByVal orientation As xPrintOrientation)
        If orientation = xPrintOrientation.xp_ORI_NOTSET Then Exit Sub
        If pages(pages.Count - 1).Count = 0 Then
            pageOrientations(pageOrientations.Count - 1) = orientation
        End If
        nextOrientation = orientation
    End Sub

    Public Sub NewPage()
        pages.Add(New List(Of Action(Of Graphics)))
        pageOrientations.Add(nextOrientation)
    End Sub

    ''' <summary>
    ''' Prints the recorded pages: a preview for "", the print dialog for "&lt;SELECT&gt;",
    ''' otherwise straight to the named printer.
    ''' </summary>
    Public Sub StartThePrinting()
        Select Case myPrinterName
            Case ""
                ShowPrintPreview()
            Case "<SELECT>"
                Dim dlg As New PrintDialog
                dlg.Document = myDocument
                If dlg.ShowDialog() = DialogResult.OK Then
                    myDocument.Print()
                End If
            Case Else
                myDocument.Print()
        End Select
    End Sub

    Public Sub ShowPrintPreview()
        Dim dlg As New PrintPreviewDialog
        dlg.Document = myDocument
        dlg.Bounds = Screen.PrimaryScreen.WorkingArea
        ' Mono's preview holds a ToolBar whose first button, print, does nothing; Windows' holds none.
        For Each bar As ToolBar In dlg.Controls.OfType(Of ToolBar)()
            AddHandler bar.ButtonClick, Sub(s As Object, e As ToolBarButtonClickEventArgs)
                                            If e.Button Is bar.Buttons(0) Then
                                                myDocument.PrintController = New StandardPrintController    ' the preview left its own
                                                myDocument.Print()
                                            End If
                                        End Sub
        Next
        dlg.ShowDialog()
    End Sub

    Private Sub myDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles myDocument.BeginPrint
        printPageIndex = 0
    End Sub

    Private Sub myDocument_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles myDocument.QueryPageSettings
        Dim landscape As Boolean = (pageOrientations(printPageIndex) = xPrintOrientation.xp_ORI_LANDSCAPE)
        If myDocument.PrintController.IsPreview Then
            ' Mono's preview page takes the paper size as it is and ignores Landscape.
            e.PageSettings.PaperSize = If(landscape, New PaperSize("A4", 1169, 827), New PaperSize("A4", 827, 1169))
        Else
            e.PageSettings.Landscape = landscape
        End If
    End Sub

    ''' <summary>
    ''' A preview page is a bitmap of 1/100 inch pixels; a printer page is drawn in points. Mono
    ''' places text by points on a printer whatever PageUnit says, so points are used there, and
    ''' a landscape page on portrait paper is turned by hand.
    ''' </summary>
    Private Sub myDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles myDocument.PrintPage
        Dim g As Graphics = e.Graphics
        toPreview = myDocument.PrintController.IsPreview
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        If toPreview Then
            g.PageUnit = GraphicsUnit.Pixel
            unitsPerMm = 100 / 25.4!
        Else
            g.PageUnit = GraphicsUnit.Point
            unitsPerMm = ptPerMm
            g.ResetTransform()
            If pageOrientations(printPageIndex) = xPrintOrientation.xp_ORI_LANDSCAPE And e.PageBounds.Width < e.PageBounds.Height Then
                g.TranslateTransform(a4Width * unitsPerMm, 0)
                g.RotateTransform(90)
            End If
        End If

        For Each drawCall As Action(Of Graphics) In pages(printPageIndex)
            drawCall(g)
        Next

        printPageIndex += 1
        e.HasMorePages = (printPageIndex < pages.Count)
    End Sub

#End Region

#Region " Settings "

    Public Sub ChangeFontSettings(ByVal newFont As Font, Optional ByVal newColor As Color = Nothing)
        printFont = newFont
        fontColor = If(newColor.IsEmpty, Color.Black, newColor)
    End Sub

    Public Sub ChangeDrawingSettings(ByVal newDrawStyle As XPrint_DrawStyle, Optional ByVal newLineWidth As Single = 0.1, Optional ByVal newLineColor As Color = Nothing,
                                     Optional ByVal newFillStyle As XPrint_FillStyle = XPrint_FillStyle.constant_FillStyle_Solid, Optional ByVal newFillColor As Color = Nothing)
        drawStyle = newDrawStyle
        lineWidth = newLineWidth
        lineColor = If(newLineColor.IsEmpty, Color.Black, newLineColor)
        fillStyle = newFillStyle
        fillColor = newFillColor
    End Sub

#End Region

#Region " Boxes "

    Public Function CreateBox(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Box
        Dim b As Box
        b.X1 = x1
        b.Y1 = y1
        b.X2 = x2
        b.Y2 = y2
        Return b
    End Function

    Public Shared Function RectangleFToBox(ByVal r As RectangleF) As Box
        Dim b As Box
        b.X1 = r.Left
        b.Y1 = r.Top
        b.X2 = r.Right
        b.Y2 = r.Bottom
        Return b
    End Function

    ''' <summary>
    ''' Corner radii in mm: top-left, top-right, bottom-right, bottom-left.
    ''' </summary>
    Public Function Edges(ByVal topLeft As Single, ByVal topRight As Single, ByVal bottomRight As Single, ByVal bottomLeft As Single) As Single()
        Return {topLeft, topRight, bottomRight, bottomLeft}
    End Function

#End Region

#Region " Drawing "

    Private Sub addCall(ByVal drawCall As Action(Of Graphics))
        pages(pages.Count - 1).Add(drawCall)
    End Sub

    Private Function U(ByVal mm As Single) As Single
        Return mm * unitsPerMm
    End Function

    ''' <summary>
    ''' Records a shape with the drawing settings of now: filled and/or outlined.
    ''' </summary>
    Private Sub addShape(ByVal makePath As Func(Of GraphicsPath))
        Dim doFill As Boolean = (fillStyle = XPrint_FillStyle.constant_FillStyle_Solid And Not fillColor.IsEmpty)
        Dim doLine As Boolean = (drawStyle <> XPrint_DrawStyle.constant_DrawStyle_ClosedShape)
        Dim fColor As Color = fillColor
        Dim lColor As Color = lineColor
        Dim lWidth As Single = lineWidth
        addCall(Sub(g As Graphics)
                    Using path As GraphicsPath = makePath()
                        If doFill Then
                            g.FillPath(New SolidBrush(fColor), path)
                        End If
                        If doLine Then
                            g.DrawPath(New Pen(lColor, U(lWidth)), path)
                        End If
                    End Using
                End Sub)
    End Sub

    Public Sub PrintBox(ByVal b As Box)
        PrintBox(b.X1, b.Y1, b.X2, b.Y2)
    End Sub

    Public Sub PrintBox(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        addShape(Function()
                     Dim p As New GraphicsPath
                     p.AddRectangle(New RectangleF(U(x1), U(y1), U(x2 - x1), U(y2 - y1)))
                     Return p
                 End Function)
    End Sub

    Public Sub PrintRectangleF(ByVal r As RectangleF)
        PrintBox(RectangleFToBox(r))
    End Sub

    Public Sub PrintLine(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        Dim lColor As Color = lineColor
        Dim lWidth As Single = lineWidth
        addCall(Sub(g As Graphics) g.DrawLine(New Pen(lColor, U(lWidth)), U(x1), U(y1), U(x2), U(y2)))
    End Sub

    Public Sub PrintRoundedRectangle(ByVal b As Box, ByVal radii() As Single)
        addShape(Function()
                     Dim p As New GraphicsPath
                     Dim corners() As PointF = {New PointF(b.X1, b.Y1), New PointF(b.X2, b.Y1), New PointF(b.X2, b.Y2), New PointF(b.X1, b.Y2)}
                     For i As Integer = 0 To 3
                         Dim r As Single = radii(i)
                         Dim c As PointF = corners(i)
                         If r <= 0 Then
                             p.AddLine(U(c.X), U(c.Y), U(c.X), U(c.Y))
                         Else
                             ' The arc's square lies inside the corner; arcs run clockwise from
                             ' the top-left corner at 180 degrees.
                             Dim ax As Single = If(i = 0 Or i = 3, c.X, c.X - 2 * r)
                             Dim ay As Single = If(i < 2, c.Y, c.Y - 2 * r)
                             p.AddArc(U(ax), U(ay), U(2 * r), U(2 * r), 180 + 90 * i, 90)
                         End If
                     Next
                     p.CloseFigure()
                     Return p
                 End Function)
    End Sub

    Public Sub PrintPolygone(ByVal poly As PolygoneStructure)
        Dim pts() As Single_Point = CType(poly.P.Clone(), Single_Point())
        addShape(Function()
                     Dim p As New GraphicsPath
                     p.AddPolygon(pts.Select(Function(sp) New PointF(U(sp.X), U(sp.Y))).ToArray())
                     Return p
                 End Function)
    End Sub

    ''' <summary>
    ''' Draws a copy of the image (the caller may draw over its bitmap afterwards) into the box.
    ''' A width or height of -1 fits the image to the box, keeping its proportions when
    ''' keepRatio is set.
    ''' </summary>
    Public Sub PrintImageInBox(ByVal img As Image, ByVal b As Box, ByVal width As Single, ByVal height As Single,
                               ByVal horizontal As xPrint_HorizontalAlignment, ByVal vertical As xPrint_VerticalAlignment, ByVal keepRatio As Boolean)
        Dim copy As Image = CType(img.Clone(), Image)
        Dim w As Single = If(width = -1, b.X2 - b.X1, width)
        Dim h As Single = If(height = -1, b.Y2 - b.Y1, height)
        If keepRatio Then
            Dim scale As Single = Math.Min(w / copy.Width, h / copy.Height)
            w = copy.Width * scale
            h = copy.Height * scale
        End If
        Dim pos As PointF = alignIn(b, New SizeF(w, h), horizontal, vertical)
        addCall(Sub(g As Graphics) g.DrawImage(copy, U(pos.X), U(pos.Y), U(w), U(h)))
    End Sub

    Private Shared Function alignIn(ByVal b As Box, ByVal size As SizeF, ByVal horizontal As xPrint_HorizontalAlignment, ByVal vertical As xPrint_VerticalAlignment) As PointF
        Dim pos As PointF
        Select Case horizontal
            Case xPrint_HorizontalAlignment.xP_HA_LEFT
                pos.X = b.X1
            Case xPrint_HorizontalAlignment.xP_HA_CENTER
                pos.X = (b.X1 + b.X2 - size.Width) / 2
            Case xPrint_HorizontalAlignment.xP_HA_RIGHT
                pos.X = b.X2 - size.Width
        End Select
        Select Case vertical
            Case xPrint_VerticalAlignment.xP_VA_TOP
                pos.Y = b.Y1
            Case xPrint_VerticalAlignment.xP_VA_CENTER
                pos.Y = (b.Y1 + b.Y2 - size.Height) / 2
            Case xPrint_VerticalAlignment.xP_VA_BOTTOM
                pos.Y = b.Y2 - size.Height
            Case xPrint_VerticalAlignment.xP_VA_CENTER_TOP
                pos.Y = (3 * b.Y1 + b.Y2) / 4 - size.Height / 2
        End Select
        Return pos
    End Function

#End Region

#Region " Text "

    Private Shared ReadOnly textFormat As StringFormat = makeTextFormat()

    Private Shared Function makeTextFormat() As StringFormat
        Dim sf As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
        sf.FormatFlags = StringFormatFlags.NoClip Or StringFormatFlags.MeasureTrailingSpaces
        Return sf
    End Function

    ''' <summary>
    ''' The font as drawn on the page. Mono draws fonts at 96 pixels per inch on both: a preview
    ''' bitmap has 1/100 inch pixels, so the size is scaled by 100/96 there, and on a printer
    ''' page in points by 72/96.
    ''' </summary>
    Private Function deviceFont(ByVal f As Font) As Font
        Return New Font(f.FontFamily, f.SizeInPoints * If(toPreview, 100, 72) / 96, f.Style)
    End Function

    ''' <summary>
    ''' Records text at a position in mm, the top-left corner of the text.
    ''' </summary>
    Private Sub addText(ByVal text As String, ByVal x As Single, ByVal y As Single)
        Dim f As Font = printFont
        Dim c As Color = fontColor
        addCall(Sub(g As Graphics)
                    g.DrawString(text, deviceFont(f), New SolidBrush(c), U(x), U(y), textFormat)
                End Sub)
    End Sub

    Public Sub PrintText(ByVal pos As Point, ByVal text As String)
        addText(text, pos.X, pos.Y)
    End Sub

    ''' <summary>
    ''' Prints text inside the box, the margin (mm, may be negative) kept from its edges. Text
    ''' wider than the box wraps; a single word is not broken.
    ''' </summary>
    Public Sub PrintTextInBox(ByVal b As Box, ByVal text As String, Optional ByVal margin As Single = 0.5,
                              Optional ByVal horizontal As xPrint_HorizontalAlignment = xPrint_HorizontalAlignment.xP_HA_LEFT,
                              Optional ByVal vertical As xPrint_VerticalAlignment = xPrint_VerticalAlignment.xP_VA_CENTER)
        Dim inner As Box = CreateBox(b.X1 + margin, b.Y1 + margin, b.X2 - margin, b.Y2 - margin)
        Dim width As Single = inner.X2 - inner.X1
        Dim size As SizeF = measure(text, printFont, If(text.Contains(" "), width, 0))
        Dim pos As PointF = alignIn(inner, size, horizontal, vertical)
        ' The lines are aligned across the box; text that fits is kept on its lines, since a
        ' printer may measure it a little wider.
        Dim lineAlign As StringAlignment = CType(horizontal, StringAlignment)
        Dim fits As Boolean = (size.Width <= width) OrElse Not text.Contains(" ")
        Dim f As Font = printFont
        Dim c As Color = fontColor
        addCall(Sub(g As Graphics)
                    Using sf As StringFormat = CType(textFormat.Clone(), StringFormat)
                        sf.Alignment = lineAlign
                        If fits Then
                            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
                        End If
                        g.DrawString(text, deviceFont(f), New SolidBrush(c), New RectangleF(U(inner.X1), U(pos.Y), U(width), U(size.Height)), sf)
                    End Using
                End Sub)
    End Sub

    ''' <summary>
    ''' Measures text in mm, wrapped at maxWidth mm when it is &gt; 0.
    ''' </summary>
    Private Shared Function measure(ByVal text As String, ByVal f As Font, Optional ByVal maxWidth As Single = 0, Optional ByRef lines As Integer = 0) As SizeF
        Using bmp As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.PageUnit = GraphicsUnit.Pixel
                Dim chars As Integer
                Dim layout As New SizeF(If(maxWidth > 0, maxWidth * g.DpiX / 25.4!, 100000), 100000)
                Dim s As SizeF = g.MeasureString(text, f, layout, textFormat, chars, lines)
                Return New SizeF(s.Width * 25.4! / g.DpiX, s.Height * 25.4! / g.DpiY)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The size in mm of text in the given font, or in the current font.
    ''' </summary>
    Public Function GetTextSize(ByVal text As String, Optional ByVal f As Font = Nothing) As SizeF
        Return measure(text, If(f, printFont))
    End Function

    ''' <summary>
    ''' The largest font size, at most maxSize, at which the text fits the width (mm).
    ''' </summary>
    Public Function GetMaxTextSize(ByVal text As String, ByVal width As Single, ByVal maxSize As Single, ByVal f As Font) As Single
        Dim textWidth As Single = GetTextSize(text, New Font(f.FontFamily, maxSize, f.Style)).Width
        If textWidth <= width Then
            Return maxSize
        End If
        Return maxSize * width / textWidth
    End Function

    ''' <summary>
    ''' The number of lines the text takes in the current font when wrapped at width minus
    ''' twice the margin (mm).
    ''' </summary>
    Public Function GetTextLines(ByVal text As String, ByVal width As Single, ByVal margin As Single) As Integer
        Dim lines As Integer
        measure(text, printFont, width - 2 * margin, lines)
        Return lines
    End Function

    ''' <summary>
    ''' Cuts the text so that it fits on one line in the box, margin (mm) kept on both sides.
    ''' </summary>
    Public Function truncateText(ByVal text As String, ByVal b As Box, ByVal margin As Single) As String
        Dim width As Single = b.X2 - b.X1 - 2 * margin
        Do While text.Length > 0 AndAlso GetTextSize(text).Width > width
            text = text.Substring(0, text.Length - 1)
        Loop
        Return text
    End Function

#End Region

#Region " SVG "

    ''' <summary>
    ''' Prints a plain SVG file as large as fits in the box, keeping its proportions, centred.
    ''' Drawn are rect, circle, line, polygon, path (M, L, H, V, Z, absolute) and text with their
    ''' fill, stroke, stroke-width, font-size and text-anchor attributes.
    ''' </summary>
    Public Sub PrintSvgImageInBoxMaxSize(ByVal fileName As String, ByVal b As Box)
        Dim svg As XElement = XElement.Load(fileName)
        Dim vb() As Single = Array.ConvertAll(svg.@viewBox.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries), Function(s) CSng(Val(s)))
        Dim scale As Single = Math.Min((b.X2 - b.X1) / vb(2), (b.Y2 - b.Y1) / vb(3))
        Dim ox As Single = (b.X1 + b.X2 - vb(2) * scale) / 2 - vb(0) * scale
        Dim oy As Single = (b.Y1 + b.Y2 - vb(3) * scale) / 2 - vb(1) * scale
        Dim keepFont As Font = printFont, keepColor As Color = fontColor

        For Each el As XElement In svg.Descendants()
            Dim fillAttr As String = If(el.@fill, "black")
            ChangeDrawingSettings(If(el.@stroke Is Nothing, XPrint_DrawStyle.constant_DrawStyle_ClosedShape, XPrint_DrawStyle.constant_DrawStyle_Transparent),
                                  CSng(Val(If(el.Attribute("stroke-width")?.Value, "1"))) * scale, svgColor(el.@stroke), ,
                                  If(fillAttr = "none", Nothing, svgColor(fillAttr)))
            Dim n As Func(Of String, Single) = Function(a) CSng(Val(el.Attribute(a)?.Value))
            Select Case el.Name.LocalName
                Case "rect"
                    PrintBox(ox + n("x") * scale, oy + n("y") * scale, ox + (n("x") + n("width")) * scale, oy + (n("y") + n("height")) * scale)
                Case "circle"
                    Dim poly As PolygoneStructure
                    ReDim poly.P(35)
                    For i As Integer = 0 To 35
                        poly.P(i).X = ox + (n("cx") + n("r") * Math.Cos(i * Math.PI / 18)) * scale
                        poly.P(i).Y = oy + (n("cy") + n("r") * Math.Sin(i * Math.PI / 18)) * scale
                    Next
                    PrintPolygone(poly)
                Case "line"
                    PrintLine(ox + n("x1") * scale, oy + n("y1") * scale, ox + n("x2") * scale, oy + n("y2") * scale)
                Case "polygon", "path"
                    Dim poly As PolygoneStructure
                    poly.P = svgPoints(If(el.@points, el.@d)).Select(Function(p) New Single_Point With {.X = ox + p.X * scale, .Y = oy + p.Y * scale}).ToArray()
                    PrintPolygone(poly)
                Case "text"
                    Dim size As Single = If(el.Attribute("font-size") Is Nothing, 16, n("font-size"))
                    ChangeFontSettings(New Font(If(el.Attribute("font-family")?.Value, "Arial"), size * scale * 72 / 25.4!,
                                                If(el.Attribute("font-weight")?.Value = "bold", FontStyle.Bold, FontStyle.Regular)), svgColor(fillAttr))
                    Dim textSize As SizeF = GetTextSize(el.Value)
                    Dim x As Single = ox + n("x") * scale
                    Select Case el.Attribute("text-anchor")?.Value
                        Case "middle"
                            x -= textSize.Width / 2
                        Case "end"
                            x -= textSize.Width
                    End Select
                    ' y is the baseline; the font's ascent is about 0.8 of its size.
                    addText(el.Value, x, oy + (n("y") - size * 0.8!) * scale)
            End Select
        Next

        ChangeFontSettings(keepFont, keepColor)
    End Sub

    Private Shared Function svgColor(ByVal value As String) As Color
        If value Is Nothing OrElse value = "none" Then Return Nothing
        If value.StartsWith("#") Then Return ColorTranslator.FromHtml(value)
        Return Color.FromName(value)
    End Function

    ''' <summary>
    ''' The points of a polygon's points list or of a path of absolute M, L, H, V and Z.
    ''' </summary>
    Private Shared Function svgPoints(ByVal data As String) As List(Of PointF)
        Dim tokens As New List(Of String)(Text.RegularExpressions.Regex.Matches(data, "[MLHVZmlhvz]|-?[\d.]+").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Value))
        Dim pts As New List(Of PointF)
        Dim cmd As String = "L"
        Dim cur As PointF
        Dim i As Integer = 0
        Do While i < tokens.Count
            If Char.IsLetter(tokens(i)(0)) Then
                cmd = tokens(i).ToUpper()
                i += 1
                Continue Do
            End If
            Select Case cmd
                Case "H"
                    cur.X = CSng(Val(tokens(i)))
                    i += 1
                Case "V"
                    cur.Y = CSng(Val(tokens(i)))
                    i += 1
                Case Else
                    cur = New PointF(CSng(Val(tokens(i))), CSng(Val(tokens(i + 1))))
                    i += 2
            End Select
            pts.Add(cur)
        Loop
        Return pts
    End Function

#End Region

End Class
