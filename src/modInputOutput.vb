' Loads monthly and date-range shift plans from an archive of year folders into a shared list and
' shows them in a tree view. It also builds new plan objects whose file names match the loader's
' patterns, and writes reports by copying an Excel template and filling it through Excel interop.
' Each report is filled, saved, closed and Excel quit. The report writers overwrite the shared
' currentShownShiftPlanAgentList, and some of them store that order back into the settings.
' Copying and deleting go through retry helpers that wait while a file is locked or not yet there.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Threading

Module modInputOutput

    ''' <summary>
    ''' Holds only plans that loaded without error. It is given a new list at the start of each
    ''' loadShiftPlansFromArchive call, so reloading never duplicates entries, and the same list is
    ''' passed to the tree view and to createShiftPlanOrder.
    ''' </summary>
    Public myShiftPlans As List(Of clsCompleteShiftPlan)

    ''' <summary>
    ''' Looks only at direct subfolders of archiveFolder and only at files directly inside those. A
    ''' single unreadable plan is logged and skipped without stopping the scan. Returns True when
    ''' the scan, display and ordering finish, and False after logging any exception; in that case
    ''' myShiftPlans keeps the plans added before the failure.
    ''' </summary>
    Public Function loadShiftPlansFromArchive(ByVal archiveFolder As String) As Boolean
        Try
            Dim myStopWatch As New Stopwatch
            myStopWatch.Start()
            myShiftPlans = New List(Of clsCompleteShiftPlan)

            For Each yearsFolder In Directory.GetDirectories(archiveFolder)
                ' Like with "*[\/]####" needs a path separator followed by exactly four digits at
                ' the end of the path, so a folder named four digits plus any suffix is skipped.
                If yearsFolder Like "*[\/]####" Then
                    For Each eachFile In Directory.GetFiles(yearsFolder)
                        ' The first pattern matches the monthly name built by the year/month and
                        ' Date overloads ("Shiftplan 1234.05.xml"); the second matches the range
                        ' name built by the two-date overload ("Shiftplan 01.02.1234 -
                        ' 15.03.1234.xml").
                        If eachFile Like "*[\/]Shiftplan ####.##.xml" Or eachFile Like "*[\/]Shiftplan ##.##.#### - ##.##.####.xml" Then
                            ' The constructor that takes a path reads the file itself; success or
                            ' failure is reported only through hasError, which is checked before
                            ' the plan is kept.
                            Dim x As New clsCompleteShiftPlan(eachFile)
                            If x.hasError Then
                                MyLog.NewError("There was an error reading the shift plan file: " & eachFile)
                            Else
                                myShiftPlans.Add(x)
                                MyLog.NewEvent("Added shift plan: " & eachFile)
                            End If
                        Else
                            ' Any file in a year folder that fits neither name pattern is only
                            ' logged, never read.
                            MyLog.NewEvent("File was ignored: " & eachFile)
                        End If
                    Next
                End If
            Next

            ' The stopwatch is reset and restarted right after this, so the second logged time
            ' covers only the tree view display and the ordering.
            MyLog.NewEvent("Shifts plan loaded in: " & getLazyMicros(myStopWatch.ElapsedTicks))
            myStopWatch.Reset()
            myStopWatch.Start()

            ' Display and ordering run once, after the whole archive is read, on the full list
            ' rather than per file.
            displayCompleteShiftPlanArchiveInTreeView(frmShiftPlan.tvShiftPlans, myShiftPlans, False)
            createShiftPlanOrder(myShiftPlans)

            MyLog.NewEvent("Shifts plan displayed in: " & getLazyMicros(myStopWatch.ElapsedTicks))
            myStopWatch.Stop()
            Return True
        Catch ex As Exception
            ' The log entry carries the folder that was scanned, so a failure can be traced to its
            ' archive.
            MyLog.NewError("Function: loadShiftPlansFromArchive" & vbCrLf &
                           "Parameter archiveFolder = " & archiveFolder & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    'adds a year node in the treeview (the year nodes are at level 0 in the treeview)
    Public Function addYearTotreeview(ByRef tv As TreeView, ByVal validity As DateTime) As TreeNode
        ' Both the key and the shown text of a year node are the four-digit year, so the existence
        ' check and the later lookup use the same string.
        Try
            Dim yearNode As String = validity.Year.ToString("0000")
            Dim yearKey As String = getYearlyNodeKey(validity)
            ' ContainsKey keeps year nodes unique; a repeated call for the same year just returns
            ' the node created earlier.
            If Not tv.Nodes.ContainsKey(yearKey) Then
                'this node does not exist yet, so create it
                tv.Nodes.Add(yearKey, yearNode, 4, 4)
            End If
            ' The node is fetched by key after the optional add, so the new and existing cases
            ' return the same node. Image index 4 is used for both the normal and the selected
            ' image.
            Dim retNode As TreeNode = tv.Nodes(yearKey)
            ' Sort orders the whole tree by node text on every call; because the year text is
            ' zero-padded to four digits, text order is also numeric order.
            tv.Sort()
            Return retNode
        Catch ex As Exception
            MyLog.NewError("Function: addMonthTotreeview" & vbCrLf &
                       "Parameter validity = " & validity.ToString("dd.MM.yyyy") & vbCrLf &
                       ex.Message & vbCrLf & ex.StackTrace)
            ' A Nothing return makes addMonthTotreeview fail on yearNode.Nodes, which its own
            ' Catch logs before returning Nothing as well.
            Return Nothing
        End Try
    End Function

    'adds a month node in the treeview (the month nodes are at level 1)
    Public Function addMonthTotreeview(ByRef tv As TreeView, ByVal validity As DateTime) As TreeNode
        Try
            ' Month nodes are always added under the year node from addYearTotreeview, which keeps
            ' them at level 1 and creates the year when it is missing.
            Dim yearNode As TreeNode = addYearTotreeview(tv, validity)
            ' The key includes the year, e.g. a date in May of 1234 gives "1234_05", so month keys
            ' stay unique across the whole tree even though the check only looks under one year
            ' node.
            Dim monthKey As String = getMonthlyNodeKey(validity)
            ' ContainsKey here searches only the children of this year node, which is enough
            ' because the key already carries the year.
            If Not yearNode.Nodes.ContainsKey(monthKey) Then
                'this node does not exist yet, so create it
                yearNode.Nodes.Add(monthKey, validity.ToString("MM.yyyy"), 4, 4)
            End If
            ' The month text is "MM.yyyy", e.g. "05.1234"; with a two-digit month and a single
            ' year per parent, sorting by text keeps months in calendar order.
            tv.Sort()
            Return yearNode.Nodes(monthKey)
        Catch ex As Exception
            MyLog.NewError("Function: addMonthTotreeview" & vbCrLf &
                           "Parameter validity = " & validity.ToString("dd.MM.yyyy") & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Built from the yearly key so that a month key always starts with its parent's key, e.g.
    ''' "1234" and "1234_05".
    ''' </summary>
    Public Function getMonthlyNodeKey(ByVal validity As DateTime) As String
        Return getYearlyNodeKey(validity) & "_" & validity.Month.ToString("00")
    End Function

    Public Function getYearlyNodeKey(ByVal validity As DateTime) As String
        Return validity.Year.ToString("0000")
    End Function

    ''' <summary>
    ''' Picks the overload from the shape of the text: "MM.yyyy" makes a monthly plan and
    ''' "dd.MM.yyyy - dd.MM.yyyy" makes a range plan. The plan returned by either overload is
    ''' discarded, and True is returned whenever nothing throws, also when the text matches neither
    ''' pattern and nothing is created.
    ''' </summary>
    Public Function createNewCompleteShiftPlan(ByVal validityString As String) As Boolean
        Try
            If validityString Like "##.####" Then
                ' Prefixing "01." turns "05.1234" into "01.05.1234", so the monthly plan starts on
                ' the first of the month.
                createNewCompleteShiftPlan(CDate("01." & validityString))
            ElseIf validityString Like "##.##.#### - ##.##.####" Then
                ' Mid is 1-based: characters 1 to 10 are the start date, 11 to 13 are " - ", and
                ' 14 to 23 are the end date, e.g. "01.02.1234 - 15.03.1234".
                createNewCompleteShiftPlan(CDate(Mid(validityString, 1, 10)), CDate(Mid(validityString, 14, 10)))
            End If
            ' A CDate failure on a date that fits the pattern but does not exist ends in the Catch
            ' and gives False.
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: createNewCompleteShiftPlan" & vbCrLf &
                           "Parameter validityString = " & validityString & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    'creates a new complete shift plan ...BUT DOES NOT ADDs IT THE ARCHIEV 
    'use the "addCompleteShiftPlanToTreeview" function to add the shift plan to the treeview
    Public Function createNewCompleteShiftPlan(ByVal newValidityStart As Date, newValidityEnd As Date) As clsCompleteShiftPlan
        ' Only the object and its target path are created here; nothing is written to disk except
        ' the year folder, and the plan is not added to myShiftPlans.
        Dim csp As New clsCompleteShiftPlan(newValidityStart, newValidityEnd)
        ' The name matches the loader's range pattern, in the year folder of the start, where the
        ' loader looks.
        Directory.CreateDirectory(shiftPlanArchiveFolder & "\" & newValidityStart.ToString("yyyy"))
        ' E.g. start 01.02.1234 and end 15.03.1234 give "...\1234\Shiftplan 01.02.1234 -
        ' 15.03.1234.xml"; the dots in the date format are literal, so the name does not depend on
        ' the culture's date separator.
        csp.currentFileName = shiftPlanArchiveFolder & "\" & newValidityStart.ToString("yyyy") & "\" & "Shiftplan " & newValidityStart.ToString("dd.MM.yyyy") & " - " & newValidityEnd.ToString("dd.MM.yyyy") & ".xml"
        Return csp
    End Function

    ''' <summary>
    ''' Unlike the year/month overload, the start is the given date as passed, so a date in the
    ''' middle of the month gives a plan from that day to the month's end.
    ''' </summary>
    Public Function createNewCompleteShiftPlan(ByVal newValidity As Date) As clsCompleteShiftPlan
        Dim validityStartDay As Date = newValidity

        'find last day of the month
        Dim validityEndDay As New Date(newValidity.Year, newValidity.Month, DateTime.DaysInMonth(newValidity.Year, newValidity.Month))

        Dim csp As New clsCompleteShiftPlan(validityStartDay, validityEndDay)
        Directory.CreateDirectory(shiftPlanArchiveFolder & "\" & newValidity.ToString("yyyy"))
        ' Only year and month go into the name ("Shiftplan 1234.05.xml"), so two calls with
        ' different days of the same month target the same file.
        csp.currentFileName = shiftPlanArchiveFolder & "\" & newValidity.ToString("yyyy") & "\" &
                              "Shiftplan " & newValidity.ToString("yyyy.MM") & ".xml"
        Return csp
    End Function

    ''' <summary>
    ''' The start is always day 1 and the end the last day of the month. A month outside 1 to 12
    ''' makes the Date constructor throw, and this overload has no Catch, so the exception reaches
    ''' the caller.
    ''' </summary>
    Public Function createNewCompleteShiftPlan(ByVal inyear As Integer, ByVal inMonth As Integer) As clsCompleteShiftPlan
        'find first day of the month
        Dim validityStartDay As New Date(inyear, inMonth, 1)

        'find last day of the month
        Dim validityEndDay As New Date(inyear, inMonth, DateTime.DaysInMonth(inyear, inMonth))

        Dim csp As New clsCompleteShiftPlan(validityStartDay, validityEndDay)
        ' The name matches the loader's monthly pattern, in the year folder, where the loader looks.
        Directory.CreateDirectory(shiftPlanArchiveFolder & "\" & inyear.ToString("0000"))
        ' ToString("0000") and ToString("00") pad the numbers, e.g. year 987 and month 5 give
        ' "Shiftplan 0987.05.xml", which still fits the loader's "####.##" pattern.
        csp.currentFileName = shiftPlanArchiveFolder & "\" & inyear.ToString("0000") & "\" & "Shiftplan " & inyear.ToString("0000") & "." & inMonth.ToString("00") & ".xml"
        Return csp
    End Function

    ''' <summary>
    ''' Always replaces recreateShiftPlanPDF with a new list, so a missing file leaves it empty
    ''' rather than Nothing. Lines that are empty or only whitespace are skipped; the kept lines are
    ''' stored untrimmed.
    ''' </summary>
    Public Sub readRecreatedShiftPlanPDF()

        recreateShiftPlanPDF = New List(Of String)
        If File.Exists(recreateShiftPlanPDF_FileName) Then
            Dim myFile() As String = File.ReadAllLines(recreateShiftPlanPDF_FileName)
            Dim i As Integer
            For i = 0 To myFile.GetUpperBound(0)
                If Trim(myFile(i)) <> "" Then recreateShiftPlanPDF.Add(myFile(i))
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Writes the in-memory list back one entry per line, replacing the file's contents; it expects
    ''' recreateShiftPlanPDF to have been created, for example by readRecreatedShiftPlanPDF.
    ''' </summary>
    Public Sub writeRecreatedShiftPlanPDF()

        ' The False argument opens the file for overwriting instead of appending, so entries
        ' removed from the list disappear from the file.
        Dim x As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(recreateShiftPlanPDF_FileName, False)
        For i As Integer = 0 To recreateShiftPlanPDF.Count - 1
            x.WriteLine(recreateShiftPlanPDF(i))
        Next
        x.Close()

    End Sub

    ''' <summary>
    ''' Builds the primes sheet from the grid's rows: every row but the last is written as a data
    ''' row starting at sheet row 3, and the last grid row goes into the line below them. Returns
    ''' the destination path whenever no exception occurs, also when the template is missing or the
    ''' copy fails, and "" only from the Catch.
    ''' </summary>
    Public Function createPrimesExcelFile(ByRef dgv As DataGridView, ByVal inDate As Date) As String
        Try

            Dim myTemplateFile As String = excelTemplatesFolder & "\" & "template_Primes d'astreinte2.xlsx"
            Dim myPrimesFile As String = getPrimesExcelFileName(inDate)
            Dim ff As String = getShiftPlanFolderName(inDate, False)
            System.IO.Directory.CreateDirectory(ff)
            Dim myDestination As String = ff & "\" & myPrimesFile

            If File.Exists(myTemplateFile) Then
                ' The template is copied onto the destination with overwrite, so an older report
                ' for the same month is replaced; the retry helper waits while the file is locked.
                If doSafeFileCopying(myTemplateFile, myDestination) Then
                    'creates a new instance of Excel
                    Dim ExcelApp As Excel.Application = New Excel.Application()

                    'opens the Excel file
                    Dim ExcelBook = ExcelApp.Workbooks.Open(myDestination)
                    Dim ExcelWorksheet As Excel.Worksheet
                    ' Sheets is 1-based in Excel interop, so index 1 is the first sheet.
                    ExcelWorksheet = ExcelBook.Sheets(1)
                    With ExcelWorksheet
                        'write version of the program
                        .Range("Q29").Value = "autogenerated by Shift Plan ver. " & Application.ProductVersion

                        'insert the needed rows
                        For i As Integer = 2 To dgv.Rows.Count - 2
                            ' Inserting at row 4 adds Count - 3 rows (none for three or fewer grid
                            ' rows). E.g. 5 grid rows insert 2 rows, data goes to rows 3 to 6, and
                            ' the last grid row lands on row 8.
                            .Range("4:4").Insert()
                        Next i

                        ' Column A gets the month as "MM.yyyy", B the grid's first cell, and C to
                        ' F take grid cells 4, 5, 2 and 3 in that order.
                        For i As Integer = 0 To dgv.Rows.Count - 2
                            .Range("A" & i + 3).Value = inDate.ToString("MM.yyyy")
                            .Range("B" & i + 3).Value = dgv.Rows(i).Cells(0).Value
                            .Range("C" & i + 3).Value = dgv.Rows(i).Cells(4).Value
                            .Range("D" & i + 3).Value = dgv.Rows(i).Cells(5).Value
                            .Range("E" & i + 3).Value = dgv.Rows(i).Cells(2).Value
                            .Range("F" & i + 3).Value = dgv.Rows(i).Cells(3).Value

                        Next i

                        ' With n grid rows this line is row n + 3, the same column mapping as the
                        ' data rows but without A and B.
                        .Range("C" & (dgv.Rows.Count + 3)).Value = dgv.Rows(dgv.Rows.Count - 1).Cells(4).Value
                        .Range("D" & (dgv.Rows.Count + 3)).Value = dgv.Rows(dgv.Rows.Count - 1).Cells(5).Value
                        .Range("E" & (dgv.Rows.Count + 3)).Value = dgv.Rows(dgv.Rows.Count - 1).Cells(2).Value
                        .Range("F" & (dgv.Rows.Count + 3)).Value = dgv.Rows(dgv.Rows.Count - 1).Cells(3).Value

                        ' The footer cells follow the same offset from the grid size: the
                        ' timestamp at row n + 6, a fixed name at n + 9, and the cell at n + 13
                        ' emptied.
                        .Range("D" & (dgv.Rows.Count + 6)).Value = Date.Now.ToString("dd.MM.yyyy HH:mm")
                        .Range("D" & (dgv.Rows.Count + 9)).Value = "DUPONT Marie"
                        .Range("D" & (dgv.Rows.Count + 13)).Value = "" 'delete the value in the cell

                    End With
                    'close the book
                    ExcelBook.Save()
                    ' Close after Save and then Quit end the Excel instance started above; an
                    ' exception before this point goes to the Catch without reaching these calls.
                    ExcelBook.Close()
                    ExcelApp.Quit()
                Else
                    'file copy was not successfull
                    MyLog.NewError("Could not create copy of excel template file." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & ff & "\" & myPrimesFile)
                End If
            Else
                MyLog.NewError("Excel template file not found: " & vbCrLf & myTemplateFile)
            End If
            Return myDestination

        Catch ex As Exception
            MyLog.NewError("Function: createPrimesExcelFile(From date)" & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists the plan's agents in alphabetical or stored order, one row each from row 3, with
    ''' primes in hours in columns C to F. When the stored order is used, that order is written back
    ''' through setShiftPlanAgentOrder. Returns the destination path unless an exception occurs.
    ''' </summary>
    Public Function createPrimesExcelFile(ByRef sp As clsShiftPlan, Optional orderNamesAlpha As Boolean = False) As String
        Try

            Dim myTemplateFile As String = excelTemplatesFolder & "\" & "template_Primes d'astreinte.xlsx"
            Dim myPrimesFile As String = getPrimesExcelFileName(sp)
            Dim ff As String = getShiftPlanFolderName(sp, False)
            System.IO.Directory.CreateDirectory(ff)
            Dim myDestination As String = ff & "\" & myPrimesFile

            If File.Exists(myTemplateFile) Then
                If doSafeFileCopying(myTemplateFile, myDestination) Then
                    'creates a new instance of Excel
                    Dim ExcelApp As Excel.Application = New Excel.Application()

                    'opens the Excel file
                    Dim ExcelBook = ExcelApp.Workbooks.Open(myDestination)
                    Dim ExcelWorksheet As Excel.Worksheet
                    ExcelWorksheet = ExcelBook.Sheets(1)
                    With ExcelWorksheet

                        'get list of agents in the proper order
                        If orderNamesAlpha Then
                            ' currentShownShiftPlanAgentList is shared module state; this call
                            ' overwrites whatever another report or view put there.
                            currentShownShiftPlanAgentList = createShiftPlanAgentStringList(sp, True)
                        Else
                            currentShownShiftPlanAgentList = createShiftPlanAgentStringList(sp, False)
                            mysett.shiftplanagentorder.setShiftPlanAgentOrder(currentShownShiftPlanAgentList)
                        End If

                        'delete extra rows
                        .Range(currentShownShiftPlanAgentList.Count + 3 & ":24").Delete()

                        Dim agentpos As Integer
                        Dim hoursNuits As Integer
                        Dim hoursSams As Integer
                        Dim hoursDims As Integer
                        Dim hoursfers As Integer
                        Dim pr As clsPrimes
                        Dim readOnlyAgent As String
                        Dim isdinClockAgent As Boolean

                        For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
                            ' The list holds strings, and getAgentIndex maps each one to its
                            ' position in mysett.agents.agents, which every later lookup in this
                            ' loop uses.
                            agentpos = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                            isdinClockAgent = mysett.agents.agents(agentpos).workPeriods.isDinClockAgent(sp.validityStart)
                            'process the normal shift plan
                            .Range("A" & i + 3).Value = sp.validity.ToString("yyyyMM")
                            ' Column A of the same row receives the plan month as "yyyyMM" and
                            ' column B the agent's full name.
                            .Range("B" & i + 3).Value = mysett.agents.agents(agentpos).getFullName()
                            pr = New clsPrimes
                            ' A fresh clsPrimes per agent keeps totals from adding up across
                            ' agents; addPrimes fills the totals for the plan's whole validity
                            ' range.
                            pr.addPrimes(sp.validityStart, sp.validityEnd, agentpos, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, True)
                            readOnlyAgent = mysett.agents.agents(agentpos).abbreviation
                            ' Each extra-solde query uses the final plan type and one prime kind,
                            ' and its result is added to the total of the same kind below; the
                            ' local variable names do not follow the prime kinds, e.g. hoursfers
                            ' holds the 1TDI value.
                            hoursfers = myExtraSoldes.getExtraSoldesPrimes(readOnlyAgent, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TDI)
                            hoursDims = myExtraSoldes.getExtraSoldesPrimes(readOnlyAgent, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TFE)
                            hoursSams = myExtraSoldes.getExtraSoldesPrimes(readOnlyAgent, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TSA)
                            hoursNuits = myExtraSoldes.getExtraSoldesPrimes(readOnlyAgent, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TNU)
                            pr.p1TNU_tot += hoursNuits
                            pr.p1TSA_tot += hoursSams
                            pr.p1TDI_tot += hoursfers
                            pr.p1TFE_tot += hoursDims

                            ' Totals are in minutes and are written as hours, e.g. 90 becomes 1.5;
                            ' a zero total leaves the template cell untouched.
                            If pr.p1TNU_tot <> 0 Then .Range("C" & i + 3).Value = pr.p1TNU_tot / 60
                            If pr.p1TSA_tot <> 0 Then .Range("D" & i + 3).Value = pr.p1TSA_tot / 60
                            If pr.p1TDI_tot <> 0 Then .Range("E" & i + 3).Value = pr.p1TDI_tot / 60
                            If pr.p1TFE_tot <> 0 Then .Range("F" & i + 3).Value = pr.p1TFE_tot / 60
                        Next i

                        ' The footer sits 7, 10 and 13 rows below the agent count, matching the
                        ' template once the extra rows were deleted.
                        .Range("D" & (currentShownShiftPlanAgentList.Count + 7)).Value = Date.Now.ToString("dd.MM.yyyy HH:mm")
                        .Range("D" & (currentShownShiftPlanAgentList.Count + 10)).Value = "DUPONT Marie"
                        .Range("D" & (currentShownShiftPlanAgentList.Count + 13)).Value = "" 'delete the value in the cell

                    End With
                    'close the book
                    ExcelBook.Save()
                    ExcelBook.Close()
                    ExcelApp.Quit()
                Else
                    'file copy was not successfull
                    MyLog.NewError("Could not create copy of excel template file." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & ff & "\" & myPrimesFile)
                End If
            Else
                MyLog.NewError("Excel template file not found: " & vbCrLf & myTemplateFile)
            End If
            Return myDestination

        Catch ex As Exception
            MyLog.NewError("Function: createPrimesExcelFile" & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Removes any earlier PDF output, prints the plan in PDF mode, then moves that output to
    ''' fileName by copying and deleting the original. The result is the copy result; since the copy
    ''' helper retries for about eight seconds, the printed file has that long to appear or be
    ''' released.
    ''' </summary>
    Public Function createPDFshiftplan(ByRef sp As clsShiftPlan, ByVal agentAbbr As String, ByVal fileName As String) As Boolean

        Try
            ' Deleting the old output first keeps the copy below from picking up a file left by an
            ' earlier print.
            If File.Exists(pdfCreatorOutputFileName) Then doSafeFileDeleting(pdfCreatorOutputFileName)
            printShiftPlan(sp, agentAbbr, printModeEnum.printMode_PDF, sp_ps_normal)
            ' The target folder is created before copying so a new folder in the path does not
            ' make File.Copy fail on every retry.
            IO.Directory.CreateDirectory(Path.GetDirectoryName(fileName))
            Return doSafeFileCopying(pdfCreatorOutputFileName, fileName, True)

        Catch ex As Exception
            MyLog.NewError("Function: createPDFshiftplan" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try

    End Function


    'Returns the file name of the created file. If file wasn't created successfuly it returns "".
    Public Function createCetExcelFile(ByRef sp As clsShiftPlan, ByVal folder As String, Optional orderNamesAlpha As Boolean = False) As String

        ' Writes one row per agent from row 4 with time balances for the plan month. Hour columns
        ' come from minute fields divided by 60, and several columns are filled differently for
        ' dinClock agents. Returns the destination path unless an exception occurs, also when the
        ' template is missing or could not be copied.
        Try

            Dim myTemplateFile As String = excelTemplatesFolder & "\" & "template_Fichier CET.xlsx"
            Dim myCetFile As String = getCETExcelFileName(sp)
            Dim ff As String = getShiftPlanFolderName(sp, False)
            System.IO.Directory.CreateDirectory(ff)
            Dim myDestination As String = ff & "\" & myCetFile

            If File.Exists(myTemplateFile) Then
                If doSafeFileCopying(myTemplateFile, myDestination) Then
                    'creates a new instance of Excel
                    Dim ExcelApp As Excel.Application = New Excel.Application()

                    'opens the Excel file
                    Dim ExcelBook = ExcelApp.Workbooks.Open(myDestination)
                    Dim ExcelWorksheet As Excel.Worksheet
                    ExcelWorksheet = ExcelBook.Sheets(1)
                    With ExcelWorksheet
                        'write version of the program
                        .Range("M29").Value = "autogenerated by Shift Plan ver. " & Application.ProductVersion

                        'delete extra rows
                        .Range((createShiftPlanAgentStringList(sp, orderNamesAlpha).Count + 3) & ":27").Delete()

                        'write month
                        .Range("L1").Value = monthStr(sp.validity.Month - 1)

                        'write year
                        .Range("L2").Value = sp.validity.ToString("yyyy")

                        'get list of agents in the proper order
                        If orderNamesAlpha Then
                            ' The agent list is built again here after the row deletion above,
                            ' which used a list of the same kind to size the sheet; when the
                            ' stored order is used it is saved back to the settings.
                            currentShownShiftPlanAgentList = createShiftPlanAgentStringList(sp, True)
                        Else
                            currentShownShiftPlanAgentList = createShiftPlanAgentStringList(sp, False)
                            mysett.shiftplanagentorder.setShiftPlanAgentOrder(currentShownShiftPlanAgentList)
                        End If

                        Dim agentpos As Integer
                        Dim isdinClockAgent As Boolean

                        ' Each iteration resolves the agent index once and reuses it for all
                        ' columns of that row.
                        For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1

                            agentpos = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                            ' The dinClock state is checked at the plan's start date and decides
                            ' which formula fills E, H, Q and R.
                            isdinClockAgent = mysett.agents.agents(agentpos).workPeriods.isDinClockAgent(sp.validityStart)
                            ' Column A holds the running number as text, starting at 1 on sheet
                            ' row 4.
                            .Range("A" & i + 4).Value = CStr(i + 1)
                            .Range("B" & i + 4).Value = mysett.agents.agents(agentpos).name
                            .Range("C" & i + 4).Value = mysett.agents.agents(agentpos).foreName
                            .Range("D" & i + 4).Value = mysett.agents.agents(agentpos).abbreviationCTIE
                            ' For non-dinClock agents E = (shift minutes - sick minutes - CP hours
                            ' * 60 + sick-without-shift minutes + standby minutes) / 60, e.g.
                            ' (9600 - 480 - 480 + 0 + 120) / 60 = 146. For dinClock agents E and F
                            ' are left untouched.
                            If Not isdinClockAgent Then
                                .Range("E" & i + 4).Value = (mysett.agents.agents(agentpos)._disp_onlyShifts_Minutes -
                                                             mysett.agents.agents(agentpos)._calc_mal_Minutes -
                                                             mysett.agents.agents(agentpos)._calc_CongeCP_Hours * 60 +
                                                             mysett.agents.agents(agentpos)._calc_MalWoShift_Minutes +
                                                             mysett.agents.agents(agentpos)._calc_standby_Minutes) / 60
                                If mysett.agents.agents(agentpos)._disp_congeC_Hours <> 0 Then .Range("F" & i + 4).Value = mysett.agents.agents(agentpos)._disp_congeC_Hours
                            End If
                            ' Column G is filled for every agent whose CC hours are not zero,
                            ' whatever the dinClock state.
                            If mysett.agents.agents(agentpos)._calc_CongeCC_Hours <> 0 Then .Range("G" & i + 4).Value = mysett.agents.agents(agentpos)._calc_CongeCC_Hours

                            ' Sick-without-shift minutes go into H only for dinClock agents; for
                            ' the others they are already counted in E, so they appear in exactly
                            ' one of the two columns.
                            If isdinClockAgent Then
                                'oui c'est un dinClock Agent
                                If (mysett.agents.agents(agentpos)._calc_mal_Minutes + mysett.agents.agents(agentpos)._calc_MalWoShift_Minutes) <> 0 Then
                                    .Range("H" & i + 4).Value = (mysett.agents.agents(agentpos)._calc_mal_Minutes + mysett.agents.agents(agentpos)._calc_MalWoShift_Minutes) / 60
                                End If
                            Else
                                'non ce n'est pas un dinclock Agent
                                If mysett.agents.agents(agentpos)._calc_mal_Minutes <> 0 Then
                                    .Range("H" & i + 4).Value = mysett.agents.agents(agentpos)._calc_mal_Minutes / 60
                                End If
                            End If
                            'the days under congé politique are included in the number of CP days
                            If mysett.agents.agents(agentpos)._calc_CongeCP_Hours <> 0 Then .Range("I" & i + 4).Value = mysett.agents.agents(agentpos)._calc_CongeCP_Hours
                            ' Only a positive value is written, converted from minutes to hours.
                            If mysett.agents.agents(agentpos)._disp_congepolitique_Minutes > 0 Then .Range("J" & i + 4).Value = mysett.agents.agents(agentpos)._disp_congepolitique_Minutes / 60

                            ' K is always emptied, clearing whatever the template holds there.
                            .Range("K" & i + 4).Value = ""

                            'add "Repos compensatoire" hours and any other extra hours under "Repos compensatoire"
                            Dim nr_repos As Integer
                            ' Column L adds extra minutes and meeting minutes, e.g. 90 + 30 = 120
                            ' minutes gives 2.
                            nr_repos = mysett.agents.agents(agentpos)._disp_extra_Minutes + mysett.agents.agents(agentpos)._calc_meeting_Minutes
                            If nr_repos <> 0 Then .Range("L" & i + 4).Value = nr_repos / 60

                            ' O is written only for positive CET hours, which are already in hours
                            ' and are not divided.
                            If mysett.agents.agents(agentpos)._calc_CongeCET_Hours > 0 Then .Range("O" & i + 4).Value = mysett.agents.agents(agentpos)._calc_CongeCET_Hours

                            'ancien CET qui a fin à fin Decembre
                            .Range("P" & i + 4).Value = mysett.agents.agents(agentpos)._disp_todo_Minutes / 60
                            ' dinClock agents get "-" in Q and R instead of the saved CET and wage
                            ' values.
                            If isdinClockAgent Then
                                ' c'est une dinClockAgent
                                .Range("Q" & i + 4).Value = "-"
                                .Range("R" & i + 4).Value = "-"
                            Else
                                .Range("Q" & i + 4).Value = mysett.agents.agents(agentpos)._save_newCet_Minutes / 60
                                .Range("R" & i + 4).Value = mysett.agents.agents(agentpos)._disp_newWage_Minutes / 60
                            End If
                            ' S divides the saved leave hours by 8, e.g. 20 hours give 2.5.
                            .Range("S" & i + 4).Value = mysett.agents.agents(agentpos)._save_newConge_hours / 8

                        Next i
                    End With
                    'close the book
                    ExcelBook.Save()
                    ExcelBook.Close()
                    ExcelApp.Quit()
                Else
                    'file copy was not successfull
                    MyLog.NewError("Could not create copy of excel template file." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & ff & "\" & myCetFile)
                End If
            Else
                MyLog.NewError("Excel template file not found: " & vbCrLf & myTemplateFile)
            End If

            Return myDestination

        Catch ex As Exception
            MyLog.NewError("Function: createCetExcelFile" & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Copies the template straight to fileName, writes the start date and agent abbreviation to
    ''' sheet 2, and lays out sheet 1 with agents as columns from F and days as rows from 6. Returns
    ''' True whenever no exception occurs, also when the template is missing or the copy fails.
    ''' </summary>
    Public Function createExcelShiftPlan(ByRef sp As clsShiftPlan, ByVal agentFileNameAbbr As String, ByVal fileName As String, Optional showAllData As Boolean = False) As Boolean
        Try

            Dim myTemplateFile As String = excelTemplatesFolder & "\" & "template_shiftplan.xlsx"
            ' The hours block follows the day rows: with 31 days it starts at row 38, and each
            ' deleted day row moves it up one, e.g. 30 days give row 37.
            Dim startHoursLine As Integer = sp.days.days.Count + 7
            IO.Directory.CreateDirectory(Path.GetDirectoryName(fileName))

            If File.Exists(myTemplateFile) Then
                If doSafeFileCopying(myTemplateFile, fileName) Then
                    'creates a new instance of Excel
                    Dim ExcelApp As Excel.Application = New Excel.Application()

                    'opens the Excel file
                    Dim ExcelBook = ExcelApp.Workbooks.Open(fileName)
                    Dim ExcelWorksheet As Excel.Worksheet

                    'write hidden data
                    ExcelWorksheet = ExcelBook.Sheets(2)
                    With ExcelWorksheet
                        .Range("B1").Value = sp.validityStart.ToString("dd.MM.yyyy")
                        .Range("B2").Value = agentFileNameAbbr
                    End With

                    'write visible data
                    ExcelWorksheet = ExcelBook.Sheets(1)
                    With ExcelWorksheet

                        'delete extra rows
                        For i As Integer = 1 To 22 - createShiftPlanAgentStringList(sp, False).Count
                            ' Deleting column G again and again removes the template's surplus
                            ' agent columns, as each delete shifts the next one into G; e.g. 18
                            ' agents give 4 deletions out of 22 columns, and F is kept.
                            .Range("G:G").Delete()
                        Next i
                        ' Day rows 6 to 36 hold 31 days; rows are deleted from 36 upward to Count
                        ' + 7, so deleting one row never shifts a row still to be deleted. E.g. 28
                        ' days delete rows 36, 35 and 34.
                        If sp.days.days.Count < 31 Then
                            For j = 36 To sp.days.days.Count + 6 Step -1
                                .Range(j & ":" & j).Delete()
                            Next
                        End If

                        'write version of the program
                        .Range("F1").Value = "autogenerated by Shift Plan " & Application.ProductVersion

                        ' monthStr is indexed with the month minus 1, so month 1 uses index 0.
                        .Range("F2").Value = "Plan de service pour " & monthStr(sp.validity.Month - 1) & " " & sp.validity.ToString("yyyy")

                        ' worktype is declared outside the loop, so a day type outside the four
                        ' cases repeats the letter of the previous day.
                        Dim worktype As String = ""
                        For i As Integer = 0 To sp.days.days.Count - 1
                            Select Case sp.days.days(i).daytype
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                                    worktype = "w"
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                                    worktype = "sa"
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                                    worktype = "su"
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                                    worktype = "f"
                            End Select
                            ' Day i goes to column A of row 6 + i, the same row the shift array
                            ' below writes for that day.
                            .Range("A" & 6 + i).Value = worktype
                        Next i

                        'get list of agents in the proper order
                        currentShownShiftPlanAgentList = createShiftPlanAgentStringList(sp, False)
                        ' The displayed order is saved back to the settings before being used for
                        ' columns, so later reports can reuse it.
                        mysett.shiftplanagentorder.setShiftPlanAgentOrder(currentShownShiftPlanAgentList)

                        Dim agentPos As Integer
                        Dim agentID As Integer
                        Dim hoursworked As Integer
                        ' VB array bounds are inclusive: this is 15 rows by one column per agent,
                        ' the same shape as the range it is written to in a single assignment.
                        Dim hoursLine(14, currentShownShiftPlanAgentList.Count - 1) As String
                        Dim isDinClockAgent As Boolean
                        For agentID = 0 To currentShownShiftPlanAgentList.Count - 1
                            agentPos = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(agentID))
                            isDinClockAgent = mysett.agents.agents(agentPos).workPeriods.isDinClockAgent(sp.validityStart)

                            ' Char code 70 is "F", so agent 0 gets column F, agent 1 column G and
                            ' so on; row 4 holds the abbreviations.
                            .Range(Chr(70 + agentID) & "4").Value = mysett.agents.agents(agentPos).abbreviation

                            If showAllData Then
                                With mysett.agents.agents(agentPos)
                                    ' Each row of hoursLine is one statistic; minute fields are
                                    ' divided by 60 and "0.##" drops trailing zeros, e.g. 150
                                    ' minutes give "2.5".
                                    hoursLine(0, agentID) = (._disp_onlyShifts_Minutes / 60).ToString("0.##")
                                    hoursLine(1, agentID) = (._disp_extra_Minutes / 60).ToString("0.##")
                                    hoursLine(2, agentID) = (._calc_meeting_Minutes / 60).ToString("0.##")
                                    hoursLine(3, agentID) = (._calc_standby_Minutes / 60).ToString("0.##")
                                    hoursLine(4, agentID) = (._disp_congepolitique_Minutes / 60).ToString("0.##")
                                    hoursLine(5, agentID) = ._disp_congeTotal_Hours.ToString("0.##")
                                    If isDinClockAgent Then
                                        ' For dinClock agents worked time is rebuilt from shifts,
                                        ' leave hours (times 60), extra and congé politique
                                        ' minutes; other agents use the ready total.
                                        hoursworked = ._disp_onlyShifts_Minutes + ._disp_congeTotal_Hours * 60 + ._disp_extra_Minutes + ._disp_congepolitique_Minutes
                                    Else
                                        hoursworked = ._disp_total_Minutes
                                    End If
                                    hoursLine(6, agentID) = (hoursworked / 60).ToString("0.##")
                                    hoursLine(7, agentID) = (._disp_todo_Minutes / 60).ToString("0.##")
                                    hoursLine(8, agentID) = (._read_oldCet_Minutes / 60).ToString("0.##")
                                    hoursLine(9, agentID) = (._disp_newWage_Minutes / 60).ToString("0.##")
                                    ' Row 10 is the new wage minutes less accepted extra and
                                    ' meeting minutes, shown in hours.
                                    hoursLine(10, agentID) = ((._disp_newWage_Minutes - ._read_extra_accepted_Minutes - ._calc_meeting_Minutes) / 60).ToString("0.##")
                                    hoursLine(11, agentID) = ._calc_CongeCET_Hours.ToString("0.##")
                                    hoursLine(12, agentID) = (._save_newCet_Minutes / 60).ToString("0.##")
                                    ' Row 13 reads "shifts/days", with to-do minutes turned into
                                    ' 8-hour days, e.g. 20 shifts and 9600 minutes give "20/20".
                                    hoursLine(13, agentID) = ._disp_ShiftCount_Amount.ToString("0") & "/" & (._disp_todo_Minutes / (60 * 8)).ToString("0.##")
                                    hoursLine(14, agentID) = (._save_newConge_hours / 8).ToString("0.##")
                                End With
                            End If
                        Next

                        If showAllData Then
                            ' The target runs from F to column Chr(69 + n), the last agent column,
                            ' e.g. 3 agents give F to H, across 15 rows starting at
                            ' startHoursLine.
                            With .Range("F" & startHoursLine & ":" & Chr(69 + currentShownShiftPlanAgentList.Count) & startHoursLine + 14)
                                .Value = hoursLine
                                ' The values are strings, so Excel's number-stored-as-text check
                                ' is turned off through the application's error-checking options.
                                .Application.ErrorCheckingOptions.NumberAsText = False
                            End With
                        Else
                            ' Without the statistics, 17 rows from startHoursLine on are removed.
                            .Range(startHoursLine & ":" & startHoursLine + 16).Delete()
                        End If

                        Dim shiftTemp(,) As String
                        Dim shiftBoldTemp(,) As Boolean
                        Dim shiftColorTemp(,) As Color
                        Dim commentsTemp(,) As String
                        ' All four arrays are days by displayed agents, so one pair of indices
                        ' addresses the same cell in each.
                        ReDim shiftTemp(sp.days.days.Count - 1, currentShownShiftPlanAgentList.Count - 1)
                        ReDim shiftBoldTemp(sp.days.days.Count - 1, currentShownShiftPlanAgentList.Count - 1)
                        ReDim shiftColorTemp(sp.days.days.Count - 1, currentShownShiftPlanAgentList.Count - 1)
                        ReDim commentsTemp(sp.days.days.Count - 1, currentShownShiftPlanAgentList.Count - 1)

                        For dayID As Integer = 0 To sp.days.days.Count - 1
                            ' Shifts are stored per day and agent; getStringListIndex finds the
                            ' agent's display column, and -1 means the agent is not in the shown
                            ' list and the shift is skipped.
                            For agentNr As Integer = 0 To sp.days.days(dayID).agentshifts.agentshifts.Count - 1
                                Dim agenAbbr As String = sp.days.days(dayID).agentshifts.agentshifts(agentNr).agentAbbr
                                Dim displayShiftPlanAgentNr As Integer = getStringListIndex(currentShownShiftPlanAgentList, agenAbbr)
                                Dim myAgentID As Integer = mysett.agents.getAgentIndex(agenAbbr)
                                ' The dinClock state is checked per day here, not only at the plan
                                ' start as in the other reports.
                                Dim dinClockAgent As Boolean = mysett.agents.agents(myAgentID).workPeriods.isDinClockAgent(sp.days.days(dayID).validity)
                                If displayShiftPlanAgentNr <> -1 Then
                                    Dim shortShiftName As String = ""
                                    Dim textcolor As Color = System.Drawing.Color.Black
                                    Dim backColor As Color = Color.White
                                    ' The short name and the colours are filled in through the
                                    ' reference parameters; only the short name and the background
                                    ' colour are used below.
                                    getAgentShiftDisplay(sp, sp.days.days(dayID).agentshifts.agentshifts(agentNr), shortShiftName, textcolor, backColor, True)

                                    ' A shift shown as "f" leaves its cell without text, colour,
                                    ' comment or bold.
                                    If shortShiftName <> "f" Then
                                        ' Bold marks dinClock agents whose shift belongs to an
                                        ' operational office type.
                                        If dinClockAgent And mysett.officetypes.isOfficeOperational(sp.days.days(dayID).agentshifts.agentshifts(agentNr).officetype) Then shiftBoldTemp(dayID, displayShiftPlanAgentNr) = True
                                        shiftColorTemp(dayID, displayShiftPlanAgentNr) = backColor
                                        shiftTemp(dayID, displayShiftPlanAgentNr) = shortShiftName
                                        commentsTemp(dayID, displayShiftPlanAgentNr) = sp.days.days(dayID).agentshifts.agentshifts(agentNr).comment
                                    End If
                                End If
                            Next
                        Next

                        ' All shift names are written in one assignment from F6 to the last agent
                        ' column on row 5 + day count, matching the array shape.
                        .Range("F6:" & Chr(69 + currentShownShiftPlanAgentList.Count) & 5 + sp.days.days.Count).Value = shiftTemp

                        ' Formatting is applied cell by cell after the values; cells whose stored
                        ' colour is White get no colour, comment or bold.
                        For i As Integer = 0 To shiftColorTemp.GetUpperBound(0)
                            For j As Integer = 0 To shiftColorTemp.GetUpperBound(1)
                                If shiftColorTemp(i, j) <> Color.White Then
                                    If shiftColorTemp(i, j) <> Color.White Then .Range(Chr(70 + j) & (6 + i)).Interior.Color = shiftColorTemp(i, j)
                                    If commentsTemp(i, j) <> "" Then .Range(Chr(70 + j) & (6 + i)).AddComment(commentsTemp(i, j))
                                    If shiftBoldTemp(i, j) Then .Range(Chr(70 + j) & (6 + i)).Font.Bold = True
                                End If
                            Next
                        Next

                    End With
                    'close the book
                    ExcelBook.Save()
                    ExcelBook.Close()
                    ExcelApp.Quit()
                Else
                    'file copy was not successfull
                    MyLog.NewError("Could not create copy of excel template file." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & fileName & "\" & fileName)
                End If
            Else
                MyLog.NewError("Excel template file not found: " & vbCrLf & myTemplateFile)
            End If
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: createExcelShiftPlan" & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' eSoldes holds positions in shownSoldes.extraSolde. The workbook goes into the folder for the
    ''' current year, with one row per entry from row 5. Unlike the other report writers, a missing
    ''' template or a failed copy shows a message and returns "".
    ''' </summary>
    Public Function createExtraSoldeExcelFile(ByVal eSoldes As List(Of Integer), ByVal fileTag As String, ByVal shownSoldes As clsExtraSoldeList) As String
        Try

            Dim myTemplateFile As String = excelTemplatesFolder & "\" & "template_Extra Solde Mensuel.xlsx"

            Dim myExtraSoldeFile As String = getExtraSoldeExcelFileName(fileTag)
            Dim ff As String = getShiftPlanFolderName(Now.Year, False)
            System.IO.Directory.CreateDirectory(ff)
            Dim myDestination As String = ff & "\" & myExtraSoldeFile

            'create a list of the extra soldes to show
            Dim exList As New List(Of clsExtraSolde)
            ' eSoldes holds indexes into shownSoldes.extraSolde and is kept in the given order.
            For i As Integer = 0 To eSoldes.Count - 1
                exList.Add(shownSoldes.extraSolde(eSoldes(i)))
            Next

            If File.Exists(myTemplateFile) Then
                If doSafeFileCopying(myTemplateFile, myDestination) Then
                    'creates a new instance of Excel
                    Dim ExcelApp As Excel.Application = New Excel.Application()

                    'opens the Excel file
                    Dim ExcelBook = ExcelApp.Workbooks.Open(myDestination)
                    Dim ExcelWorksheet As Excel.Worksheet
                    Dim writeLine As Integer
                    writeLine = 5
                    ExcelWorksheet = ExcelBook.Sheets(1)
                    With ExcelWorksheet
                        .Range("B2").Value = fileTag
                        ' The footer is written at rows 8 and 9 before rows are inserted, so the
                        ' inserts below push it under the data.
                        .Range("C" & writeLine + 3).Value = Date.Now.ToString("dd.MM.yyyy HH:mm")
                        .Range("C" & writeLine + 4).Value = "Shift Plan ver. " & Application.ProductVersion

                        For j = 0 To exList.Count - 2
                            ' Inserting Count - 1 rows at row 6 leaves exactly one row per entry
                            ' from row 5; e.g. 3 entries insert 2 rows, moving the footer to rows
                            ' 10 and 11.
                            CType(.Range(writeLine + 1 & ":" & writeLine + 1), Excel.Range).Insert()
                        Next


                        For k = 0 To exList.Count - 1
                            ' The agent cell shows the name resolved from the stored abbreviation.
                            .Range("A" & k + writeLine).Value = mysett.agents.getAgentNameForeNameFromAbbr(exList(k).agent)
                            .Range("B" & k + writeLine).Value = exList(k).xDate.ToString("dd.MM.yyyy")
                            .Range("C" & k + writeLine).Value = exList(k).agentComment
                            If exList(k).extraType = clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C Then
                                ' Day-type entries are divided by 8 and marked "d", all others by
                                ' 60 and marked "h", e.g. 12 gives "1.5d". With the "##.##" format
                                ' a zero prints as an empty number, leaving just the letter.
                                .Range("D" & k + writeLine).Value = (exList(k).amount / 8).ToString("##.##") & "d"
                                ' A head-of-department amount of -9999 leaves column E empty.
                                If exList(k).hodAmount <> -9999 Then .Range("E" & k + writeLine).Value = (exList(k).hodAmount / 8).ToString("##.##") & "d"
                            Else
                                .Range("D" & k + writeLine).Value = (exList(k).amount / 60).ToString("##.##") & "h"
                                If exList(k).hodAmount <> -9999 Then .Range("E" & k + writeLine).Value = (exList(k).hodAmount / 60).ToString("##.##") & "h"
                            End If
                            ' Each prime column is filled only for a positive value, in hours.
                            If exList(k).prime_1TNU > 0 Then .Range("F" & k + writeLine).Value = (exList(k).prime_1TNU / 60).ToString("##.##")
                            If exList(k).prime_1TSA > 0 Then .Range("G" & k + writeLine).Value = (exList(k).prime_1TSA / 60).ToString("##.##")
                            If exList(k).prime_1TDI > 0 Then .Range("H" & k + writeLine).Value = (exList(k).prime_1TDI / 60).ToString("##.##")
                            If exList(k).prime_1TFE > 0 Then .Range("I" & k + writeLine).Value = (exList(k).prime_1TFE / 60).ToString("##.##")
                            ' Approval states other than the three listed leave column J empty.
                            Select Case exList(k).hodApproval
                                Case clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted
                                    .Range("J" & k + writeLine).Value = "Accepted"
                                Case clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Declined
                                    .Range("J" & k + writeLine).Value = "Declined"
                                Case clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending
                                    .Range("J" & k + writeLine).Value = "Pending"
                            End Select
                        Next
                        ' The row just below the data is deleted, e.g. with 3 entries row 8, which
                        ' moves the footer back up to rows 9 and 10.
                        .Range(exList.Count + writeLine & ":" & exList.Count + writeLine).Delete()
                    End With
                    'close the book
                    ExcelBook.Save()
                    ExcelBook.Close()
                    ExcelApp.Quit()
                Else
                    ' The message form is created for the user and the function returns "" at
                    ' once, so the caller gets no path.
                    myMessage = New frmMessage("e", "Template file copying error", "The Excel template file could not be copied. Perhaps it is " & vbCrLf &
                                  "still open in Excel. Please check the Task Manager.", Nothing)
                    'file copy was not successfull
                    MyLog.NewError("Could not create copy of excel template file." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & ff & "\" & myExtraSoldeFile)
                    Return ""
                End If
            Else
                myMessage = New frmMessage("e", "Template file not found", "The Excel template file could not be found.", Nothing)
                MyLog.NewError("Excel template file not found: " & vbCrLf & myTemplateFile)
                Return ""
            End If

            Return myDestination

        Catch ex As Exception
            MyLog.NewError("Function: createExtraSoldeExcelFile" & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Counts night shifts per agent for a whole calendar year, from 1 January to 31 December. An
    ''' inner Try makes sure the workbook is saved and Excel quit even when filling fails; such a
    ''' failure is only logged and the destination path is still returned.
    ''' </summary>
    Public Function createNuitsPresteesExcelFile(ByVal queryYear As Integer, Optional orderNamesAlpha As Boolean = False) As String
        Try

            Dim queryFromDate As New Date(queryYear, 1, 1)
            Dim queryToDate As New Date(queryYear, 12, 31)
            Dim myTemplateFile As String = excelTemplatesFolder & "\" & "template_Nuits prestées.xlsx"
            Dim myShortFileName As String = getNuitsPresteesExcelFileName(queryYear)
            Dim myFullFileName As String = getShiftPlanFolderName(queryYear, False)
            ' Despite its name, myFullFileName is the year folder; the file name is added in
            ' myDestination.
            System.IO.Directory.CreateDirectory(myFullFileName)
            Dim myDestination As String = myFullFileName & "\" & myShortFileName

            If File.Exists(myTemplateFile) Then
                'copy the template file to the destination
                If doSafeFileCopying(myTemplateFile, myDestination) Then
                    'get the production excel file...

                    '1. Create a new instance of Excel
                    Dim ExcelApp As Excel.Application = New Excel.Application()

                    '2. Open the Excel workbook
                    Dim ExcelBook As Excel.Workbook = ExcelApp.Workbooks.Open(myDestination)
                    Dim ExcelWorksheet As Excel.Worksheet
                    ExcelWorksheet = ExcelBook.Sheets(1)

                    Try
                        With ExcelWorksheet
                            'write filter infos
                            .Range("B2").Value = "Nuit prestées entre le " & queryFromDate.ToString("dd.MM.yyyy") & " et le " & queryToDate.ToString("dd.MM.yyyy")
                            .Range("C10").Value = Date.Now.ToString("dd.MM.yyyy HH:mm")
                            .Range("C11").Value = "Shift Plan ver. " & Application.ProductVersion

                            ' ######----- create the needed lines list in the Excel file -----##########

                            Dim shownAgentsList As List(Of Integer) = createShiftPlanAgentIntegerList(queryFromDate, queryToDate, orderNamesAlpha)

                            'insert lines for the agents list
                            For j As Integer = 2 To shownAgentsList.Count - 1
                                ' Inserting at row 6 adds Count - 2 rows, e.g. 5 agents insert 3
                                ' rows and their data goes to rows 5 to 9.
                                .Range("6:6").Insert()
                            Next

                            ' ######----- create the needed data -----##########
                            Dim primesList As List(Of clsPrimes) = getRealPrimesForPeriod(shownAgentsList, queryFromDate, queryToDate, False)
                            Dim agentID As Integer
                            For i As Integer = 0 To shownAgentsList.Count - 1
                                agentID = shownAgentsList(i)
                                ' shownAgentsList holds positions in mysett.agents.agents, so they
                                ' are used directly as indices.
                                .Range("B" & i + 5).Value = mysett.agents.agents(shownAgentsList(i)).getFullName
                                .Range("C" & i + 5).Value = primesList(i).shiftList.getNightShiftCount
                            Next

                        End With

                    Catch ex As Exception
                        MyLog.NewError("Could not fill data in the excel fil." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & myFullFileName & "\" & myShortFileName)
                    Finally
                        'close the book
                        ExcelBook.Save()
                        ' The book was saved just before, so closing with False only skips a save
                        ' prompt and keeps Excel from waiting for input.
                        ExcelBook.Close(False)
                        ExcelApp.Quit()
                    End Try

                Else
                    myMessage = New frmMessage("e", "Template file copying error", "The Excel template file could not be copied. Perhaps it is " & vbCrLf &
                                  "still open in Excel. Please check the Task Manager.", Nothing)
                    'file copy was not successfull
                    MyLog.NewError("Could not create copy of excel template file." & vbCrLf &
                                   "Source: " & myTemplateFile & vbCrLf &
                                   "Copy to: " & myFullFileName & "\" & myShortFileName)
                    ' A failed copy returns "" before Excel is started.
                    Return ""
                End If
            Else
                myMessage = New frmMessage("e", "Template file not found", "The Excel template file could not be found.", Nothing)
                MyLog.NewError("Excel template file not found: " & vbCrLf & myTemplateFile)
                Return ""
            End If

            Return myDestination

        Catch ex As Exception
            MyLog.NewError("Function: createNuitsPresteesExcelFile" & vbCrLf &
                           ex.Message & vbCrLf & ex.StackTrace)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Tries File.Copy with overwrite up to 16 times, sleeping 500 ms after each failure, so a
    ''' locked or not yet written source can be waited on for about eight seconds. The source is
    ''' deleted only after a successful copy, and that delete is not retried here.
    ''' </summary>
    Public Function doSafeFileCopying(ByVal inFileName As String, ByVal outFileName As String, Optional deleteOriginal As Boolean = False) As Boolean
        Dim copyOK As Boolean = False
        ' The loop ends when counter goes below 0: 15 counts down through 0, which allows 16
        ' attempts in all.
        Dim counter As Integer = 15
        Do
            Try
                IO.File.Copy(inFileName, outFileName, True)
                copyOK = True
            Catch ex As Exception
                'the copy procedure has not worked
                'we need to wait for a while and try again
                'a small wait
                Thread.Sleep(500)
                'decreases the counter
                counter = counter - 1
            End Try
        Loop Until copyOK = True Or counter < 0

        'do we have to delete the original file
        If copyOK And deleteOriginal Then
            File.Delete(inFileName)
        End If
        ' False means every attempt failed; the last exception is not kept or logged.
        Return copyOK
    End Function

    ''' <summary>
    ''' Same retry scheme as the copy helper: up to 16 attempts with 500 ms pauses. File.Delete does
    ''' not throw for a file that does not exist, so a missing file counts as deleted and returns
    ''' True.
    ''' </summary>
    Public Function doSafeFileDeleting(ByVal inFileName As String) As Boolean
        Dim copyOK As Boolean = False
        Dim counter As Integer = 15
        Do
            Try
                File.Delete(inFileName)
                copyOK = True
            Catch ex As Exception
                'the delete procedure has not worked
                'we need to wait for a while and try again
                'a small wait
                Thread.Sleep(500)
                'decreases the counter
                counter = counter - 1
            End Try
        Loop Until copyOK = True Or counter < 0

        Return copyOK

    End Function

    ''' <summary>
    ''' Deletes every file under tempFolder, including subfolders, but leaves the folders. Each file
    ''' gets its own retries, so every locked file can add about eight seconds; failures are not
    ''' reported.
    ''' </summary>
    Public Sub killTempFiles()

        If Directory.Exists(tempFolder) Then
            For Each f In Directory.GetFiles(tempFolder, "*.*", SearchOption.AllDirectories)
                doSafeFileDeleting(f)
            Next f
        End If

    End Sub

End Module
