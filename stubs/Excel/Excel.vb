' Stand-in for Microsoft Excel (Microsoft.Office.Interop.Excel): Excel is a host program with no COM here.
' It holds only the members that Shift plan calls, with the names and shapes of the interop assembly,
' and hands the reading and writing of the .xlsx files to ClosedXML.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Friend openBooks As New List(Of XLWorkbook)
        Public Property DisplayAlerts As Boolean = True
        ''' <summary>
        ''' Visible is only stored in this stub; in Excel, setting it shows or hides the application
        ''' window.
        ''' </summary>
        Public Property Visible As Boolean
        Public ReadOnly Property ErrorCheckingOptions As New ErrorCheckingOptions

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks(Me)
            End Get
        End Property

        Public Sub Quit()
            For Each b In openBooks
                b.Dispose()
            Next
            openBooks.Clear()
        End Sub
    End Class

    Public Class ErrorCheckingOptions
        ''' <summary>
        ''' The value is only kept here and changes nothing; in Excel, turning it off stops the
        ''' error check that marks numbers stored as text.
        ''' </summary>
        Public Property NumberAsText As Boolean = True
    End Class

    Public Class Workbooks
        Private app As Application

        Friend Sub New(a As Application)
            app = a
        End Sub

        Public Function Open(Filename As String) As Workbook
            Dim b As New XLWorkbook(Filename)
            app.openBooks.Add(b)
            Return New Workbook(app, b)
        End Function
    End Class

    Public Class Workbook
        Private app As Application
        Private book As XLWorkbook

        Friend Sub New(a As Application, b As XLWorkbook)
            app = a
            book = b
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(app, book)
            End Get
        End Property

        Public Sub Save()
            book.Save()
        End Sub

        ' Changes not saved before are dropped, as with Close(False).
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            app.openBooks.Remove(book)
            book.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private app As Application
        Private book As XLWorkbook

        Friend Sub New(a As Application, b As XLWorkbook)
            app = a
            book = b
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return book.Worksheets.Count
            End Get
        End Property

        ' Sheets are numbered from 1, as in Excel.
        Default Public ReadOnly Property Item(Index As Integer) As Worksheet
            Get
                ' Only a position is taken here, whereas Excel's Sheets also accepts a sheet name.
                Return New Worksheet(app, book.Worksheet(Index))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private app As Application
        Private sheet As IXLWorksheet

        Friend Sub New(a As Application, s As IXLWorksheet)
            app = a
            sheet = s
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return sheet.Name
            End Get
        End Property

        ' Takes "A1", "F6:H36", whole rows "4:4" / "5:24" and whole columns "G:G".
        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Return New Range(app, sheet, Cell1)
            End Get
        End Property
    End Class

    Public Class Range
        Private sheet As IXLWorksheet
        Private address As String

        Friend Sub New(a As Application, s As IXLWorksheet, addr As String)
            Application = a
            sheet = s
            address = addr
        End Sub

        Public ReadOnly Property Application As Application

        Private ReadOnly Property isRows As Boolean
            Get
                Return address Like "#*:#*"
            End Get
        End Property

        Private ReadOnly Property isColumns As Boolean
            Get
                Return address Like "[A-Z]*:[A-Z]*" And Not address Like "*#*"
            End Get
        End Property

        Private ReadOnly Property xlRange As IXLRange
            Get
                Return sheet.Range(address)
            End Get
        End Property

        Private ReadOnly Property firstCell As IXLCell
            Get
                Return xlRange.FirstCell()
            End Get
        End Property

        ' A 2-D array fills the range from its top left cell, one array element per cell;
        ' any other value goes into every cell of the range.
        Public Property Value As Object
            Get
                ' Only the top left cell is read, so a range of several cells gives one value
                ' here, whereas Excel gives a 2-D array of all its cells.
                Dim v As XLCellValue = firstCell.Value
                If v.IsBlank Then Return Nothing
                If v.IsDateTime Then Return v.GetDateTime()
                If v.IsTimeSpan Then Return v.GetTimeSpan().TotalDays
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                Return v.ToString()
            End Get
            Set(value As Object)
                Dim arr = TryCast(value, Array)
                If arr IsNot Nothing AndAlso arr.Rank = 2 Then
                    For r = 0 To arr.GetUpperBound(0)
                        For c = 0 To arr.GetUpperBound(1)
                            ' Every array element is written, even past the range's last row or
                            ' column, whereas Excel fills only the cells of the range itself.
                            sheet.Cell(firstCell.Address.RowNumber + r, firstCell.Address.ColumnNumber + c).Value = XLCellValue.FromObject(arr.GetValue(r, c))
                        Next
                    Next
                Else
                    xlRange.Value = XLCellValue.FromObject(value)
                End If
            End Set
        End Property

        ' As in Excel: dates come as their day number from 30.12.1899.
        Public ReadOnly Property Value2 As Object
            Get
                Dim v As XLCellValue = firstCell.Value
                If v.IsDateTime Then Return v.GetDateTime().ToOADate()
                Return Value
            End Get
        End Property

        ' Whole rows or columns: shifts the rest down or right, as Excel does with Insert().
        Public Sub Insert()
            If isRows Then
                sheet.Row(CInt(address.Split(":"c)(0))).InsertRowsAbove(CInt(address.Split(":"c)(1)) - CInt(address.Split(":"c)(0)) + 1)
            ElseIf isColumns Then
                sheet.Column(address.Split(":"c)(0)).InsertColumnsBefore(sheet.Columns(address).Count())
            Else
                xlRange.InsertRowsAbove(xlRange.RowCount())
            End If
        End Sub

        Public Sub Delete()
            If isRows Then
                sheet.Rows(address).Delete()
            ElseIf isColumns Then
                sheet.Columns(address).Delete()
            Else
                ' A range that is not whole rows or columns always shifts up here; Excel's Delete
                ' without an argument picks the direction from the range's shape.
                xlRange.Delete(XLShiftDeletedCells.ShiftCellsUp)
            End If
        End Sub

        Public ReadOnly Property Interior As Interior
            Get
                ' Interior is built on the first cell only, so setting Color fills just that cell,
                ' whereas Excel fills the whole range.
                Return New Interior(firstCell)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(xlRange)
            End Get
        End Property

        ' Nothing when the cell has no comment.
        Public ReadOnly Property Comment As Comment
            Get
                If Not firstCell.HasComment Then Return Nothing
                Return New Comment(firstCell.GetComment().Text)
            End Get
        End Property

        Public Function AddComment(Optional Text As Object = Nothing) As Comment
            firstCell.CreateComment().AddText(CStr(Text))
            Return New Comment(CStr(Text))
        End Function
    End Class

    Public Class Interior
        Private cell As IXLCell

        Friend Sub New(c As IXLCell)
            cell = c
        End Sub

        ' Read as Excel's colour number (red + green * 256 + blue * 65536, as VB's RGB gives it); a cell
        ' without fill reads white. Takes such a number or a System.Drawing.Color.
        Public Property Color As Object
            Get
                If cell.Style.Fill.PatternType = XLFillPatternValues.None Then Return RGB(255, 255, 255)
                Dim xc As XLColor = cell.Style.Fill.BackgroundColor
                Dim c As System.Drawing.Color
                If xc.ColorType = XLColorType.Theme Then
                    c = tinted(cell.Worksheet.Workbook.Theme.ResolveThemeColor(xc.ThemeColor).Color, xc.ThemeTint)
                Else
                    c = xc.Color
                End If
                Return RGB(c.R, c.G, c.B)
            End Get
            Set(value As Object)
                Dim c As System.Drawing.Color
                If TypeOf value Is System.Drawing.Color Then
                    c = value
                Else
                    Dim n As Integer = CInt(value)
                    c = System.Drawing.Color.FromArgb(n And 255, (n >> 8) And 255, (n >> 16) And 255)
                End If
                cell.Style.Fill.SetBackgroundColor(XLColor.FromColor(c))
            End Set
        End Property

        ' Excel's tint of a theme colour: the lightness is scaled toward black (tint < 0) or white.
        Private Shared Function tinted(c As System.Drawing.Color, tint As Double) As System.Drawing.Color
            If tint = 0 Then Return c
            Dim h As Double = c.GetHue() / 360, s As Double = c.GetSaturation(), l As Double = c.GetBrightness()
            l = If(tint < 0, l * (1 + tint), l * (1 - tint) + tint)
            Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s), p As Double = 2 * l - q
            Dim part = Function(t As Double) As Integer
                           t = If(t < 0, t + 1, If(t > 1, t - 1, t))
                           Dim v As Double = If(t < 1 / 6, p + (q - p) * 6 * t, If(t < 0.5, q, If(t < 2 / 3, p + (q - p) * (2 / 3 - t) * 6, p)))
                           Return CInt(Math.Round(v * 255))
                       End Function
            Return System.Drawing.Color.FromArgb(part(h + 1 / 3), part(h), part(h - 1 / 3))
        End Function
    End Class

    Public Class Font
        Private rng As IXLRange

        Friend Sub New(r As IXLRange)
            rng = r
        End Sub

        Public Property Bold As Boolean
            Get
                Return rng.FirstCell().Style.Font.Bold
            End Get
            Set(value As Boolean)
                rng.Style.Font.Bold = value
            End Set
        End Property
    End Class

    Public Class Comment
        Private commentText As String

        Friend Sub New(t As String)
            commentText = t
        End Sub

        Public Function Text() As String
            Return commentText
        End Function
    End Class

End Namespace
