' Imports shift data from an Excel workbook into the currently shown shift plan. Loading a file
' starts a hidden Excel instance and lists its worksheets. The test buttons read the row and
' column numbers typed by the user into form fields, show sample values, and select the worksheet.
' The import then reads one agent per column and one day per row into the plan's days, using those
' fields and the last selected worksheet. Because the import relies on fields set by the agent and
' date tests, both tests must run first; the Excel objects stay open until another file is loaded
' or the form closes.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmExcelImport
    ''' <summary>
    ''' Chain of Excel COM objects opened by the load button and kept for all later reads;
    ''' freeMemory sets them all to Nothing and quits the application.
    ''' </summary>
    Dim xlApp As Excel.Application = Nothing
    Dim xlWorkBooks As Excel.Workbooks = Nothing
    Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
    Dim xlWorkSheet As Excel.Worksheet = Nothing
    Dim xlWorkSheets As Excel.Sheets = Nothing
    Dim xlCells As Excel.Range = Nothing

    Dim currentFileName As String = ""
    ''' <summary>
    ''' Zero-based list box index of the chosen sheet; -1 means no sheet is chosen, and every test
    ''' button exits early in that case.
    ''' </summary>
    Dim selectedWorkSheetIndex As Integer = -1
    ''' <summary>
    ''' The agent and date fields are filled only by the test buttons, and the import reads them as
    ''' they were last set.
    ''' </summary>
    Dim agentRow As Integer
    Dim agentStartCol As Integer
    Dim agentEndCol As Integer
    Dim dateCol As Integer
    Dim dateStartRow As Integer
    Dim dateEndRow As Integer
    Dim anciensoldeRow As Integer
    Dim congeLastRow As Integer
    Dim congeThisRow As Integer

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim ofdExcel As New OpenFileDialog
        ofdExcel.InitialDirectory = Application.StartupPath
        ' If the dialog is cancelled, FileName stays empty and the current path and fields are
        ' left unchanged.
        ofdExcel.ShowDialog()
        If Not ofdExcel.FileName = "" Then
            tbFileName.Text = ofdExcel.FileName
            clearFields()
        End If
    End Sub

    Private Sub btnLoadExcelFile_Click(sender As Object, e As EventArgs) Handles btnLoadExcelFIle.Click
        Dim msg As String = ""

        If IO.File.Exists(currentFileName) Then
            ' Quits any Excel instance from a previous load before a new one is started, so only
            ' one stays open per form.
            freeMemory()

            msg &= "File exists." & vbCrLf


            ' now open and read the plan

            ' instantiate necessary vars
            xlApp = New Excel.Application
            ' Turns off Excel prompts, so that the later Quit call does not ask about saving the
            ' workbook.
            xlApp.DisplayAlerts = False
            xlWorkBooks = xlApp.Workbooks
            xlWorkBook = xlWorkBooks.Open(currentFileName)
            xlApp.Visible = False
            xlWorkSheets = xlWorkBook.Sheets


            ' list to list box
            msg &= "Listing worksheets"
            lbSheets.Items.Clear()
            ' Excel sheet collections are one-based, so sheet i lands at list index i-1; the tests
            ' add 1 to the selected index for the same reason.
            For i = 1 To xlWorkSheets.Count
                xlWorkSheet = xlWorkSheets(i)
                lbSheets.Items.Add(xlWorkSheet.Name)
            Next

            ' The import tab is shown only after a successful open, so its buttons cannot reach
            ' unset Excel objects through this path.
            tabExcelImport.Visible = True

        Else
            tabExcelImport.Visible = False
            myMessage = New frmMessage("e", "File not found", "File not found: " & currentFileName, Nothing)

        End If
    End Sub

    Private Sub freeMemory()
        ' clear Excel-related instances from RAM
        xlCells = Nothing
        xlWorkSheet = Nothing
        xlWorkSheets = Nothing
        xlWorkBook = Nothing
        xlWorkBooks = Nothing
        ' Quit is called only when an instance exists, because this also runs on a first load and
        ' on closing the form.
        If Not IsNothing(xlApp) Then xlApp.Quit()
        xlApp = Nothing
    End Sub


    Private Sub tbFileName_TextChanged(sender As Object, e As EventArgs) Handles tbFileName.TextChanged
        currentFileName = tbFileName.Text
    End Sub

    Private Sub lbSheets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSheets.SelectedIndexChanged
        selectedWorkSheetIndex = lbSheets.SelectedIndex
    End Sub

    Private Sub btnNameTest_Click(sender As Object, e As EventArgs) Handles btnNameTest.Click
        If selectedWorkSheetIndex = -1 Then
            Exit Sub
        End If

        ' get vars
        If Not (IsNumeric(tbAgentRow.Text) And IsNumeric(tbAgentStartCol.Text) And IsNumeric(tbAgentEndCol.Text)) Then
            myMessage = New frmMessage("e", "Error in format.", "The row and the columns must be numbers.", Nothing)
            Exit Sub
        End If
        ' The text is converted implicitly to Integer; IsNumeric above has already rejected
        ' non-numeric input.
        agentRow = tbAgentRow.Text
        agentStartCol = tbAgentStartCol.Text
        agentEndCol = tbAgentEndCol.Text

        ' select worksheet
        xlWorkSheet = xlWorkSheets(selectedWorkSheetIndex + 1)

        Dim str As String = "Agents: "
        Dim name As String
        ' Reads the agent row across the column range and lists only names the agent list knows,
        ' since getAgentIndex returns -1 for unknown names.
        For i = agentStartCol To agentEndCol
            name = xlWorkSheet.Range(columnLetter(i) & agentRow).Value2
            If mysett.agents.getAgentIndex(name) <> -1 Then
                str &= name & "; "
            End If
        Next
        lblAgents.Text = str
    End Sub

    Private Function columnLetter(col As Integer) As String
        Dim result As String = ""
        ' Shifting to zero-based lets the modulo split the number into base-26 digits, with 0 to
        ' 25 mapped to A to Z.
        col -= 1 ' first column has to be 0 because of modulo calculation later
        If col >= 0 And col < 26 Then
            result = Chr(65 + col)
        ElseIf col >= 26 Then
            ' Example: column 28 becomes 27, which splits into columnLetter(1) & columnLetter(2),
            ' giving "AB"; column 703 becomes 702, giving columnLetter(27) & "A", which is "AAA".
            ' A column below 1 returns an empty string.
            result = columnLetter(col \ 26) & columnLetter(col Mod 26 + 1)
        End If
        Return result
    End Function

    Private Sub btnDateTest_Click(sender As Object, e As EventArgs) Handles btnDateTest.Click
        If selectedWorkSheetIndex = -1 Then
            Exit Sub
        End If

        ' get vars
        Dim isDateOutOfBounds As Boolean = False
        If Not (IsNumeric(tbDateRow.Text) And IsNumeric(tbDateCol.Text)) Then
            myMessage = New frmMessage("e", "Error in format.", "The row and the column must be numbers.", Nothing)
            Exit Sub
        End If
        dateStartRow = tbDateRow.Text
        dateCol = tbDateCol.Text

        ' select worksheet
        xlWorkSheet = xlWorkSheets(selectedWorkSheetIndex + 1)

        Dim str As String = "Dates: "
        Dim col As Integer = dateCol
        ' The month length is taken from the first date cell, so a start date of 1 Feb 2016 gives
        ' 29 rows and dateEndRow = dateStartRow + 28.
        Dim curDate As Date = getDateFromExcelRange(xlWorkSheet, col, dateStartRow)
        Dim rowcount As Integer = Date.DaysInMonth(curDate.Year, curDate.Month)
        dateEndRow = dateStartRow + rowcount - 1

        lbDates.Items.Clear()
        ' Each row is read again instead of being counted up from the first date, so a sheet with
        ' a gap in its dates still shows each cell's own value.
        For i = dateStartRow To dateEndRow
            curDate = getDateFromExcelRange(xlWorkSheet, col, i)
            ' Any date outside the plan's validity period turns on the warning label; the dates
            ' are still listed.
            If curDate < currentlyShownShiftPlan.validityStart Or curDate > currentlyShownShiftPlan.validityEnd Then
                isDateOutOfBounds = True
            End If

            lbDates.Items.Add(curDate.ToString("dd.MM.yyyy"))
        Next
        ' dateEndRow now holds the last day row that the import will loop to.
        lblDateWarning.Visible = isDateOutOfBounds
    End Sub

    Private Function getDateFromExcelRange(ws As Excel.Worksheet, col As Integer, row As Integer) As Date
        ' Value2 holds the Excel serial day number, converted here to Integer; an empty cell
        ' becomes 0.
        Dim numDate As Integer = ws.Range(columnLetter(col) & row).Value2
        ' Serial numbers count from 30 Dec 1899, so 2 gives 1 Jan 1900 and 0 gives 30 Dec 1899.
        Return DateAdd(DateInterval.Day, numDate, New Date(1899, 12, 30))
    End Function


    Private Sub btnExcelImport_Click(sender As Object, e As EventArgs) Handles btnExcelImport.Click
        Dim blue, green As Integer
        Dim pink, yellow, white As Integer
        Dim i, x, j, k As Integer
        Dim officetypes As Collections.Generic.List(Of String)
        Dim agent As String
        Dim id_agent As Integer
        Dim startDate As Date
        Dim curDate As Date
        Dim colorPickerComb As Integer
        Dim ws_ShiftName As String
        Dim xl_color As Integer
        Dim ShiftComment As String
        Dim officetype_id, shifttype_id As Integer
        Dim Traineeshift As Boolean
        Dim id_cmt As Integer
        Dim newAgentShift As clsAgentShift

        tbExcelImportLog.Text = "Doing Excel import..."
        ' The progress bar runs over the agent column numbers themselves and is advanced to each
        ' column after it is processed.
        pbProgress.Minimum = agentStartCol
        pbProgress.Maximum = agentEndCol
        pbProgress.Value = pbProgress.Minimum


        ' show warning
        myMessage = New frmMessage("q", "Import confirmation required", "Importing the data from the excel sheet deletes ALL shift data from this plan." & vbCrLf & vbCrLf & "Do you want to continue?", {"Yes", "No"})
        ' Cancelling leaves the plan untouched; all changes below happen only after confirmation.
        If myMessage.answer = "No" Then
            Exit Sub
        End If

        ' set colors which mean a shift should be added to the plan
        colorPickerComb = RGB(217, 217, 217) ' for standard colors
        ' These values are compared with Interior.Color, which uses the same red + green*256 +
        ' blue*65536 encoding as RGB.
        blue = RGB(191, 191, 191)
        green = RGB(166, 166, 166)
        yellow = RGB(255, 255, 153)
        pink = RGB(255, 255, 0)
        white = RGB(255, 255, 255)

        ' make sure all days of the sheet exist in the shift plan
        With currentlyShownShiftPlan.days
            ' Replaces every plan day with a new, empty day dated validityStart + i, which removes
            ' all existing shifts before the import.
            For i = 0 To .days.Count - 1
                .days(i) = New clsShiftPlanDay(DateAdd(DateInterval.Day, i, currentlyShownShiftPlan.validityStart))
            Next
        End With

        ' create an easily accessible list of all possible office shift abbreviations
        officetypes = New Collections.Generic.List(Of String)
        For j = 0 To mysett.officetypes.officetype.Count - 1
            For k = 0 To mysett.officetypes.officetype(j).possibleShiftTypes.possibleShiftTypes.Count - 1
                officetypes.Add(mysett.officetypes.officetype(j).possibleShiftTypes.possibleShiftTypes(k).displayed)
            Next
        Next

        ' read values into the shift plan
        For i = agentStartCol To agentEndCol
            ' check id vars
            agent = xlWorkSheet.Range(columnLetter(i) & agentRow).Value2
            id_agent = mysett.agents.getAgentIndex(agent)
            ' Only the first date cell is read; each row's date is then derived as startDate plus
            ' the row offset from dateStartRow.
            startDate = getDateFromExcelRange(xlWorkSheet, dateCol, dateStartRow)
            If id_agent <> -1 Then
                ' agent found in shift plan
                For x = dateStartRow To dateEndRow
                    Dim day As Integer = x - dateStartRow
                    curDate = DateAdd(DateInterval.Day, day, startDate)
                    ' get ws values
                    ws_ShiftName = xlWorkSheet.Range(columnLetter(i) & x).Value2
                    ' An empty cell is logged and skipped, so that agent keeps no shift on that
                    ' day.
                    If ws_ShiftName = "" Then
                        tbExcelImportLog.Text &= vbCrLf & "Date: " & curDate.ToString("dd.MM.yyyy") & ", Agent: " & agent & ": Excel cell empty."
                    Else

                        ' get cell background color
                        xl_color = xlWorkSheet.Range(columnLetter(i) & x).Interior.Color

                        ' import comment into shift plan
                        ShiftComment = ""
                        If Not IsNothing(xlWorkSheet.Range(columnLetter(i) & x).Comment) Then
                            ' The cell note is added to the plan's comments before the shift
                            ' lookup, so it is stored even when the shift text is not recognised.
                            ShiftComment = xlWorkSheet.Range(columnLetter(i) & x).Comment.Text()
                            id_cmt = currentlyShownShiftPlan.addComment(ShiftComment, ShiftComment)
                        End If

                        ' turn a trailing S of shift abbreviations (except JS) into s
                        If ws_ShiftName Like "*S" And Not ws_ShiftName = "JS" Then
                            ' For example "NS" becomes "Ns" and a lone "S" becomes "s", while "JS"
                            ' keeps its capital.
                            ws_ShiftName = Mid(ws_ShiftName, 1, ws_ShiftName.Length - 1) & "s"
                        End If

                        ' find corrosponding office + shift in settings
                        officetype_id = 0
                        shifttype_id = 0
                        Traineeshift = False
                        ' "JIT" is looked up as "JP", so both spellings map to the same shift.
                        If ws_ShiftName = "JIT" Then
                            ws_ShiftName = "JP"
                        End If
                        ' The ids are reset to 0 beforehand; a result of -1 for either id skips
                        ' the cell silently, without a log entry.
                        mysett.officetypes.getOfficeShiftFromDisplayString(ws_ShiftName, officetype_id, shifttype_id, Traineeshift)

                        ' adding values
                        If officetype_id <> -1 And shifttype_id <> -1 Then
                            ' create the new shift structure
                            newAgentShift = New clsAgentShift
                            newAgentShift.agentAbbr = mysett.agents.agents(id_agent).abbreviation
                            newAgentShift.shiftDate = curDate
                            If ShiftComment <> "" Then
                                newAgentShift.comment = ShiftComment
                            End If

                            If newAgentShift.agentAbbr = "ZZZ" And newAgentShift.shiftDate = #1/23/2016# Then
                                Debugger.Break()
                            End If

                            ' in case of a free shift the background color decides the kind of day
                            If ws_ShiftName = "-" Then
                                ' A free cell takes its kind from the background: the pink value
                                ' gives "Con", yellow gives a free day marked as a wish, and white
                                ' gives a plain free day.
                                If xl_color = pink Then
                                    newAgentShift.officetype = "Con"
                                    newAgentShift.shifttype = "-"
                                ElseIf xl_color = yellow Then
                                    newAgentShift.officetype = "Fre"
                                    newAgentShift.shifttype = "-"
                                    newAgentShift.isWish = True
                                ElseIf xl_color = white Then
                                    newAgentShift.officetype = "Fre"
                                    newAgentShift.shifttype = "-"
                                Else
                                    ' Unknown backgrounds are not rejected; the shift is kept as a
                                    ' plain free day and only a log line records it.
                                    tbExcelImportLog.Text &= vbCrLf & "Date: " & curDate.ToString("dd.MM.yyyy") & ", Agent: " & agent & ": Cell shows free (-) with unknown background. Shift imported as free day."
                                    newAgentShift.officetype = "Fre"
                                    newAgentShift.shifttype = "-"
                                End If
                            Else
                                ' in case of all other shifts
                                newAgentShift.officetype = mysett.officetypes.officetype(officetype_id).abbreviation
                                newAgentShift.shifttype = mysett.officetypes.officetype(officetype_id).possibleShiftTypes.possibleShiftTypes(shifttype_id).name
                                ' Any of the three grey values marks the shift with isMal; other
                                ' colours leave the default.
                                If xl_color = colorPickerComb Or xl_color = blue Or xl_color = green Then
                                    newAgentShift.isMal = True
                                End If
                                newAgentShift.isTrainee = Traineeshift
                            End If

                            ' add created shift to the plan day of its date; a date outside the plan is
                            ' logged and skipped
                            Dim planDay As Integer = DateDiff(DateInterval.Day, currentlyShownShiftPlan.validityStart, curDate)
                            If planDay >= 0 And planDay < currentlyShownShiftPlan.days.days.Count Then
                                currentlyShownShiftPlan.days.days(planDay).agentshifts.agentshifts.Add(newAgentShift)
                            Else
                                tbExcelImportLog.Text &= vbCrLf & "Date: " & curDate.ToString("dd.MM.yyyy") & ", Agent: " & agent & ": Date outside the plan, not imported."
                            End If
                        End If 'adding shift
                    End If
                Next 'x dates
            End If
            ' Set once per agent column, unknown agents included, so the bar always reaches its
            ' maximum.
            pbProgress.Value = i
        Next 'i agents
        ' Redraws the plan and sets the unsaved flag on the shift plan form, so the imported data
        ' counts as an unsaved change.
        displayShiftPlan(currentlyShownShiftPlan)
        frmShiftPlan.changesNotSaved = True
    End Sub


    Private Sub btnTestSoldes_Click(sender As Object, e As EventArgs) Handles btnTestSoldes.Click
        If selectedWorkSheetIndex = -1 Then
            Exit Sub
        End If

        ' collect conge values
        If Not (IsNumeric(tbancienSolde.Text) And IsNumeric(tbCongeLast.Text) And IsNumeric(tbCongeThis.Text)) Then
            myMessage = New frmMessage("e", "Error in format.", "The rows must be numbers.", Nothing)
            Exit Sub
        End If
        ' Each field is a sheet row number; the tests below read only column A, and for the two
        ' conge rows also column B.
        anciensoldeRow = tbancienSolde.Text
        congeLastRow = tbCongeLast.Text
        congeThisRow = tbCongeThis.Text

        ' select worksheet
        xlWorkSheet = xlWorkSheets(selectedWorkSheetIndex + 1)

        ' show test values
        If cbancienSolde.Checked Then
            ' Only checked items are read, so an unchecked label keeps the text set by its
            ' checkbox handler.
            lbl_test_anciensolde.Text = xlWorkSheet.Range(columnLetter(1) & anciensoldeRow).Value2
        End If
        If cbCongeLast.Checked Then
            lbl_test_conge_last.Text = xlWorkSheet.Range(columnLetter(1) & congeLastRow).Value2 & " " & xlWorkSheet.Range(columnLetter(2) & congeLastRow).Value2
        End If
        If cbCongeThis.Checked Then
            lbl_test_conge_this.Text = xlWorkSheet.Range(columnLetter(1) & congeThisRow).Value2 & " " & xlWorkSheet.Range(columnLetter(2) & congeThisRow).Value2
        End If
    End Sub

    Private Sub cbReadOldSoldes_CheckedChanged(sender As Object, e As EventArgs) Handles cbReadOldSoldes.CheckedChanged
        ' The balance import options can be changed only while this box is checked.
        gbImportSoldes.Enabled = cbReadOldSoldes.Checked
    End Sub

    Private Sub cbancienSolde_CheckedChanged(sender As Object, e As EventArgs) Handles cbancienSolde.CheckedChanged
        If Not cbancienSolde.Checked Then
            lbl_test_anciensolde.ForeColor = Color.Gray
            lbl_test_anciensolde.Text = "<not imported>"
        Else
            lbl_test_anciensolde.ForeColor = Color.Black
            ' When the item is checked again, the label asks for a new test because any earlier
            ' value is no longer shown.
            lbl_test_anciensolde.Text = "<please recheck>"
        End If
    End Sub

    Private Sub cbCongeLast_CheckedChanged(sender As Object, e As EventArgs) Handles cbCongeLast.CheckedChanged
        If Not cbCongeLast.Checked Then
            lbl_test_conge_last.ForeColor = Color.Gray
            lbl_test_conge_last.Text = "<not imported>"
        Else
            lbl_test_conge_last.ForeColor = Color.Black
            lbl_test_conge_last.Text = "<please recheck>"
        End If
    End Sub

    Private Sub cbCongeThis_CheckedChanged(sender As Object, e As EventArgs) Handles cbCongeThis.CheckedChanged
        If Not cbCongeThis.Checked Then
            lbl_test_conge_this.ForeColor = Color.Gray
            lbl_test_conge_this.Text = "<not imported>"
        Else
            lbl_test_conge_this.ForeColor = Color.Black
            lbl_test_conge_this.Text = "<please recheck>"
        End If
    End Sub

    Private Sub frmExcelImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing the form quits Excel and drops all workbook references.
        freeMemory()
    End Sub

    Private Sub frmExcelImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clearing the box also fires TextChanged, which resets currentFileName to empty.
        tbFileName.Text = ""
        clearFields()
    End Sub

    Private Sub clearFields()
        ' Clears the results of the previous sheet and tests when a new file is chosen; the stored
        ' row and column fields keep their old values.
        lbSheets.Items.Clear()
        lbDates.Items.Clear()
        lblAgents.Text = "Agents:"
    End Sub
End Class
