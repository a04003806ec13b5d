''' <summary>
''' Renders one month's shift plan through cls_XPrinter to a preview, a PDF printer or a paper
''' printer, laying every element out on grids of boxes. printShiftPlan picks one of three layouts
''' from agentAbbr. "MASTER" gives a chief plan with per-agent hour and balance totals under the
''' plan, an empty string gives a general plan with numbered comments and meetings, and any other
''' value gives one agent's plan with hour, leave and comment summaries. Final agent plans also get
''' a second portrait page of shift, primes and extra-solde tables. printPageHeaderFooter draws the
''' header and footer and shrinks the caller's box to the free middle band, so later layout must
''' start from the updated box. Both methods log errors and report them as False instead of
''' throwing.
''' </summary>
Module modPrintStuff

''' <summary>
''' Output target chosen by the caller; printShiftPlan uses it to pick the printer name and to
''' decide whether the job ends in StartThePrinting or ShowPrintPreview.
''' </summary>
Public Enum printModeEnum
    printMode_Preview = 1
    printMode_PDF = 2
    printMode_Printer = 3
End Enum

''' <summary>
''' Landscape preset that callers pass as printSettings; printShiftPlan reads orientation,
''' showHeader, shiftFont and shiftCellHeight from whatever settings object it receives.
''' </summary>
Public sp_ps_normal As New clsShiftPlanPrintSettings(clsShiftPlanPrintSettings.orientationEnum.orientation_Landscape, True, New Font("Tahoma", 8, FontStyle.Regular), 3.5)
''' <summary>
''' Compact portrait preset; compared with sp_ps_normal it differs in orientation, the Boolean flag,
''' a 7-point font and 2.75 instead of 3.5.
''' </summary>
Public sp_ps_highsmall As New clsShiftPlanPrintSettings(clsShiftPlanPrintSettings.orientationEnum.orientation_Portrait, False, New Font("Tahoma", 7, FontStyle.Regular), 2.75)

''' <summary>
''' Draws one page's header and footer inside limitingBox and hands back, through ByRef, the middle
''' band left free between them. Each caller must therefore pass a full page-area box and lay out
''' its content from the returned one. The box becomes a 3 × 3 grid: the top row holds the title and
''' subtitle in the middle, the plan type on the left and an SVG image on the right. The bottom row
''' holds the print time and version on the left and a fixed text block in the middle. On an
''' exception the error is logged, False is returned, and limitingBox keeps the caller's box,
''' because it is replaced only as the last step.
''' </summary>
Public Function printPageHeaderFooter(ByRef myPrinter As cls_XPrinter, ByVal title As String, ByVal subtitle As String, ByVal plantypeStr As String, ByRef limitingBox As cls_XPrinter.Box) As Boolean
    Try


        ' Rows 0 and 2 are fixed at 20 and 10 high and columns 0 and 2 at 55 wide.
        ' RecalculateGridCells is called after the size changes and before any cell is read, the
        ' same order every grid in this module follows.
        Dim myGrid As New cls_XPrinter.Grid(limitingBox, 3, 3)

        With myGrid
            .SetRowHeight(0, 20)
            .SetRowHeight(2, 10)
            .SetColWidth(0, 55)
            .SetColWidth(2, 55)
            .RecalculateGridCells()
        End With

        ' Merges the whole middle row (columns 0 to 2 of row 1). The index is kept so that this
        ' box can be returned as the new limiting box at the end.
        Dim pos1 As Integer = myGrid.CreateMergedCell(0, 1, 2, 1)

        With myPrinter

            ' Title and subtitle share the top-middle cell. The smaller subtitle uses a different
            ' vertical alignment (xp_VA_CENTER_TOP) from the title.
            .ChangeFontSettings(New Font("Arial Rounded MT Bold", 18, FontStyle.Bold))
            .PrintTextInBox(myGrid.GetGridCell(1, 0), title, 1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
            .ChangeFontSettings(New Font("Arial Rounded MT Bold", 12, FontStyle.Bold))
            .PrintTextInBox(myGrid.GetGridCell(1, 0), subtitle, 1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xp_VA_CENTER_TOP)

            ' The plan-type text is printed in the subtitle's 12-point font, because the font is
            ' not changed in between.
            .PrintTextInBox(myGrid.GetGridCell(0, 0), plantypeStr, 1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

            ' The anchor is the right-most 50 units of the top-right cell at full cell height. The
            ' SVG is read from data\images under Application.StartupPath and drawn into it.
            Dim anchor As cls_XPrinter.Box = .CreateBox(myGrid.GetGridCell(2, 0).X2 - 50, myGrid.GetGridCell(2, 0).Y1, myGrid.GetGridCell(2, 0).X2, myGrid.GetGridCell(2, 0).Y2)
            .PrintSvgImageInBoxMaxSize(Application.StartupPath & "\data\images\GarriTec.svg", anchor)

            .ChangeFontSettings(New Font("Tahoma", 8, FontStyle.Regular))

            ' Footer left cell: the local print time as dd.MM.yyyy HH:mm and the application's
            ' ProductVersion, on two lines in the 8-point font set just above.
            .PrintTextInBox(myGrid.GetGridCell(0, 2), "imprimé le: " & Date.Now().ToString("dd.MM.yyyy HH:mm") & " " & vbNewLine & _
                            "imprimé par: " & "Shift Plan " & Application.ProductVersion)


            ' The footer middle cell carries a fixed, centred three-line text; changing it means
            ' editing this literal.
            .PrintTextInBox(myGrid.GetGridCell(1, 2), "MARTIN Paul " & vbNewLine & _
                            "Chef de service GarriTec " & vbNewLine & _
                            "Office régional météo", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER)

            ' Returns the middle band through the ByRef parameter. Everything printed afterwards
            ' on this page is laid out inside it.
            limitingBox = myGrid.GetGridMergedCell(pos1)
        End With

        Return True
    Catch ex As Exception
        ' Both calls in printShiftPlan ignore this False and keep drawing into whatever box they
        ' hold.
        MyLog.NewError("Function: printPageHeaderFooter" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        Return False
    End Try
End Function

''' <summary>
''' Formats the whole part printed in bold, keeping the minus sign of a value between -1 and 0.
''' </summary>
Private Function wholePartStr(ByVal value As Double, ByVal whole As Double) As String
    ' Example: -0.4 splits into whole part 0 and fraction 0.4, and "0" alone would lose the sign,
    ' so "-0" is returned. For -2.4 the whole part is already -2 and prints normally.
    If value < 0 And whole = 0 Then
        Return "-0"
    End If
    ' Callers pass whole parts already rounded toward zero, so the "0" format adds no further
    ' rounding.
    Return whole.ToString("0")
End Function

''' <summary>
''' Builds and outputs the plan for sp. First it resolves the titles, picks the printer, and sets
''' the orientation and header. It then computes agent column positions around the date break and
''' draws the plan grid: names, shifts, markers, date and weekday columns, and lines. Next comes the
''' layout-specific block under the plan, then a second portrait page for final individual plans,
''' and finally printing or preview. It returns False when the PDF printer is missing or anything
''' throws (logged), and True otherwise.
''' </summary>
Public Function printShiftPlan(ByRef sp As clsShiftPlan, ByRef agentAbbr As String, ByVal printMode As printModeEnum, ByRef printSettings As clsShiftPlanPrintSettings) As Boolean
    Try
        ' Both colours are set by getColors once per day in the background loop. mydaycolor fills
        ' the date and weekday cells, and mybackcolor becomes the text colour printed on them.
        Dim mybackcolor As Color
        Dim mydaycolor As Color

        'Get the correct number of displayrows
        Dim agentRow As Integer
        ' Index of the merged cell covering the selected agent's whole column; it is set only when
        ' that agent is found in the order list.
        Dim shiftToMergeRow As Integer

        Dim rowPositions As List(Of Integer)

        Dim absCom As Integer

        '> invisible rows after the fixed AND autocreated fixed rows
        Dim forbidden_columPositions As List(Of Integer)
        ' Both lists hold X (column) indices of shiftPlanGrid. forbidden_columPositions are the
        ' date columns and forbidden_rowPositions the weekday column right after each date column;
        ' agent columns are placed in the gaps.
        Dim forbidden_rowPositions As List(Of Integer)

        Dim lowDateStr As Date
        Dim highDateStr As String
        Dim monthStr As String

        Dim myPrinter As cls_XPrinter

        Dim plantypeStr As String
        Dim titleStr As String
        Dim subtitleStr As String

        Dim currentY As Single

        'Variables for handling printer settings
        Dim agentIndex As Integer
        ' isDinClockAgent is evaluated at sp.validityStart for an individual agent. For the chief
        ' and general plans there is no single agent, so it stays False here.
        Dim isDinClockAgent As Boolean
        Dim isChief As Boolean
        Dim isGeneralPlan As Boolean

        'handle title and subtitle
        monthStr = modDisplay.monthStr(sp.validity.Month - 1) & " " & sp.validity.Year.ToString("0000")
        ' One month before sp.validity; for example, a January plan gives December of the previous
        ' year. highDateStr names that month in the opening leave-balance line of the individual
        ' summary.
        lowDateStr = DateAdd(DateInterval.Month, -1, sp.validity)
        highDateStr = modDisplay.monthStr(lowDateStr.Month - 1) & " " & lowDateStr.Year.ToString("0000")

        ' Both MASTER and an empty abbreviation leave agentIndex at -1. Every later read of
        ' mysett.agents.agents(agentIndex) sits in branches where neither isChief nor
        ' isGeneralPlan holds.
        If agentAbbr = "MASTER" Then
            agentIndex = -1
            isDinClockAgent = False
        ElseIf agentAbbr = "" Then
            agentIndex = -1
            isDinClockAgent = False
        Else
            agentIndex = mysett.agents.getAgentIndex(agentAbbr)
            isDinClockAgent = mysett.agents.agents(agentIndex).workPeriods.isDinClockAgent(sp.validityStart)
        End If

        ' Starting values: the title is replaced only for Release and Final plans, while
        ' plantypeStr is replaced in every case below.
        titleStr = "q"
        subtitleStr = monthStr
        plantypeStr = "q"

        rowPositions = New List(Of Integer)
        forbidden_columPositions = New List(Of Integer)
        forbidden_rowPositions = New List(Of Integer)

        ' Any other shiftPlanType keeps the starting titleStr.
        Select Case sp.shiftPlanType
            Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
                titleStr = "Plan de travail"
            Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                titleStr = "Plan de travail cloturé"
        End Select

        ' isChief compares after UCase, while the branch above compares exactly. isGeneralPlan
        ' needs an exactly empty string.
        isChief = (UCase(agentAbbr) = "MASTER")
        isGeneralPlan = (agentAbbr = "")

        ' Text for the left header cell: chief and general plans get fixed text, and an agent plan
        ' gets the agent's full name in parentheses.
        If isChief Then
            plantypeStr = "(pour Chef de Service)"
        ElseIf isGeneralPlan Then
            plantypeStr = "(plan général)"
        Else
            plantypeStr = "(" & mysett.agents.agents(agentIndex).getFullName & ")"
        End If

        'Get the shiftplan neste row
        Dim shiftToMerge_listIndex As Integer = -1

        ' currentShownShiftPlanAgentList is assigned here, not declared in this function. It still
        ' contains the agentOrder_dateBreak marker, which is located and removed when the columns
        ' are built.
        currentShownShiftPlanAgentList = mysett.getAgentOrderOnShiftPlan_Abbr(sp, False)
        ' Position of agentAbbr in the order list, or -1 when it is not there. It is later used as
        ' an index into rowPositions to find that agent's column for the red outline.
        shiftToMerge_listIndex = getStringListIndex(mysett.getAgentOrderOnShiftPlan_Abbr(sp), agentAbbr)

        'handle the printer settings

        Dim prname As String = ""
        ' Printer name given to cls_XPrinter: pdfPrinterName for PDF, the literal "<SELECT>" for
        ' paper, and an empty string for preview. How each name is handled is left to
        ' cls_XPrinter.
        Select Case printMode
            Case printModeEnum.printMode_PDF
                prname = pdfPrinterName
            Case printModeEnum.printMode_Printer
                prname = "<SELECT>"
            Case printModeEnum.printMode_Preview
                prname = ""
        End Select

        ' PDF output stops before cls_XPrinter is created when the named printer is not installed.
        ' A message form is opened and False is returned.
        If printMode = printModeEnum.printMode_PDF And Not doesPrinterExist(prname) Then
            myMessage = New frmMessage("e", "PDF Printer not found", "The requested PDF printer is not intalled. Cannot continue")
            Return False
        End If


        myPrinter = New cls_XPrinter(prname)

        With myPrinter
            .IniPrinter()

            ' Printable areas: portrait spans X 10..200 and Y 5..287, and landscape swaps the
            ' extents (X 10..287, Y 5..200). Both are kept because the final-plan page later
            ' switches to portrait.
            Dim portraitPageArea As cls_XPrinter.Box = .CreateBox(10, 5, 200, 287)
            Dim landscapePageArea As cls_XPrinter.Box = .CreateBox(10, 5, 287, 200)
            Dim prLimitBox As cls_XPrinter.Box

            ' The orientation setting decides both the page orientation and which area box the
            ' plan is laid out in.
            Select Case printSettings.orientation
                Case clsShiftPlanPrintSettings.orientationEnum.orientation_Portrait
                    .ChangePageOrientation(cls_XPrinter.xPrintOrientation.xp_ORI_PORTRAIT)
                    prLimitBox = portraitPageArea
                Case clsShiftPlanPrintSettings.orientationEnum.orientation_Landscape
                    .ChangePageOrientation(cls_XPrinter.xPrintOrientation.xp_ORI_LANDSCAPE)
                    prLimitBox = landscapePageArea
            End Select


            ' With showHeader the header and footer are drawn and prLimitBox shrinks to the middle
            ' band; without it the plan uses the full page area.
            If printSettings.showHeader Then
                printPageHeaderFooter(myPrinter, titleStr, subtitleStr, plantypeStr, prLimitBox)
            End If

            'Calculate the needed height
            Dim rowStartinY As Single = 5
            ' Grid height is 5 for the name row plus one shiftCellHeight per day; for example, 31
            ' days at 2.75 give 5 + 85.25 = 90.25. The width always spans prLimitBox.
            Dim neededPrHeight As Single = rowStartinY + sp.days.days.Count * printSettings.shiftCellHeight

            'measure the needed dateWidth & wdWidth
            Dim dateWidth As Single
            ' Date and weekday widths are measured in the shift font from sample strings, plus 1
            ' unit. "00.00.00" matches the dd.MM.yy dates printed later, and the three-letter
            ' sample matches the three-letter weekday abbreviations.
            Dim wdWidth As Single

            dateWidth = .GetTextSize("00.00.00", printSettings.shiftFont).Width + 1
            wdWidth = .GetTextSize("mer", printSettings.shiftFont).Width + 1

            'add the row positions
            forbidden_columPositions.Add(0)
            ' The left block always starts with date column 0 and weekday column 1, before any
            ' agent.
            forbidden_rowPositions.Add(1)

            ' Column of the second date column: the break marker's list index plus the two fixed
            ' columns. Example: the order A, B, break, C, D gives 2 + 1 + 1 = 4. After the marker
            ' is removed, the columns are date 0, weekday 1, A 2, B 3, date 4, weekday 5, C 6, D
            ' 7.
            agentRow = getStringListIndex(currentShownShiftPlanAgentList, agentOrder_dateBreak) + forbidden_columPositions.Count + forbidden_rowPositions.Count
            ' After removal every entry is a real agent, so list indices and rowPositions indices
            ' match one to one from here on.
            currentShownShiftPlanAgentList.Remove(agentOrder_dateBreak)


            ' The second date/weekday pair occupies the place where the break marker stood.
            forbidden_columPositions.Add(agentRow)
            forbidden_rowPositions.Add(agentRow + 1)


            ' rowAfterAgentCounter counts the date and weekday columns already passed before the
            ' current agent. The other two counters point at the next unmatched entry in each
            ' position list.
            Dim rowAfterAgentCounter As Integer = 0
            Dim rowAfterWDcounter As Integer = 0
            Dim rowAfterAbsCommCounter As Integer = 0
            ' Maps agent index i to grid column i + rowAfterAgentCounter, stepping over date and
            ' weekday columns. With the example above, i = 0 meets date 0 and weekday 1 and
            ' becomes 2, and i = 1 becomes 3. i = 2 meets date 4 and weekday 5 and becomes 6, and
            ' i = 3 becomes 7. This relies on both position lists being in ascending order.
            For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
' Jumping back here reruns the checks for the same i without advancing the For counter. This
' repeats until the candidate column is neither a date nor a weekday column.
checkRow:
                Dim noAddCounter As Boolean = False

                ' The bound test stops the list from being indexed past its end once every date
                ' column has been passed.
                If rowAfterWDcounter <= forbidden_columPositions.Count - 1 Then
                    If i + rowAfterAgentCounter = forbidden_columPositions(rowAfterWDcounter) Then
                        rowAfterAgentCounter += 1
                        rowAfterWDcounter += 1
                        noAddCounter = True
                    End If
                End If

                If rowAfterAbsCommCounter <= forbidden_rowPositions.Count - 1 Then
                    If i + rowAfterAgentCounter = forbidden_rowPositions(rowAfterAbsCommCounter) Then
                        rowAfterAgentCounter += 1
                        rowAfterAbsCommCounter += 1
                        noAddCounter = True
                    End If
                End If

                ' A match shifted the candidate column, so it must be checked again against the
                ' next date and weekday entries before it is accepted.
                If noAddCounter Then
                    GoTo checkRow
                End If

                ' rowPositions gains exactly one entry per listed agent, in list order.
                rowPositions.Add(i + rowAfterAgentCounter)
            Next

            ' Collapses rowPositions into start/end pairs of consecutive runs, one pair per agent
            ' block between date columns; [2, 3, 6, 7] gives pairs (2, 3) and (6, 7). With an
            ' empty agent list, rowPositions(0) throws and the handler returns False.
            Dim mergedRowPosition As New List(Of Integer)
            mergedRowPosition.Add(rowPositions(0))

            For i As Integer = 1 To rowPositions.Count - 1
                ' A gap larger than 1 means date or weekday columns lie between. The current run
                ' is closed at i - 1 and a new run is opened at i.
                If rowPositions(i) - rowPositions(i - 1) > 1 Then
                    mergedRowPosition.Add(rowPositions(i - 1))
                    mergedRowPosition.Add(rowPositions(i))
                End If
            Next
            ' The last position closes the final run, so the list always holds an even number of
            ' entries.
            mergedRowPosition.Add(rowPositions(rowPositions.Count - 1))

            'create the printgrid
            Dim shiftPlanGrid As New cls_XPrinter.Grid(prLimitBox.X1, prLimitBox.Y1, prLimitBox.X2 - prLimitBox.X1, neededPrHeight, currentShownShiftPlanAgentList.Count + forbidden_columPositions.Count + forbidden_rowPositions.Count, _
                                                       sp.days.days.Count + 1)

            ' The grid has one column per agent plus every date and weekday column, and one row
            ' per day plus name row 0. X indexes columns and Y indexes days, so day h sits in row
            ' h + 1.
            With shiftPlanGrid
                ' The name-row height depends on whoami: 5 for MET and 6 for OPS. Any other value
                ' keeps the height the grid constructor gave.
                If whoami = "MET" Then
                    .SetRowHeight(0, 5)
                ElseIf whoami = "OPS" Then
                    .SetRowHeight(0, 6)
                End If
                'adjust the breakline and WEcolums
                For i As Integer = 0 To forbidden_columPositions.Count - 1
                    ' Date and weekday columns get their measured widths. Agent columns keep the
                    ' sizes the grid computes in RecalculateGridCells.
                    .SetColWidth(forbidden_columPositions(i), dateWidth)
                Next
                For i As Integer = 0 To forbidden_rowPositions.Count - 1
                    .SetColWidth(forbidden_rowPositions(i), wdWidth)
                Next
                .RecalculateGridCells()
                ' Merged cell for the selected agent's entire column, from the name row to the
                ' last day, found through rowPositions.
                If shiftToMerge_listIndex <> -1 Then
                    shiftToMergeRow = .CreateMergedCell(rowPositions(shiftToMerge_listIndex), 0, rowPositions(shiftToMerge_listIndex), .CellsY - 1)

                End If
                ' absCom covers every column below the name row. It is used only for the outer
                ' frame drawn after the lines.
                absCom = .CreateMergedCell(0, 1, .CellsX - 1, .CellsY - 1)
            End With

            'put the agentnames
            If whoami = "MET" Then
                ' MET prints abbreviations in a large bold font. OPS prints surname and first name
                ' on two lines in a small font. For any other whoami the font is unchanged and the
                ' names stay empty.
                .ChangeFontSettings(New Font("Arial Rounded MT Bold", 10, FontStyle.Bold))
            ElseIf whoami = "OPS" Then
                .ChangeFontSettings(New Font("Arial", 7))
            End If

            For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
                Dim agname As String = ""

                If whoami = "MET" Then
                    agname = currentShownShiftPlanAgentList(i)
                ElseIf whoami = "OPS" Then
                    ' OPS resolves each abbreviation to its agent record to get the full name.
                    Dim index As Integer = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                    agname = mysett.agents.agents(index).name & " " & vbNewLine & _
                        mysett.agents.agents(index).foreName
                End If


                ' Names go into row 0 of each agent column, centred both ways.
                .PrintTextInBox(shiftPlanGrid.GetGridCell(rowPositions(i), 0), agname, , _
                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
            Next

            'put the shiftTypes
            For h As Integer = 0 To sp.days.days.Count - 1

                ' Every shift of day h is drawn into cell (agent column, h + 1). Shifts of agents
                ' not shown on this plan are skipped by the listPosition test below.
                For i As Integer = 0 To sp.days.days(h).agentshifts.agentshifts.Count - 1

                    Dim agAbbr As String = sp.days.days(h).agentshifts.agentshifts(i).agentAbbr
                    ' listPosition is -1 for agents missing from the shown list.
                    Dim listPosition As Integer = getStringListIndex(currentShownShiftPlanAgentList, agAbbr)
                    Dim shiftAgentIndex As Integer = mysett.agents.getAgentIndex(agAbbr)
                    ' Bold text depends on the agent's work periods on the shift's own day, not on
                    ' the plan start.
                    Dim shiftIsDinClock As Boolean = mysett.agents.agents(shiftAgentIndex).workPeriods.isDinClockAgent(sp.days.days(h).validity)

                    If listPosition <> -1 Then

                        'get the shift display and bordercolor
                        Dim dvStr As String = ""
                        ' These defaults are passed to getAgentShiftDisplay together with dvStr
                        ' and read afterwards for this cell.
                        Dim dvFontColor As Color = Color.Black
                        Dim dvBackColor As Color = Color.White

                        getAgentShiftDisplay(sp, sp.days.days(h).agentshifts.agentshifts(i), dvStr, dvFontColor, dvBackColor)

                        'Print the background
                        .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , dvBackColor)
                        ' The background is filled before any text, so even cells without text get
                        ' their colour.
                        .PrintBox(shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1))

                        ' The display string "f" gets only the background: no text, badges or
                        ' comment marker.
                        If dvStr <> "f" Then
                            ' GetMaxTextSize receives the text, the cell width and the shiftFont
                            ' size as the upper value. The result is the font size used for this
                            ' cell.
                            Dim fontsize As Single = .GetMaxTextSize(dvStr, shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).X2 - shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).X1, printSettings.shiftFont.Size, printSettings.shiftFont)

                            ' Bold applies when the agent is a DIN-clock agent that day and the
                            ' shift's office type is operational; otherwise the text is regular.
                            ' Both use the display font colour.
                            If shiftIsDinClock And mysett.officetypes.isOfficeOperational(sp.days.days(h).agentshifts.agentshifts(i).officetype) Then
                                .ChangeFontSettings(New Font(printSettings.shiftFont.Name, fontsize, FontStyle.Bold), dvFontColor)
                            Else
                                .ChangeFontSettings(New Font(printSettings.shiftFont.Name, fontsize, FontStyle.Regular), dvFontColor)
                            End If


                            .PrintTextInBox(shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1), dvStr, , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            'print teletravail & bureau
                            If sp.days.days(h).agentshifts.agentshifts(i).isTeleTravail Then
                                ' The isTeleTravail and isBureau badges are 5-point blue letters
                                ' in the bottom-right corner. When both flags are set, both are
                                ' printed into that same corner.
                                .ChangeFontSettings(New Font("Tahoma", 5, FontStyle.Bold), Color.Blue)
                                .PrintTextInBox(shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1), "TT", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_BOTTOM)
                            End If
                            If sp.days.days(h).agentshifts.agentshifts(i).isBureau Then
                                .ChangeFontSettings(New Font("Tahoma", 5, FontStyle.Bold), Color.Blue)
                                .PrintTextInBox(shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1), "B", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_BOTTOM)
                            End If

                            'Print the comment Pointer
                            If Not sp.days.days(h).agentshifts.agentshifts(i).comment = "" Then
                                ' A non-empty comment gets a small filled triangle in the shift's
                                ' font colour, with corners (X2 - 2, Y1), (X2, Y1) and (X2, Y1 +
                                ' 2), in the top-right of the cell.
                                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , dvFontColor)
                                Dim poly As cls_XPrinter.PolygoneStructure
                                'Create a New Polygone Structure
                                ReDim poly.P(2)
                                ' Each of the three points gets a new Single_Point before its
                                ' coordinates are set.
                                For pl As Integer = 0 To poly.P.GetUpperBound(0)
                                    poly.P(pl) = New cls_XPrinter.Single_Point
                                Next

                                poly.P(0).X = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).X2 - 2
                                poly.P(0).Y = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).Y1
                                poly.P(1).X = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).X2
                                poly.P(1).Y = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).Y1
                                poly.P(2).X = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).X2
                                poly.P(2).Y = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1).Y1 + 2

                                .PrintPolygone(poly)

                                'only on the general plan
                                If isGeneralPlan Then
                                    ' On the general plan the comment's number is printed next to
                                    ' the marker. getCommentIndex looks the text up in
                                    ' sp.comments, and index + 1 matches the numbering of the list
                                    ' printed under the plan (index 0 prints as 1). A comment not
                                    ' found there gets no number.
                                    Dim comListIndex As Integer = sp.getCommentIndex(sp.days.days(h).agentshifts.agentshifts(i).comment)
                                    If comListIndex > -1 Then
                                        Dim printPositionRigth As cls_XPrinter.Box = shiftPlanGrid.GetGridCell(rowPositions(listPosition), h + 1)
                                        ' The box is narrowed by 2 so the number ends just left of
                                        ' the 2-unit triangle.
                                        printPositionRigth.X2 -= 2
                                        .ChangeFontSettings(New Font("Tahoma", 5, FontStyle.Bold), dvFontColor)
                                        .PrintTextInBox(printPositionRigth, comListIndex + 1 & " ", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_TOP)
                                    End If


                                End If
                            End If
                        End If
                    End If
                Next


                'Print meterologist superVisor pointer
                If whoami = "MET" Then
                    ' MET plans also mark each day's warning supervisors in their shift cells;
                    ' supervisors not on the shown list are skipped.
                    For j As Integer = 0 To sp.days.days(h).warningsupervisors.warningSupervisor.Count - 1

                        Dim agentSV As String = sp.days.days(h).warningsupervisors.warningSupervisor(j)
                        Dim posAgSV As Integer = getStringListIndex(currentShownShiftPlanAgentList, agentSV)

                        If posAgSV <> -1 Then


                            ' The first supervisor of the day (j = 0) gets a red-filled triangle
                            ' and the others a white-filled one, all with a 0.25 red outline.
                            If j = 0 Then
                                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.25, Color.Red, , Color.Red)
                            Else
                                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.25, Color.Red, , Color.White)
                            End If

                            ' Triangle sizes come from shiftCellHeight: base width 0.6 × and inset
                            ' 0.3 ×, so 3.5 gives 2.1 and 1.05. The points are bottom-left, apex
                            ' and bottom-right, inset from the cell's left, bottom and top edges.
                            Dim height As Double = printSettings.shiftCellHeight * 0.6
                            Dim abstand As Double = printSettings.shiftCellHeight * 0.3


                            Dim poly As cls_XPrinter.PolygoneStructure
                            'Create a New Polygone Structure
                            ReDim poly.P(2)
                            For pl As Integer = 0 To poly.P.GetUpperBound(0)
                                poly.P(pl) = New cls_XPrinter.Single_Point
                            Next

                            poly.P(0).X = shiftPlanGrid.GetGridCell(rowPositions(posAgSV), h + 1).X1 + abstand
                            poly.P(0).Y = shiftPlanGrid.GetGridCell(rowPositions(posAgSV), h + 1).Y2 - abstand
                            poly.P(1).X = shiftPlanGrid.GetGridCell(rowPositions(posAgSV), h + 1).X1 + abstand + height / 2
                            poly.P(1).Y = shiftPlanGrid.GetGridCell(rowPositions(posAgSV), h + 1).Y1 + abstand
                            poly.P(2).X = shiftPlanGrid.GetGridCell(rowPositions(posAgSV), h + 1).X1 + abstand + height
                            poly.P(2).Y = shiftPlanGrid.GetGridCell(rowPositions(posAgSV), h + 1).Y2 - abstand

                            .PrintPolygone(poly)
                        End If
                    Next
                End If
            Next

            'now print the backgrounds
            For h As Integer = 0 To sp.days.days.Count - 1

                ' Colours are chosen in this order: free day, Saturday or Sunday, holiday from
                ' myVakanzen, then workday. A weekend day inside a holiday period therefore gets
                ' weekend colours.
                If sp.days.days(h).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                    mysett.generalsettings.colors.getColors("con_freeday", mybackcolor, mydaycolor, Nothing)
                ElseIf sp.days.days(h).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Or sp.days.days(h).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Then
                    mysett.generalsettings.colors.getColors("con_weekend", mybackcolor, mydaycolor, Nothing)
                ElseIf myVakanzen.isDateInHoliday(sp.days.days(h).validity) Then
                    mysett.generalsettings.colors.getColors("con_holiday", mybackcolor, mydaycolor, Nothing)
                Else
                    mysett.generalsettings.colors.getColors("con_workday", mybackcolor, mydaycolor, Nothing)
                End If

                ' mydaycolor fills this day's date and weekday cells in every block.
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , mydaycolor)

                For i As Integer = 0 To forbidden_columPositions.Count - 1
                    .PrintBox(shiftPlanGrid.GetGridCell(forbidden_columPositions(i), h + 1))
                Next

                For i As Integer = 0 To forbidden_rowPositions.Count - 1
                    .PrintBox(shiftPlanGrid.GetGridCell(forbidden_rowPositions(i), h + 1))
                Next


                ' Both branches set the same font and colour, so free days print their date text
                ' like other days.
                If sp.days.days(h).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                    .ChangeFontSettings(New Font(printSettings.shiftFont.Name, printSettings.shiftFont.Size, FontStyle.Regular), mybackcolor)
                Else
                    .ChangeFontSettings(New Font(printSettings.shiftFont.Name, printSettings.shiftFont.Size, FontStyle.Regular), mybackcolor)
                End If

                For i As Integer = 0 To forbidden_columPositions.Count - 1
                    .PrintTextInBox(shiftPlanGrid.GetGridCell(forbidden_columPositions(i), h + 1), sp.days.days(h).validity.ToString("dd.MM.yy"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                Next

                For i As Integer = 0 To forbidden_rowPositions.Count - 1

                    ' Weekday(..., Monday) - 1 gives 0 for Monday through 6 for Sunday as the
                    ' WeekDay_Str index. The first three letters are printed in lower case,
                    ' matching the width sample measured earlier.
                    .PrintTextInBox(shiftPlanGrid.GetGridCell(forbidden_rowPositions(i), h + 1), LCase(Left(WeekDay_Str(Weekday(sp.days.days(h).validity, FirstDayOfWeek.Monday) - 1), 3)), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                Next

            Next

            ' The default-width pen is used for the agent lines and weekday frames; the 0.35 pen
            ' is set only for date-column frames, Sunday lines and the outer frame.
            .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, , , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)

            'draw lines for the shiftPlan
            For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
                ' One vertical line at the left edge of each agent column, from the bottom of the
                ' name row to the bottom of the last day. Both ends use X1, so the line stays
                ' vertical.
                .PrintLine(shiftPlanGrid.GetGridCell(rowPositions(i), 0).X1, shiftPlanGrid.GetGridCell(rowPositions(i), 0).Y2, shiftPlanGrid.GetGridCell(rowPositions(i), shiftPlanGrid.CellsY - 1).X1, shiftPlanGrid.GetGridCell(rowPositions(i), shiftPlanGrid.CellsY - 1).Y2)
            Next


            'white the abweichend & collumns

            For i As Integer = 0 To forbidden_rowPositions.Count - 1
                ' Frames each weekday column from day 1 to the last day.
                .PrintBox(shiftPlanGrid.GetGridCell(forbidden_rowPositions(i), 1).X1, shiftPlanGrid.GetGridCell(forbidden_rowPositions(i), 1).Y1, shiftPlanGrid.GetGridCell(forbidden_rowPositions(i), 1).X2, shiftPlanGrid.GetGridCell(forbidden_rowPositions(i), shiftPlanGrid.CellsY - 1).Y2)
            Next

            .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)

            ' Date columns get a thicker 0.35 frame over the same rows.
            For i As Integer = 0 To forbidden_columPositions.Count - 1
                .PrintBox(shiftPlanGrid.GetGridCell(forbidden_columPositions(i), 1).X1, shiftPlanGrid.GetGridCell(forbidden_columPositions(i), 1).Y1, shiftPlanGrid.GetGridCell(forbidden_columPositions(i), 1).X2, shiftPlanGrid.GetGridCell(forbidden_columPositions(i), shiftPlanGrid.CellsY - 1).Y2)
            Next


            'draw the breaklines for the colomn
            .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, , , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)

            For i As Integer = 0 To sp.days.days.Count - 1
                ' Weekday() without a first-day argument returns 1 for Sunday. Sundays are skipped
                ' here because they get the full-width thick line below.
                If Weekday(sp.days.days(i).validity) <> 1 Then
                    ' One thin line under the day per agent block (a mergedRowPosition pair), so
                    ' it stops at the date and weekday columns.
                    For j As Integer = 0 To mergedRowPosition.Count - 1 Step 2
                        .PrintLine(shiftPlanGrid.GetGridCell(mergedRowPosition(j), i + 1).X1, shiftPlanGrid.GetGridCell(mergedRowPosition(j), i + 1).Y2, shiftPlanGrid.GetGridCell(mergedRowPosition(j + 1), i + 1).X2, shiftPlanGrid.GetGridCell(mergedRowPosition(j + 1), i + 1).Y2)

                    Next
                End If
            Next

            'draw the breaklines for the colomn
            .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)

            For i As Integer = 0 To sp.days.days.Count - 1
                ' Sunday's bottom edge gets a 0.35 line across every column, so week ends stand
                ' out.
                If Weekday(sp.days.days(i).validity) = 1 Then
                    .PrintLine(shiftPlanGrid.GetGridCell(0, i + 1).X1, shiftPlanGrid.GetGridCell(0, i + 1).Y2, shiftPlanGrid.GetGridCell(shiftPlanGrid.CellsX - 1, i + 1).X2, shiftPlanGrid.GetGridCell(shiftPlanGrid.CellsX - 1, i + 1).Y2)

                End If
            Next

            ' Outer frame of the plan body below the name row, drawn with the 0.35 pen still
            ' active.
            .PrintBox(shiftPlanGrid.GetGridMergedCell(absCom))

            ' Only individual plans outline the selected agent's column, using a 0.75 red pen.
            If Not shiftToMerge_listIndex = -1 And Not isGeneralPlan And Not isChief Then
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.75, Color.Red, cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                .PrintBox(shiftPlanGrid.GetGridMergedCell(shiftToMergeRow))
            End If

            'modify the worked hours in case of master plan
            If isChief Then
                ' The chief layout runs calculateAgentHours for every shown agent first. The
                ' figures printed below are read from the agent records after these calls.
                For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
                    calculateAgentHours(sp, mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i)))
                Next
                'onyl Calc on the shift plan


                Dim infoGrid As New cls_XPrinter.Grid(shiftPlanGrid.cellStartX(0), shiftPlanGrid.GetGridBottom + 0, shiftPlanGrid.GetGridRight - shiftPlanGrid.cellStartX(0), 50, shiftPlanGrid.CellsX, 18)

                ' totCatCode(i, k) holds the merged-cell index of label k for date column i. Each
                ' label cell spans the date column and the weekday column next to it (index + 1).
                Dim totCatCode(forbidden_columPositions.Count - 1, 13) As Integer

                ' The info grid sits directly under the plan with one column per plan column, and
                ' the widths are copied from shiftPlanGrid, so each agent's figures stand under
                ' that agent's shifts. It has 18 rows: row 0 for names and bands at rows 1–4, 6–7,
                ' 9–13 and 15–17, separated by the 1-high rows 5, 8 and 14.
                With infoGrid
                    .SetRowHeight(0, 5)
                    .SetRowHeight(5, 1)
                    .SetRowHeight(8, 1)
                    .SetRowHeight(14, 1)

                    ' Row 12, which holds the December-only transfer line, is collapsed to height
                    ' 0 in other months.
                    If sp.validity.Month <> 12 Then
                        .SetRowHeight(12, 0)
                    End If

                    For i As Integer = 0 To shiftPlanGrid.CellsX - 1
                        .SetColWidth(i, shiftPlanGrid.ColWidth(i))
                    Next
                    .RecalculateGridCells()
                    ' The four band merges are created first. GetGridMergedCell(1) to (4) later
                    ' frame these bands in creation order, and index 0 is used throughout this
                    ' module as the outline of a whole grid.
                    .CreateMergedCell(0, 1, .CellsX - 1, 4)
                    .CreateMergedCell(0, 6, .CellsX - 1, 7)
                    .CreateMergedCell(0, 9, .CellsX - 1, 13)
                    .CreateMergedCell(0, 15, .CellsX - 1, 17)

                    ' For every date column the fourteen label rows are merged across date and
                    ' weekday columns, so the labels have room beside the agents of that block.
                    For i As Integer = 0 To forbidden_columPositions.Count - 1
                        totCatCode(i, 0) = .CreateMergedCell(forbidden_columPositions(i), 1, forbidden_columPositions(i) + 1, 1)
                        totCatCode(i, 1) = .CreateMergedCell(forbidden_columPositions(i), 2, forbidden_columPositions(i) + 1, 2)
                        totCatCode(i, 2) = .CreateMergedCell(forbidden_columPositions(i), 3, forbidden_columPositions(i) + 1, 3)
                        totCatCode(i, 3) = .CreateMergedCell(forbidden_columPositions(i), 4, forbidden_columPositions(i) + 1, 4)

                        totCatCode(i, 4) = .CreateMergedCell(forbidden_columPositions(i), 6, forbidden_columPositions(i) + 1, 6)
                        totCatCode(i, 5) = .CreateMergedCell(forbidden_columPositions(i), 7, forbidden_columPositions(i) + 1, 7)

                        totCatCode(i, 6) = .CreateMergedCell(forbidden_columPositions(i), 9, forbidden_columPositions(i) + 1, 9)
                        totCatCode(i, 7) = .CreateMergedCell(forbidden_columPositions(i), 10, forbidden_columPositions(i) + 1, 10)
                        totCatCode(i, 8) = .CreateMergedCell(forbidden_columPositions(i), 11, forbidden_columPositions(i) + 1, 11)
                        totCatCode(i, 9) = .CreateMergedCell(forbidden_columPositions(i), 12, forbidden_columPositions(i) + 1, 12)

                        totCatCode(i, 10) = .CreateMergedCell(forbidden_columPositions(i), 13, forbidden_columPositions(i) + 1, 13)

                        totCatCode(i, 11) = .CreateMergedCell(forbidden_columPositions(i), 15, forbidden_columPositions(i) + 1, 15)
                        totCatCode(i, 12) = .CreateMergedCell(forbidden_columPositions(i), 16, forbidden_columPositions(i) + 1, 16)
                        totCatCode(i, 13) = .CreateMergedCell(forbidden_columPositions(i), 17, forbidden_columPositions(i) + 1, 17)

                    Next

                End With


                ' Merged cell 3 (rows 9–13) gets a light violet background before any text is
                ' drawn over it.
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , Color.FromArgb(233, 201, 251))
                .PrintBox(infoGrid.GetGridMergedCell(3))

                'for shiftcount
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , Nothing, , Color.Yellow)
                ' Yellow background on row 10 in each agent's column.
                For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
                    .PrintBox(infoGrid.GetGridCell(rowPositions(i), 10))
                Next


                .ChangeFontSettings(New Font("Arial Rounded MT Bold", 10, FontStyle.Bold))

                ' For each agent: the name in row 0 and a left vertical line through each band,
                ' with gaps at the separator rows.
                For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1
                    .PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 0), currentShownShiftPlanAgentList(i), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintLine(infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(1), infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(5))
                    .PrintLine(infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(6), infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(8))
                    .PrintLine(infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(9), infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(14))
                    .PrintLine(infoGrid.cellStartX(rowPositions(i)), infoGrid.cellStartY(15), infoGrid.cellStartX(rowPositions(i)), infoGrid.GetGridBottom)
                Next

                For i As Integer = 0 To forbidden_columPositions.Count - 1
                    ' Date column 0 is the grid's left edge, so only later date columns get
                    ' separator lines.
                    If forbidden_columPositions(i) <> 0 Then
                        .PrintLine(infoGrid.cellStartX(forbidden_columPositions(i)), infoGrid.cellStartY(1), infoGrid.cellStartX(forbidden_columPositions(i)), infoGrid.cellStartY(8))
                        .PrintLine(infoGrid.cellStartX(forbidden_columPositions(i)), infoGrid.cellStartY(9), infoGrid.cellStartX(forbidden_columPositions(i)), infoGrid.GetGridBottom)
                    End If
                Next

                .ChangeFontSettings(New Font(printSettings.shiftFont.Name, 7, FontStyle.Regular))

                ' The same labels are repeated under every date column, so each agent block has
                ' its own label column.
                For i As Integer = 0 To forbidden_columPositions.Count - 1
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 0)), "H. prestées:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 1)), "H. excédent.:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 2)), "H. congé pol.:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 3)), "H. congé:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 4)), "TOTAL:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 5)), "heures à faire:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 6)), "CET old:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 7)), "Solde --> CET:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 8)), "Congé CET:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    If sp.validity.Month = 12 Then
                        .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 9)), "Congé --> CET:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    End If

                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 10)), "CET new:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 11)), "shift counter:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 12)), "congé avant:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(infoGrid.GetGridMergedCell(totCatCode(i, 13)), "congé après:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                Next


                ' Hours are minutes ÷ 60 with up to two decimals; for example, 7530 minutes prints
                ' "125.5". Leave balances are hours ÷ 8. The extra, congepolitique and congeTotal
                ' cells stay blank when their value is zero.
                For i As Integer = 0 To currentShownShiftPlanAgentList.Count - 1

                    Dim listAgentIndex As Integer = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                    isDinClockAgent = mysett.agents.agents(listAgentIndex).workPeriods.isDinClockAgent(sp.validityStart)
                    Dim listIndex As Integer = getStringListIndex(currentShownShiftPlanAgentList, currentShownShiftPlanAgentList(i))

                    If listIndex <> -1 Then

                        With mysett.agents.agents(listAgentIndex)
                            myPrinter.ChangeFontSettings(New Font(printSettings.shiftFont.Name, printSettings.shiftFont.Size, FontStyle.Regular), Color.Black)
                            ' The 7-point label font is replaced by the shift font in black before
                            ' each agent's values.
                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 1), (._disp_onlyShifts_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            If ._disp_extra_Minutes <> 0 Then
                                myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 2), (._disp_extra_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            End If


                            If ._disp_congepolitique_Minutes <> 0 Then
                                myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 3), (._disp_congepolitique_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            End If

                            If ._disp_congeTotal_Hours <> 0 Then
                                ' _disp_congeTotal_Hours is already in hours and is rounded by
                                ' CInt before formatting, so 12.5 prints as 12 (CInt rounds halves
                                ' to even).
                                myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 4), CInt(._disp_congeTotal_Hours).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            End If

                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 6), (._disp_total_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 7), (._disp_todo_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 9), (._read_oldCet_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 10), (._disp_newWage_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 11), ._calc_CongeCET_Hours.ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            ' December only, matching the label and the row that is collapsed in
                            ' other months.
                            If sp.validity.Month = 12 Then
                                myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 12), (._calc_CongeToCET_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            End If

                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 13), (._save_newCet_Minutes / 60).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 15), ._disp_ShiftCount_Amount.ToString("0"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                            ' Leave balances before and after are shown in days (hours ÷ 8); for
                            ' example, 148 h prints 18.5.
                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 16), (._read_oldConge_Hours / 8).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            myPrinter.PrintTextInBox(infoGrid.GetGridCell(rowPositions(i), 17), (._save_newConge_hours / 8).ToString("0.##"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                            Dim delta As String = (._disp_DeltaWage_Minutes / 60).ToString("0.##")
                            If ._disp_DeltaWage_Minutes > 0 Then
                                delta = "+" & delta
                            End If
                        End With
                    End If
                Next

                ' Frames the four bands with a thin black pen.
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.125, Color.Black, cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)


                .PrintBox(infoGrid.GetGridMergedCell(1))
                .PrintBox(infoGrid.GetGridMergedCell(2))
                .PrintBox(infoGrid.GetGridMergedCell(3))
                .PrintBox(infoGrid.GetGridMergedCell(4))
            ElseIf isGeneralPlan Then
                'special for printing commens & meetings
                Dim textLines As New List(Of String)
                ' Numbered comment lines: index 0 prints as "1: ...", matching the numbers next to
                ' the markers in the plan cells. Meetings follow without numbers.
                For i As Integer = 0 To sp.comments.Count - 1
                    textLines.Add(i + 1 & ": " & sp.comments(i).name)
                Next

                Dim meetings As List(Of String) = myMeetings.getMeetingsList(sp.validityStart, sp.validityEnd)

                For i As Integer = 0 To meetings.Count - 1
                    textLines.Add("Meeting " & meetings(i))
                Next

                ' Nothing is drawn when there are neither comments nor meetings.
                If textLines.Count > 0 Then

                    .ChangeFontSettings(New Font("Tahoma", 8, FontStyle.Regular))

                    ' Each text column is a quarter of the printable width. free is the height
                    ' from the plan bottom to the box bottom, minus a 5 gap and the 5-high title
                    ' row.
                    Dim gridWidht As Single = (prLimitBox.X2 - prLimitBox.X1) / 4
                    Dim spvVal As Single = 5
                    Dim free As Single = prLimitBox.Y2 - shiftPlanGrid.GetGridBottom - 5 - spvVal
                    Dim rowHeight As Single = .GetTextSize("Aaa").Height

                    ' Rows per column and columns needed: free = 40 with a line height of 3.5
                    ' gives 11 rows, so 25 lines need 3 columns. When free is positive but less
                    ' than one line, mxRows is 0, the division yields infinity, and converting it
                    ' to Integer throws. The outer Catch then returns False.
                    Dim mxRows As Integer = Math.Floor(free / rowHeight)
                    Dim mxCols As Integer = Math.Ceiling(textLines.Count / mxRows)


                    ' The note grid starts 5 below the plan. Row 0 is the title and rows 1 to
                    ' mxRows hold one text line each per column.
                    Dim noteGrid As New cls_XPrinter.Grid(prLimitBox.X1, shiftPlanGrid.GetGridBottom + 5, gridWidht * mxCols, free, mxCols, 1 + mxRows)

                    With noteGrid
                        .SetRowHeight(0, spvVal)
                        .RecalculateGridCells()
                        .CreateMergedCell(0, 0, mxCols - 1, 0)
                        ' With fewer lines than rows, merged cell 2 spans only the title and the
                        ' used rows, so the frame hugs the text. Otherwise the whole grid (cell 0)
                        ' is framed.
                        If textLines.Count < mxRows Then
                            .CreateMergedCell(0, 0, mxCols - 1, textLines.Count)
                        End If
                    End With

                    .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.125, Color.Black, cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                    .PrintBox(noteGrid.GetGridMergedCell(1))

                    If textLines.Count >= mxRows Then
                        .PrintBox(noteGrid.GetGridMergedCell(0))
                    Else
                        .PrintBox(noteGrid.GetGridMergedCell(2))
                    End If

                    .ChangeFontSettings(New Font("Arial Rounded MT Bold", 10, FontStyle.Bold))
                    .PrintTextInBox(noteGrid.GetGridMergedCell(1), "Comments", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .ChangeFontSettings(New Font("Tahoma", 8, FontStyle.Regular))

                    ' Vertical dividers between text columns; there are none when mxCols is 1.
                    For i As Integer = 0 To mxCols - 2
                        .PrintLine(noteGrid.cellStartX(i + 1), noteGrid.cellStartY(1), noteGrid.cellStartX(i + 1), noteGrid.GetGridBottom)
                    Next

                    For i As Integer = 0 To textLines.Count - 1
                        ' Lines fill columns top-down. With 11 rows, i = 11 goes to column 1, slot
                        ' 0, which is cell (1, 1).
                        Dim displayX As Integer = i \ mxRows
                        Dim displayY As Integer = i Mod mxRows

                        Dim displayString As String = textLines(i)
                        ' truncateText receives the line's cell and padding 1, and its result is
                        ' what gets printed there.
                        displayString = .truncateText(displayString, noteGrid.GetGridCell(displayX, 1 + displayY), 1)

                        .PrintTextInBox(noteGrid.GetGridCell(displayX, 1 + displayY), displayString, 1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    Next
                End If


            Else
                '#Calculate the total
                calculateAgentHours(sp, agentIndex)
                '#Add small Info Grid

                Dim infoGrid As New cls_XPrinter.Grid(10, shiftPlanGrid.GetGridBottom + 2, 63, 48, 3, 13)

                'Klein grid
                Dim spCount As Integer()
                ' spCount holds the merged-cell indices of the five full-width notice lines in
                ' rows 8–12.
                ReDim spCount(4)


                ' Small summary grid at the left under the plan: 63 wide with 3 columns (label,
                ' whole part 10 wide, fraction 6 wide) and 13 rows. Rows 0–6 are hour lines, row 7
                ' is a 1-high gap, and rows 8–12 form the notice box.
                With infoGrid
                    .SetColWidth(1, 10)
                    .SetColWidth(2, 6)

                    .SetRowHeight(7, 1)
                    ' Row 10 is hidden outside December; in this layout no text is printed into it
                    ' in any month.
                    If sp.validity.Month <> 12 Then
                        .SetRowHeight(10, 0)
                    End If

                    .RecalculateGridCells()

                    ' Merged cells in creation order: 1 is the hour block (rows 0–6), 2 the notice
                    ' box (rows 8–12), 3 column 0 of the notice rows where the large text goes,
                    ' then the five notice lines.
                    .CreateMergedCell(0, 0, 2, 6)
                    .CreateMergedCell(0, 8, 2, 12)

                    .CreateMergedCell(0, 8, 0, 12)

                    spCount(0) = .CreateMergedCell(0, 8, 2, 8)
                    spCount(1) = .CreateMergedCell(0, 9, 2, 9)
                    spCount(2) = .CreateMergedCell(0, 10, 2, 10)
                    spCount(3) = .CreateMergedCell(0, 11, 2, 11)
                    spCount(4) = .CreateMergedCell(0, 12, 2, 12)

                End With

                .ChangeFontSettings(New Font("Tahoma", 9, FontStyle.Regular))
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)

                ' Frames the hour block and the notice box with a 0.35 pen. The default-width line
                ' under row 3 then separates the hour components from the totals.
                .PrintBox(infoGrid.GetGridMergedCell(1))
                .PrintBox(infoGrid.GetGridMergedCell(2))

                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, , , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                .PrintLine(infoGrid.GetGridCell(0, 3).X1, infoGrid.GetGridCell(0, 3).Y2, infoGrid.GetGridCell(2, 3).X2, infoGrid.GetGridCell(2, 3).Y2)

                .PrintTextInBox(infoGrid.GetGridCell(0, 0), "Total des heures prestées:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(0, 1), "Total des heures exédentaires:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(0, 2), "Congé politique/syndical:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(0, 3), "Total des heures de congé:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(0, 4), "Grand total:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(0, 5), "Heures à faire:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(0, 6), "Solde mensuel:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                .PrintTextInBox(infoGrid.GetGridMergedCell(spCount(0)), "Temporairement:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridMergedCell(spCount(1)), "Informations CET enlevées.", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridMergedCell(spCount(3)), "Veuillez consulter votre", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridMergedCell(spCount(4)), "DIN clock.", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                'calculate the residues
                .ChangeFontSettings(New Font("Tahoma", 20, FontStyle.Bold))
                ' The large text goes left-aligned into merged cell 3, beside the right-aligned
                ' notice lines.
                .PrintTextInBox(infoGrid.GetGridMergedCell(3), "CET", 2, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Bold))
                ' stValue(k, 0) is the value, (k, 1) its whole part and (k, 2) its unsigned
                ' fraction. Rows 0–6 feed the hour block and rows 12–16 the leave box.
                Dim stValue(16, 2) As Double

                With mysett.agents.agents(agentIndex)

                    stValue(0, 0) = ._disp_onlyShifts_Minutes / 60
                    ' Extra hours shown here include meeting and standby minutes.
                    stValue(1, 0) = (._disp_extra_Minutes + ._calc_meeting_Minutes + ._calc_standby_Minutes) / 60
                    stValue(2, 0) = ._disp_congepolitique_Minutes / 60
                    ' Already in hours, not minutes.
                    stValue(3, 0) = ._disp_congeTotal_Hours

                    Dim heuresPrestees As Integer = 0
                    Dim newWageMin As Integer = 0
                    ' Grand total in minutes: shift minutes + leave hours × 60 + extra + meeting +
                    ' standby. For example, 9000 + 16 × 60 + 120 + 60 + 0 = 10140, which gives 169
                    ' h. Assigning to an Integer rounds away any fractional minutes.
                    heuresPrestees = ._disp_onlyShifts_Minutes + ._disp_congeTotal_Hours * 60 + ._disp_extra_Minutes + ._calc_meeting_Minutes + ._calc_standby_Minutes
                    newWageMin = ._disp_newWage_Minutes

                    stValue(4, 0) = heuresPrestees / 60


                    'this goes to the CET box
                    stValue(5, 0) = (._disp_todo_Minutes / 60)
                    ' The monthly balance (row 6) and index 8 both come from
                    ' _disp_newWage_Minutes.
                    stValue(6, 0) = newWageMin / 60

                    stValue(7, 0) = ._read_oldCet_Minutes / 60
                    stValue(8, 0) = newWageMin / 60

                    stValue(9, 0) = ._calc_CongeToCET_Minutes / 60
                    ' Negated after CInt has rounded it to whole hours.
                    stValue(10, 0) = -CInt(._calc_CongeCET_Hours)
                    stValue(11, 0) = ._save_newCet_Minutes / 60

                    stValue(12, 0) = ._read_oldConge_Hours
                    stValue(13, 0) = ._read_extraConge_Hours
                    stValue(14, 0) = ._calc_congeloss_Hours
                    stValue(15, 0) = ._read_CC_Conge_Hours

                    stValue(16, 0) = ._save_newConge_hours

                    ' Splits rows 0–11 into whole part and fraction, rounding toward zero so the
                    ' fraction is never negative. For example, 7.75 becomes 7 and 0.75, -2.5
                    ' becomes -2 and 0.5, and 0 becomes 0 and 0. Rows 12–16 are printed whole and
                    ' are not split.
                    For i As Integer = 0 To 11
                        If stValue(i, 0) > 0 Then
                            stValue(i, 1) = Math.Floor(stValue(i, 0))
                            stValue(i, 2) = stValue(i, 0) - stValue(i, 1)
                        Else
                            stValue(i, 1) = Math.Ceiling(stValue(i, 0))
                            stValue(i, 2) = stValue(i, 1) - stValue(i, 0)
                        End If
                    Next

                End With

                'First Row
                .PrintTextInBox(infoGrid.GetGridCell(1, 0), wholePartStr(stValue(0, 0), stValue(0, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                ' As in the first row, each whole part prints in bold 10 point, right-aligned in
                ' column 1 against the fraction in column 2. wholePartStr keeps "-0" for values
                ' between -1 and 0.
                .PrintTextInBox(infoGrid.GetGridCell(1, 1), wholePartStr(stValue(1, 0), stValue(1, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(1, 2), wholePartStr(stValue(2, 0), stValue(2, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                .PrintTextInBox(infoGrid.GetGridCell(1, 3), wholePartStr(stValue(3, 0), stValue(3, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(1, 4), wholePartStr(stValue(4, 0), stValue(4, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(1, 5), wholePartStr(stValue(5, 0), stValue(5, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(1, 6), wholePartStr(stValue(6, 0), stValue(6, 1)), -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                ' Fractions print in 8 point, left-aligned in column 2. The ".00" format has no
                ' integer digit, so 0.75 prints ".75" and 0 prints ".00". The value is a decimal
                ' part of an hour, so 7 h 45 min appears as 7 and .75.
                .ChangeFontSettings(New Font("Tahoma", 8, FontStyle.Regular))

                'Minutes
                .PrintTextInBox(infoGrid.GetGridCell(2, 0), Trim(stValue(0, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(2, 1), Trim(stValue(1, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(2, 2), Trim(stValue(2, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                .PrintTextInBox(infoGrid.GetGridCell(2, 3), Trim(stValue(3, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(2, 4), Trim(stValue(4, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(2, 5), Trim(stValue(5, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(infoGrid.GetGridCell(2, 6), Trim(stValue(6, 2).ToString(".00")), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                'conge overview
                Dim congeRows As Integer = 6
                ' Six 4-high rows: the opening balance, the leave taken, three optional
                ' adjustments and the closing balance. Each zero adjustment removes 4 from the
                ' height here and its row is collapsed to 0 below. With only the extra-leave line
                ' present, the height is 24 - 4 - 4 = 16.
                Dim congeRowHeight As Integer = 4
                Dim congeHeight As Single = congeRowHeight * congeRows
                If stValue(13, 0) = 0 Then
                    congeHeight -= congeRowHeight
                End If
                If stValue(14, 0) = 0 Then
                    congeHeight -= congeRowHeight
                End If
                If stValue(15, 0) = 0 Then
                    congeHeight -= congeRowHeight
                End If

                ' The leave box starts 2 to the right of the summary grid and is 87 wide, which is
                ' 60 + 12 + 15 for the label, days and hours columns.
                Dim congeGrid As New cls_XPrinter.Grid(infoGrid.GetGridRight + 2, shiftPlanGrid.GetGridBottom + 2, 87, congeHeight, 3, congeRows)

                With congeGrid
                    .SetColWidth(0, 60)
                    .SetColWidth(1, 12)
                    .SetColWidth(2, 15)
                    If stValue(13, 0) = 0 Then
                        .SetRowHeight(2, 0)
                    End If
                    If stValue(14, 0) = 0 Then
                        .SetRowHeight(3, 0)
                    End If
                    If stValue(15, 0) = 0 Then
                        .SetRowHeight(4, 0)
                    End If
                    .RecalculateGridCells()
                End With

                .ChangeFontSettings(New Font("Tahoma", 9, FontStyle.Regular))
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                .PrintBox(congeGrid.GetGridMergedCell(0))

                .PrintTextInBox(congeGrid.GetGridCell(0, 0), "Solde du congé fin " & highDateStr & ":", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                ' Each amount appears twice: hours ÷ 8 as days with "d", then the hours with "h".
                ' For example, 20 h prints 2.5d and =20h.
                .PrintTextInBox(congeGrid.GetGridCell(1, 0), (stValue(12, 0) / 8).ToString("0.##") & "d", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(congeGrid.GetGridCell(2, 0), "=" & stValue(12, 0).ToString("0.##") & "h", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                .PrintTextInBox(congeGrid.GetGridCell(0, 1), "Congé pris en " & monthStr & ":", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(congeGrid.GetGridCell(1, 1), (stValue(3, 0) / 8).ToString("0.##") & "d", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(congeGrid.GetGridCell(2, 1), "=" & stValue(3, 0).ToString("0.##") & "h", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                ' Printed only when non-zero, matching the rows collapsed above.
                If stValue(13, 0) <> 0 Then
                    .PrintTextInBox(congeGrid.GetGridCell(0, 2), "Congé extraordinaire:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(congeGrid.GetGridCell(1, 2), (stValue(13, 0) / 8).ToString("0.##") & "d", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(congeGrid.GetGridCell(2, 2), "=" & stValue(13, 0).ToString("0.##") & "h", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                End If

                If stValue(14, 0) <> 0 Then
                    .PrintTextInBox(congeGrid.GetGridCell(0, 3), "Diminuation Congé:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(congeGrid.GetGridCell(1, 3), (stValue(14, 0) / 8).ToString("0.##") & "d", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(congeGrid.GetGridCell(2, 3), "=" & stValue(14, 0).ToString("0.##") & "h", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                End If

                If stValue(15, 0) <> 0 Then
                    .PrintTextInBox(congeGrid.GetGridCell(0, 4), "Congé de compensation:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(congeGrid.GetGridCell(1, 4), (stValue(15, 0) / 8).ToString("0.##") & "d", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(congeGrid.GetGridCell(2, 4), "=" & stValue(15, 0).ToString("0.##") & "h", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                End If

                ' The closing balance uses monthStr, the plan's own month, while the opening line
                ' uses the previous month.
                .PrintTextInBox(congeGrid.GetGridCell(0, 5), "Solde du congé fin " & monthStr & ":", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(congeGrid.GetGridCell(1, 5), (stValue(16, 0) / 8).ToString("0.##") & "d", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(congeGrid.GetGridCell(2, 5), "=" & stValue(16, 0).ToString("0.##") & "h", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                'working days & shifts
                Dim daysHeight As Single = 8
                Dim daysGrid As New cls_XPrinter.Grid(infoGrid.GetGridRight + 2, congeGrid.GetGridBottom + 2, 40, daysHeight, 2, 2)

                With daysGrid
                    .SetColWidth(0, 32)
                    .SetColWidth(1, 8)
                    .RecalculateGridCells()
                End With

                .ChangeFontSettings(New Font("Tahoma", 9, FontStyle.Regular))
                .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                .PrintBox(daysGrid.GetGridMergedCell(0))

                .PrintTextInBox(daysGrid.GetGridCell(0, 0), "Jours ouvrables: ", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(daysGrid.GetGridCell(0, 1), "Tournées prestées: ", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                ' Working days are _disp_todo_Minutes ÷ 480, that is, 8-hour days, rounded by the
                ' "0" format; 10080 minutes gives 21.
                .PrintTextInBox(daysGrid.GetGridCell(1, 0), (mysett.agents.agents(agentIndex)._disp_todo_Minutes / 480).ToString("0"), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                .PrintTextInBox(daysGrid.GetGridCell(1, 1), mysett.agents.agents(agentIndex)._disp_ShiftCount_Amount.ToString(), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                'comments of the agent
                Dim commentList As New List(Of String)
                ' Collects the agent's non-empty shift comments with their shift dates, in day
                ' order.
                Dim commentDates As New List(Of String)

                With sp.days
                    For j As Integer = 0 To .days.Count - 1
                        With .days(j).agentshifts
                            For k As Integer = 0 To .agentshifts.Count - 1
                                ' Matches the exact agentAbbr passed in.
                                If .agentshifts(k).agentAbbr = agentAbbr And Not .agentshifts(k).comment = "" Then
                                    commentList.Add(.agentshifts(k).comment)
                                    commentDates.Add(.agentshifts(k).shiftDate.ToString("dd.MM.yyyy"))
                                End If
                            Next
                        End With
                    Next
                End With

                If commentList.Count > 0 Then
                    ' The comment box spans from 2 right of the leave box to the plan's right
                    ' edge. Its height is 5 for the title row plus 4 per comment, so 3 comments
                    ' give 17. Column 0 is 18 wide for the date.
                    Dim commentHeight As Single = 5 + commentList.Count * 4
                    Dim commentGrid As New cls_XPrinter.Grid(congeGrid.GetGridRight + 2, shiftPlanGrid.GetGridBottom + 2, shiftPlanGrid.GetGridRight - (congeGrid.GetGridRight + 2), commentHeight, 2, commentList.Count + 1)
                    Dim commentTitlePos As Integer

                    With commentGrid
                        .SetRowHeight(0, 5)
                        .SetColWidth(0, 18)
                        .RecalculateGridCells()
                        ' Title merge across both columns of row 0; the frame uses merged cell 0,
                        ' the whole grid.
                        commentTitlePos = .CreateMergedCell(0, 0, 1, 0)
                    End With

                    .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular))
                    .PrintBox(commentGrid.GetGridMergedCell(0))
                    .PrintTextInBox(commentGrid.GetGridMergedCell(commentTitlePos), "Commentaires:", , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .ChangeFontSettings(New Font("Tahoma", 8, FontStyle.Regular))

                    For j As Integer = 0 To commentList.Count - 1
                        .PrintTextInBox(commentGrid.GetGridCell(0, j + 1), commentDates(j), , cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                        Dim commentStr As String = commentList(j)
                        ' truncateText receives the comment's cell and padding 1, and the
                        ' shortened string is what gets printed.
                        commentStr = .truncateText(commentStr, commentGrid.GetGridCell(1, j + 1), 1)
                        .PrintTextInBox(commentGrid.GetGridCell(1, j + 1), commentStr, 1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    Next

                    ' Line under the title row, across both columns.
                    .PrintLine(commentGrid.GetGridCell(0, 0).X1, commentGrid.GetGridCell(0, 0).Y2, commentGrid.GetGridCell(1, 0).X2, commentGrid.GetGridCell(0, 0).Y2)
                End If

            End If


            ' currentY matters only on the second page, where it is set from the bottom of each
            ' table in turn.
            currentY = 0

            ' The second page is printed only for final individual plans; chief, general and
            ' non-final plans end after the first page.
            If sp.shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final And Not isChief And Not isGeneralPlan Then

                'NewPage
                .ChangePageOrientation(cls_XPrinter.xPrintOrientation.xp_ORI_PORTRAIT)
                ' The orientation is set to portrait before NewPage is called.
                .NewPage()

                ' Back to the full portrait area, because the first header call shrank prLimitBox
                ' and a landscape area would not fit. This page always gets the header, whatever
                ' showHeader says.
                prLimitBox = portraitPageArea
                printPageHeaderFooter(myPrinter, titleStr, subtitleStr, plantypeStr, prLimitBox)


                Dim prm As New clsPrimes

                ' After addPrimes, prm supplies shiftList, primesList and the p..._tot totals read
                ' below for this agent and period.
                prm.addPrimes(sp.validityStart, sp.validityEnd, mysett.agents.getAgentIndex(agentAbbr), clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, True)


                Dim hasExtraSolde As Integer

                ' Extra-solde primes of each of the four kinds for the agent and period, taken
                ' from final plans.
                Dim prime_1TDI_extraSolde As Integer = myExtraSoldes.getExtraSoldesPrimes(agentAbbr, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TDI)
                Dim prime_1TFE_extraSolde As Integer = myExtraSoldes.getExtraSoldesPrimes(agentAbbr, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TFE)
                Dim prime_1TSA_extraSolde As Integer = myExtraSoldes.getExtraSoldesPrimes(agentAbbr, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TSA)
                Dim prime_1TNU_extraSolde As Integer = myExtraSoldes.getExtraSoldesPrimes(agentAbbr, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, clsExtraSoldeList.primeEnum.prime_1TNU)


                ' prime_1TDI_tot sums all four kinds; any positive sum adds one table row.
                Dim prime_1TDI_tot As Integer = prime_1TDI_extraSolde + prime_1TFE_extraSolde + prime_1TSA_extraSolde + prime_1TNU_extraSolde

                ' hasExtraSolde is 0 or 1 and is added directly to row counts and the table
                ' height.
                hasExtraSolde = IIf(prime_1TDI_tot > 0, 1, 0)

                ' Fixed height of 38 plus 5 per primes entry and per extra row; 18 entries and one
                ' extra row give 38 + 19 × 5 = 133.
                Dim height As Single = (38 + (prm.primesList.Count + hasExtraSolde) * 5)

                ' Rows: 0 is the title, 1 the column headers, then one row per shift from row 2,
                ' the optional extra-solde row at CellsY - 2, and the totals in the last row. The
                ' 7 columns are date, shift, duration and the four primes kinds.
                Dim shiftListGrid As New cls_XPrinter.Grid(25, prLimitBox.Y1 + 5, 160, height, 7, prm.shiftList.agentshifts.Count + 3 + hasExtraSolde)

                With shiftListGrid
                    .SetRowHeight(0, 12)
                    .SetRowHeight(1, 12)
                    ' The totals row is 7 high and rows 0 and 1 are 12 high. Column 0 is 40 wide
                    ' and column 1 is 22 wide.
                    .SetRowHeight(shiftListGrid.CellsY - 1, 7)

                    .SetColWidth(0, 40)
                    .SetColWidth(1, 22)

                    .RecalculateGridCells()
                End With

                ' hdpos spans the title row, and lastVPos joins columns 0–1 of the totals row for
                ' its label. gravityPos joins columns 0–2 of the second-to-last row, which
                ' receives text only when hasExtraSolde is 1.
                Dim hdpos As Integer = shiftListGrid.CreateMergedCell(0, 0, 6, 0)
                Dim lastVPos As Integer = shiftListGrid.CreateMergedCell(0, shiftListGrid.CellsY - 1, 1, shiftListGrid.CellsY - 1)
                Dim gravityPos As Integer = shiftListGrid.CreateMergedCell(0, shiftListGrid.CellsY - 2, 2, shiftListGrid.CellsY - 2)

                With myPrinter

                    .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , Color.FromArgb(200, 200, 200))

                    ' Grey title background drawn with Edges(2, 2, 0, 0); the outer frame at the
                    ' end uses Edges(2, 2, 2, 2).
                    .PrintRoundedRectangle(shiftListGrid.GetGridMergedCell(hdpos), .Edges(2, 2, 0, 0))

                    ' Running total of shift minutes for the totals row.
                    Dim duration As Single = 0

                    'titles

                    .ChangeFontSettings(New Font("Arial Rounded MT Bold", 14, FontStyle.Bold))

                    .PrintTextInBox(shiftListGrid.GetGridMergedCell(hdpos), "Tournées prestées en " & monthStr, , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .ChangeFontSettings(New Font("Tahoma", 12, FontStyle.Regular))
                    .PrintTextInBox(shiftListGrid.GetGridCell(0, 1), "Date", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(1, 1), "Tournée", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(2, 1), "Durée (heures)", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .PrintTextInBox(shiftListGrid.GetGridCell(3, 1), "Primes 1TDI", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(4, 1), "Primes 1TFE", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(5, 1), "Primes 1TNU", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(6, 1), "Primes 1TSA", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular))

                    For i As Integer = 0 To prm.shiftList.agentshifts.Count - 1
                        ' getDuration(True) is summed as minutes and shown ÷ 60.
                        Dim h As Integer = prm.shiftList.agentshifts(i).getDuration(True)
                        duration += h

                        ' Weekday name (Monday-first index) followed by the date, right-aligned.
                        Dim dateStr As String = WeekDay_Str(Weekday(prm.shiftList.agentshifts(i).shiftDate, FirstDayOfWeek.Monday) - 1) & ", " & prm.shiftList.agentshifts(i).shiftDate.ToString("dd.MM.yyyy")

                        .PrintTextInBox(shiftListGrid.GetGridCell(0, i + 2), dateStr, , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        Dim tourneeStr As String = prm.shiftList.agentshifts(i).shifttype
                        ' Standby shifts are shown in square brackets.
                        If prm.shiftList.agentshifts(i).isStandby Then
                            tourneeStr = "[" & prm.shiftList.agentshifts(i).shifttype & "]"
                        End If

                        .PrintTextInBox(shiftListGrid.GetGridCell(1, i + 2), tourneeStr, , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                        .PrintTextInBox(shiftListGrid.GetGridCell(2, i + 2), (h / 60).ToString("0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        ' primesList is read at the same index as shiftList, so it needs an entry
                        ' for every shift. A Nothing entry leaves the four primes cells empty.
                        If Not IsNothing(prm.primesList(i)) Then

                            ' The "##.##" format prints nothing for zero, so zero primes leave
                            ' blank cells, while the totals use "#0.##" and show 0.
                            .PrintTextInBox(shiftListGrid.GetGridCell(3, i + 2), (prm.primesList(i).p1TDI / 60).ToString("##.##"), , _
                                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid.GetGridCell(4, i + 2), (prm.primesList(i).p1TFE / 60).ToString("##.##"), , _
                                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid.GetGridCell(5, i + 2), (prm.primesList(i).p1TNU / 60).ToString("##.##"), , _
                                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid.GetGridCell(6, i + 2), (prm.primesList(i).p1TSA / 60).ToString("##.##"), , _
                                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                        End If

                    Next

                    'add existing extraSolde
                    If hasExtraSolde > 0 Then
                        ' Extra-solde row: the label across columns 0–2 and the four amounts as
                        ' minutes ÷ 60, so 90 prints 1.5.
                        .PrintTextInBox(shiftListGrid.GetGridMergedCell(gravityPos), "Primes from extra soldes:", 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid.GetGridCell(3, shiftListGrid.CellsY - 2), (prime_1TDI_extraSolde / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid.GetGridCell(4, shiftListGrid.CellsY - 2), (prime_1TFE_extraSolde / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid.GetGridCell(5, shiftListGrid.CellsY - 2), (prime_1TNU_extraSolde / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid.GetGridCell(6, shiftListGrid.CellsY - 2), (prime_1TSA_extraSolde / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    End If

                    ' The totals row is printed in bold 12 point.
                    .ChangeFontSettings(New Font("Tahoma", 12, FontStyle.Bold))

                    .PrintTextInBox(shiftListGrid.GetGridMergedCell(lastVPos), "Totaux:", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(2, shiftListGrid.CellsY - 1), (duration / 60).ToString("0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                    ' Each total adds the extra-solde amount to prm's total, in minutes ÷ 60.
                    .PrintTextInBox(shiftListGrid.GetGridCell(3, shiftListGrid.CellsY - 1), ((prm.p1TDI_tot + prime_1TDI_extraSolde) / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .PrintTextInBox(shiftListGrid.GetGridCell(4, shiftListGrid.CellsY - 1), ((prm.p1TFE_tot + prime_1TFE_extraSolde) / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                    .PrintTextInBox(shiftListGrid.GetGridCell(5, shiftListGrid.CellsY - 1), ((prm.p1TNU_tot + prime_1TNU_extraSolde) / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                    .PrintTextInBox(shiftListGrid.GetGridCell(6, shiftListGrid.CellsY - 1), ((prm.p1TSA_tot + prime_1TSA_extraSolde) / 60).ToString("#0.##"), , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                    .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                    ' Outer frame, then a line under the title and a vertical line at the left of
                    ' column 3 that separates the primes.
                    .PrintRoundedRectangle(shiftListGrid.GetGridMergedCell(0), .Edges(2, 2, 2, 2))

                    .PrintLine(shiftListGrid.GetGridCell(0, 1).X1, shiftListGrid.GetGridCell(0, 0).Y2, shiftListGrid.GetGridCell(shiftListGrid.CellsX - 1, 1).X2, shiftListGrid.GetGridCell(0, 0).Y2)
                    .PrintLine(shiftListGrid.GetGridCell(3, 2).X1, shiftListGrid.GetGridCell(3, 1).Y1, shiftListGrid.GetGridCell(3, 2).X1, shiftListGrid.GetGridCell(3, shiftListGrid.CellsY - 1).Y2)

                    .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.125, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                    ' Thin lines under each row: i = -1 draws under the header row (row 1), and
                    ' the last pass draws under the final shift row.
                    For i As Integer = -1 To prm.shiftList.agentshifts.Count - 1
                        .PrintLine(shiftListGrid.GetGridCell(0, 0).X1, shiftListGrid.GetGridCell(0, i + 2).Y2, shiftListGrid.GetGridCell(shiftListGrid.CellsX - 1, 0).X2, shiftListGrid.GetGridCell(0, i + 2).Y2)
                    Next
                End With

                ' currentY tracks the bottom of the last table, so each following table starts 5
                ' below it.
                currentY = shiftListGrid.GetGridBottom


                'Print Conge_pol & offsetstuff
                Dim congepolHours As Integer = mysett.agents.agents(agentIndex)._disp_congepolitique_Minutes
                ' meetingHours and extraHours hold minutes, which are shown ÷ 60.
                Dim meetingHours As Integer = mysett.agents.agents(agentIndex)._calc_meeting_Minutes

                Dim extraHours As Integer = mysett.agents.agents(agentIndex)._disp_extra_Minutes

                ' Width of the extra-hours table. The wrap width for counting comment lines is its
                ' description column.
                Dim shiftListGridY As Integer = 160

                'Let's draw the Table for extraHours
                If extraHours Then

                    ' Reached for any non-zero extraHours, negative included, because VB treats a
                    ' non-zero Integer as True. exRows starts with the title, header and total
                    ' rows and gains one row for congepolHours, one for meetings and one per
                    ' extra-solde line.
                    Dim exRows As Integer = 3
                    If congepolHours > 0 Then
                        exRows += 1
                    End If
                    If meetingHours > 0 Then
                        exRows += 1
                    End If


                    ' Hour-type extra-solde lines of this agent and period from final plans; each
                    ' becomes one table row.
                    Dim extraLines As List(Of clsExtraSolde) = myExtraSoldes.getExtraSoldesList(agentAbbr, clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final)

                    Dim sumOfAllLines As New List(Of Integer)
                    Dim TotalLinelength As Integer = 0

                    For i As Integer = 0 To extraLines.Count - 1
                        ' Wrapped line count of each comment at 160 - 25 - 22 = 113. The
                        ' per-comment counts set row heights and their sum sets the table height.
                        sumOfAllLines.Add(myPrinter.GetTextLines(extraLines(i).agentComment, shiftListGridY - 25 - 22, 1))
                        TotalLinelength += sumOfAllLines(sumOfAllLines.Count - 1)
                    Next

                    exRows += extraLines.Count

                    ' Height is 27 (12 title + 8 header + 7 total) plus 5 per single-line row plus
                    ' 5 per wrapped comment line. For example, congepolHours and two comments of 1
                    ' and 3 lines give exRows = 6 and height = 27 + (6 - 3 - 2 + 4) × 5 = 52.
                    height = (27 + (exRows - 3 - extraLines.Count + TotalLinelength) * 5)

                    Dim shiftListGrid_Extra As New cls_XPrinter.Grid(25, currentY + 5, shiftListGridY, height, 3, exRows)

                    With shiftListGrid_Extra
                        .SetRowHeight(0, 12)
                        .SetRowHeight(1, 8)
                        For i As Integer = 0 To sumOfAllLines.Count - 1
                            ' Comment rows start at exRows - 1 - count, right after the optional
                            ' leave and meeting rows. In the example, rows 3 and 4 become 5 and 15
                            ' high.
                            .SetRowHeight(exRows - 1 - extraLines.Count + i, 5 * sumOfAllLines(i))
                        Next
                        .SetRowHeight(shiftListGrid_Extra.CellsY - 1, 7)

                        .SetColWidth(0, 25)
                        .SetColWidth(1, 22)

                        .RecalculateGridCells()

                    End With

                    Dim extraHdpos As Integer = shiftListGrid_Extra.CreateMergedCell(0, 0, 2, 0)


                    With myPrinter

                        .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , Color.FromArgb(200, 200, 200))

                        .PrintRoundedRectangle(shiftListGrid_Extra.GetGridMergedCell(extraHdpos), .Edges(2, 2, 0, 0))

                        'titles

                        .ChangeFontSettings(New Font("Arial Rounded MT Bold", 14, FontStyle.Bold))

                        .PrintTextInBox(shiftListGrid_Extra.GetGridMergedCell(extraHdpos), "Détails des heures excédentaires de " & monthStr, , _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .ChangeFontSettings(New Font("Tahoma", 12, FontStyle.Regular))

                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(0, 1), "Date", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, 1), "Montant", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, 1), "Description", 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular))

                        ' vlLine is the next free body row, starting under the header at row 2.
                        ' The optional rows advance it, so the extra-solde lines land on the rows
                        ' sized for them above.
                        Dim vlLine As Integer = 2

                        If congepolHours > 0 Then
                            ' Display text in the form (hours to do - whole leave hours) × 0,4 =
                            ' the stored value. The shown result is congepolHours ÷ 60; nothing is
                            ' recalculated here.
                            Dim tstr As String = "(" & (mysett.agents.agents(agentIndex)._disp_todo_Minutes / 60).ToString("0.##") & " - " & CInt(mysett.agents.agents(agentIndex)._disp_congeTotal_Hours).ToString("0.##") & ") x 0,4 = " & (congepolHours / 60).ToString("0.00")

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(0, vlLine), "-", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, vlLine), (congepolHours / 60).ToString("0.00"), 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, vlLine), "Congé politque: " & tstr, 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            vlLine += 1


                        End If

                        If meetingHours > 0 Then
                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(0, vlLine), "-", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, vlLine), (meetingHours / 60).ToString("0.00"), 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, vlLine), "Meeting", 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            vlLine += 1

                        End If

                        'Now print them
                        For i As Integer = 0 To extraLines.Count - 1

                            ' Accepted lines print black and declined lines red. Any other
                            ' approval state keeps whatever colour the previous line left.
                            If extraLines(i).hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted Then
                                .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular), Color.Black)
                            ElseIf extraLines(i).hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Declined Then
                                .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular), Color.Red)
                            End If

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(0, vlLine), extraLines(i).xDate.ToString("dd.MM.yyyy"), , _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            Dim displAmount As Integer = 0

                            ' A hodAmount of -9999 selects the raw amount; any other hodAmount is
                            ' shown instead. Both are minutes shown ÷ 60.
                            If extraLines(i).hodAmount = -9999 Then
                                displAmount = extraLines(i).amount
                            Else
                                displAmount = extraLines(i).hodAmount
                            End If

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, vlLine), (displAmount / 60).ToString("0.00"), 1, _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)


                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, vlLine), extraLines(i).agentComment, 1, _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            vlLine += 1

                        Next

                        'Print the Total!

                        .ChangeFontSettings(New Font("Tahoma", 12, FontStyle.Bold))

                        ' After the loop vlLine equals exRows - 1, so the total lands in the
                        ' 7-high last row.
                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, vlLine), "Total des heures", 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, vlLine), (extraHours / 60).ToString("0.00"), 1, _
                                                           cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                        .PrintRoundedRectangle(shiftListGrid_Extra.GetGridMergedCell(0), .Edges(2, 2, 2, 2))
                        ' Lines under the title, under the header, and along the top of the total
                        ' row.
                        .PrintLine(shiftListGrid_Extra.GetGridCell(0, 1).X1, shiftListGrid_Extra.GetGridCell(0, 0).Y2, shiftListGrid_Extra.GetGridCell(shiftListGrid_Extra.CellsX - 1, 1).X2, shiftListGrid_Extra.GetGridCell(0, 0).Y2)
                        .PrintLine(shiftListGrid_Extra.GetGridCell(0, 2).X1, shiftListGrid_Extra.GetGridCell(0, 1).Y2, shiftListGrid_Extra.GetGridCell(shiftListGrid_Extra.CellsX - 1, 2).X2, shiftListGrid_Extra.GetGridCell(0, 1).Y2)
                        .PrintLine(shiftListGrid_Extra.GetGridCell(0, 2).X1, shiftListGrid_Extra.GetGridCell(0, shiftListGrid_Extra.CellsY - 1).Y1, shiftListGrid_Extra.GetGridCell(shiftListGrid_Extra.CellsX - 1, 2).X2, shiftListGrid_Extra.GetGridCell(0, shiftListGrid_Extra.CellsY - 1).Y1)

                    End With
                    ' The next table is placed 5 below this one.
                    currentY = shiftListGrid_Extra.GetGridBottom

                End If

                'Let's Draw Table for extraConge
                Dim extraConge As Integer = mysett.agents.agents(agentIndex)._read_extraConge_Hours

                ' Same table shape for extra leave, counted in days. It is reached for any
                ' non-zero _read_extraConge_Hours, with one row per DAYS_C extra-solde line and no
                ' wrapped descriptions.
                If extraConge Then

                    Dim exRows As Integer = 3
                    Dim extraLines As List(Of clsExtraSolde) = myExtraSoldes.getExtraSoldesList(agentAbbr, clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C, sp.validityStart, sp.validityEnd, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final)

                    exRows += extraLines.Count

                    ' Height is 27 plus 5 per line, so 3 lines give 42; unlike the hours table,
                    ' the description rows are not resized.
                    height = (27 + (exRows - 3) * 5)

                    Dim shiftListGrid_Extra As New cls_XPrinter.Grid(25, currentY + 5, 160, height, 3, exRows)

                    With shiftListGrid_Extra
                        .SetRowHeight(0, 12)
                        .SetRowHeight(1, 8)
                        .SetRowHeight(shiftListGrid_Extra.CellsY - 1, 7)


                        .SetColWidth(0, 25)
                        .SetColWidth(1, 22)

                        .RecalculateGridCells()

                    End With

                    Dim extraHdpos As Integer = shiftListGrid_Extra.CreateMergedCell(0, 0, 2, 0)


                    With myPrinter

                        .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_ClosedShape, , , , Color.FromArgb(200, 200, 200))

                        .PrintRoundedRectangle(shiftListGrid_Extra.GetGridMergedCell(extraHdpos), .Edges(2, 2, 0, 0))

                        'titles

                        .ChangeFontSettings(New Font("Arial Rounded MT Bold", 14, FontStyle.Bold))

                        .PrintTextInBox(shiftListGrid_Extra.GetGridMergedCell(extraHdpos), "Détails du congé ajouté (en jours) en " & monthStr, , _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .ChangeFontSettings(New Font("Tahoma", 12, FontStyle.Regular))

                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(0, 1), "Date", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, 1), "Montant", , _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, 1), "Description", 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .ChangeFontSettings(New Font("Tahoma", 10, FontStyle.Regular))

                        Dim vlLine As Integer = 2

                        'Now print them
                        For i As Integer = 0 To extraLines.Count - 1

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(0, vlLine), extraLines(i).xDate.ToString("dd.MM.yyyy"), , _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            ' Amounts are hours ÷ 8 with two decimals, right-aligned; 12 prints
                            ' 1.50.
                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, vlLine), (extraLines(i).amount / 8).ToString("0.00"), 1, _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                            .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, vlLine), extraLines(i).agentComment, 1, _
                                                                    cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)
                            vlLine += 1

                        Next

                        'Print the Total!

                        .ChangeFontSettings(New Font("Tahoma", 12, FontStyle.Bold))

                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(2, vlLine), "Total des jours", 1, _
                                                                cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_LEFT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        ' The total comes from the agent record, not from summing the listed
                        ' lines.
                        .PrintTextInBox(shiftListGrid_Extra.GetGridCell(1, vlLine), (extraConge / 8).ToString("0.00"), 1, _
                                                           cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_RIGHT, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER)

                        .ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.constant_DrawStyle_Transparent, 0.35, , cls_XPrinter.XPrint_FillStyle.constant_FillStyle_Solid)
                        .PrintRoundedRectangle(shiftListGrid_Extra.GetGridMergedCell(0), .Edges(2, 2, 2, 2))
                        .PrintLine(shiftListGrid_Extra.GetGridCell(0, 1).X1, shiftListGrid_Extra.GetGridCell(0, 0).Y2, shiftListGrid_Extra.GetGridCell(shiftListGrid_Extra.CellsX - 1, 1).X2, shiftListGrid_Extra.GetGridCell(0, 0).Y2)
                        .PrintLine(shiftListGrid_Extra.GetGridCell(0, 2).X1, shiftListGrid_Extra.GetGridCell(0, 1).Y2, shiftListGrid_Extra.GetGridCell(shiftListGrid_Extra.CellsX - 1, 2).X2, shiftListGrid_Extra.GetGridCell(0, 1).Y2)
                        .PrintLine(shiftListGrid_Extra.GetGridCell(0, 2).X1, shiftListGrid_Extra.GetGridCell(0, shiftListGrid_Extra.CellsY - 1).Y1, shiftListGrid_Extra.GetGridCell(shiftListGrid_Extra.CellsX - 1, 2).X2, shiftListGrid_Extra.GetGridCell(0, shiftListGrid_Extra.CellsY - 1).Y1)

                    End With
                End If

            End If


            ' Output happens once, after every page has been drawn. PDF and paper go to
            ' StartThePrinting and preview goes to ShowPrintPreview.
            Select Case printMode
                Case printModeEnum.printMode_PDF, printModeEnum.printMode_Printer
                    .StartThePrinting()

                Case printModeEnum.printMode_Preview
                    .ShowPrintPreview()
            End Select

        End With
        Return True
    Catch ex As Exception
        ' Logs the first 35 characters of sp.ToString, agentAbbr and the exception. An exception
        ' before the output step means nothing is printed or previewed.
        MyLog.NewError("Function: printShiftPlan" & vbNewLine & "Parameter sp = " & Left(sp.ToString, 35) & vbNewLine & "Parameter agentAbbr = " & agentAbbr & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        Return False
    End Try

End Function

End Module
