Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' cls_XPrinter: the grid layout rules, the page recording, J12 "Create PDF file" and J19's print from
''' the preview through the program's own code. The PDF tests need the PDFCreator queue (the default
''' printer) of stubs/cups-pdf/setup.sh; the program's setting pdfCreatorOutputFileName is pointed at
''' the file that set-up names.
''' </summary>
Public Class PrinterTests

    Private Shared Function cellOf(b As cls_XPrinter.Box) As Single()
        ' Puts a box's four corners in an array so that Assert.Equal can compare a whole cell at
        ' once.
        Return {b.X1, b.Y1, b.X2, b.Y2}
    End Function

    <Fact>
    Sub RecalculateGridCellsSharesTheRestAmongUnsetRowsAndColumns()
        Dim g As New cls_XPrinter.Grid(10, 5, 100, 50, 3, 3)
        g.SetColWidth(0, 40)
        g.SetRowHeight(0, 20)
        g.SetRowHeight(2, 0)    ' a zero height is kept, not shared
        g.RecalculateGridCells()

        ' Column 0 takes 40 of the 100 width and the other two share 60, so column 2 runs from 10
        ' + 40 + 30 = 80 to 110; row 1 gets all of 50 - 20 - 0 = 30, so it runs from 5 + 20 = 25
        ' to 55.
        Assert.Equal({80.0F, 25.0F, 110.0F, 55.0F}, cellOf(g.GetGridCell(2, 1)))
        Assert.Equal(55.0F, g.cellStartY(2))
        Assert.Equal(110.0F, g.GetGridRight)
        Assert.Equal(55.0F, g.GetGridBottom)
    End Sub

    <Fact>
    Sub MergedCellsAreNumberedInCreationOrderAfterTheWholeGrid()
        Dim g As New cls_XPrinter.Grid(New cls_XPrinter.Box With {.X1 = 0, .Y1 = 0, .X2 = 90, .Y2 = 30}, 3, 3)
        g.RecalculateGridCells()

        ' In a 90 x 30 box each cell is 30 x 10; merges are numbered from 1 in the order they are
        ' made, and number 0 stands for the whole grid.
        Assert.Equal(1, g.CreateMergedCell(0, 0, 2, 0))
        Assert.Equal(2, g.CreateMergedCell(1, 1, 2, 2))
        Assert.Equal({0.0F, 0.0F, 90.0F, 30.0F}, cellOf(g.GetGridMergedCell(0)))
        Assert.Equal({0.0F, 0.0F, 90.0F, 10.0F}, cellOf(g.GetGridMergedCell(1)))
        Assert.Equal({30.0F, 10.0F, 90.0F, 30.0F}, cellOf(g.GetGridMergedCell(2)))
    End Sub

    <Fact>
    Sub RecordedPagesPrintOneByOneWithTheirOrientation()
        Dim pr As New cls_XPrinter("")
        pr.IniPrinter()
        pr.ChangePageOrientation(cls_XPrinter.xPrintOrientation.xp_ORI_LANDSCAPE)
        pr.PrintBox(10, 5, 287, 200)
        pr.ChangePageOrientation(cls_XPrinter.xPrintOrientation.xp_ORI_PORTRAIT)
        pr.NewPage()
        pr.PrintText(New Point(10, 10), "page two")

        ' myDocument is private, so it is read by reflection; the PreviewPrintController renders
        ' each page to an image instead of sending it to a printer.
        Dim doc As PrintDocument = GetType(cls_XPrinter).GetProperty("myDocument", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pr)
        Dim preview As New PreviewPrintController
        doc.PrintController = preview
        doc.Print()

        Dim pages = preview.GetPreviewPageInfo()
        Assert.Equal(2, pages.Length)
        ' A landscape page image is wider than it is tall, and a portrait one is taller than it is
        ' wide.
        Assert.True(pages(0).Image.Width > pages(0).Image.Height)
        Assert.True(pages(1).Image.Width < pages(1).Image.Height)
    End Sub

    <Fact>
    Sub J12_CreatePdfFileWritesThePlanAsPdf()
        StartWithSampleData()

        Dim month As Date = #3/1/2030#
        Dim sp As New clsShiftPlan With {.validityStart = month, .validityEnd = month.AddMonths(1).AddDays(-1),
                                         .shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release}
        ' d = 0 To 30 gives one plan day for each of the 31 days of March 2030.
        For d = 0 To 30
            sp.days.days.Add(New clsShiftPlanDay(month.AddDays(d)))
        Next
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "PrinterTests", "plan.pdf")
        ' Deleting first means the file read below can only be one that this run wrote.
        File.Delete(fileName)

        Assert.True(createPDFshiftplan(sp, "", fileName))

        ' The output name "-" makes pdftotext write the text to standard output, which is read to
        ' its end.
        Dim text As String = Process.Start(New ProcessStartInfo("pdftotext", """" & fileName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8}).StandardOutput.ReadToEnd()
        Assert.Contains("Plan de travail", text)
        Assert.Contains("(plan général)", text)
        ' 31.03.30 is the plan's last day in dd.MM.yy form.
        Assert.Contains("31.03.30", text)
    End Sub

    <Fact>
    Sub J19_PreviewsPrintButtonPrintsTheCongeMonthToThePdfPrinter()
        StartWithSampleData()
        Dim target As String = File.ReadAllLines("/etc/cups/shiftplan-pdf-target")(0)
        ' The target is removed first so that the wait below ends only on a file that this print
        ' writes.
        File.Delete(target)
        Dim tools As New frmCongeWishTools
        tools.tbFirstMonth.Text = "03.2027"

        ' The preview as the program opens it: its toolbar's first button is clicked, then it is closed.
        Dialogs(Sub() CallPrivate(tools, "btnPrint_Click", Nothing, EventArgs.Empty),
                Function(f)
                    Dim bar As ToolBar = f.Controls.OfType(Of ToolBar)().Single()
                    ' OnButtonClick is protected, so it is called through CallPrivate with the
                    ' first toolbar button, the preview's print button.
                    CallPrivate(bar, "OnButtonClick", New ToolBarButtonClickEventArgs(bar.Buttons(0)))
                    f.Close()
                    Return True
                End Function)

        ' Waits at most 151 times 200 ms, about 30 s, for the printer queue to write the PDF, and
        ' leaves as soon as the file exists.
        For waited = 0 To 150
            If File.Exists(target) Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Dim images As String = Process.Start(New ProcessStartInfo("pdfimages", "-list """ & target & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Assert.Contains(" 950  1385 ", images)    ' the month's image, 190 x 277 mm at 5 px per mm
    End Sub

End Class
