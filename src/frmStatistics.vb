' Computes per-agent statistics for a chosen date range and shows them in one grid, with the
' layout chosen by the display-type combo box. The calculate handler gathers each agent's primes
' from the final shift plan, wish counts, conge weekend counts and sick shifts. It then calls
' setPrimesGrid to rebuild the columns and add one row per agent before filling the cells, so grid
' row i belongs to the i-th name of the agent list. Modes 4 and 5 also get a highlighted total row
' whose index setPrimesGrid hands back by reference, while modes 0 to 3 get -1 and no totals. The
' load handler presets the date range.
Imports Shift_plan.modDisplay
Imports Shift_plan.modDatabase

Public Class frmStatistics

    ''' <summary>
    ''' Bold font for the total row. It is built on first use from the grid's font and reused on
    ''' every later rebuild rather than created per calculation.
    ''' </summary>
    Private totalRowFont As Font

    ''' <summary>
    ''' Runs the whole calculation from scratch on each click; nothing from an earlier click is kept
    ''' except the total-row font. All display modes share the same data gathering, but the averages
    ''' feed only mode 1, the wish array only mode 5, and the sick and to-do sums only mode 4.
    ''' </summary>
    Private Sub btnCalculate_Click(sender As System.Object, e As System.EventArgs) Handles btnCalculate.Click
        Dim startDate As Date = datStartDate.Value
        Dim endDate As Date = datEndDate.Value

        Dim agentNameList As List(Of String)
        ' list of the name of al agents involved

        agentNameList = createShiftPlanAgentStringList(startDate, endDate, False)

        ' Summed over all agents to give the team averages below, against which mode 1 measures
        ' each agent.
        Dim prime_TSA_total As Integer = 0
        Dim prime_TNU_total As Integer = 0
        Dim prime_TDI_total As Integer = 0
        Dim prime_TFE_total As Integer = 0
        Dim number_of_shifts_worked_total As Integer = 0

        Dim prime_TSA_avg As Double = 0
        Dim prime_TNU_avg As Double = 0
        Dim prime_TDI_avg As Double = 0
        Dim prime_TFE_avg As Double = 0
        Dim number_of_shifts_worked_avg As Double = 0


        Dim primesList As New List(Of clsPrimes)

        For i = 0 To (agentNameList.Count - 1)

            Dim agentPrimes As New clsPrimes
            ' Primes come only from the final shift plan. The agent's index is looked up by name,
            ' so each name in the list must resolve in the agent settings.
            agentPrimes.addPrimes(startDate, endDate, mysett.agents.getAgentIndex(agentNameList(i)), clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, True)

            primesList.Add(agentPrimes)


            prime_TSA_total += agentPrimes.p1TSA_count
            prime_TNU_total += agentPrimes.p1TNU_count
            prime_TDI_total += agentPrimes.p1TDI_count
            prime_TFE_total += agentPrimes.p1TFE_count

            ' Each entry of the agent's primes list counts as one worked shift. The same count is
            ' the divisor for the per-shift figures of mode 2.
            number_of_shifts_worked_total += agentPrimes.primesList.Count


        Next

        ' Integer over Integer with / yields a Double, so 25 TSA shifts over 4 agents gives 6.25,
        ' not 6.
        prime_TSA_avg = prime_TSA_total / agentNameList.Count
        prime_TNU_avg = prime_TNU_total / agentNameList.Count
        prime_TDI_avg = prime_TDI_total / agentNameList.Count
        prime_TFE_avg = prime_TFE_total / agentNameList.Count

        number_of_shifts_worked_avg = number_of_shifts_worked_total / agentNameList.Count

        ' determine amount of weekends per period
        Dim noOfSaturdays As Integer = countWeekdaysinPeriod(startDate, endDate, DayOfWeek.Saturday)
        ' The Saturday and Sunday counts are the denominators of the mode 3 weekend percentages.
        Dim noOfSundays As Integer = countWeekdaysinPeriod(startDate, endDate, DayOfWeek.Sunday)

        Dim IndexOfTotalRow As Integer


        ' Must run before the rows are filled. It clears and rebuilds the columns and rows for the
        ' chosen mode and sets IndexOfTotalRow, which the totals at the end rely on.
        setPrimesGrid(Me.dgvPrimes, agentNameList, cbDisplayType.SelectedIndex, IndexOfTotalRow)

        Dim totalSickShifts As Integer = 0
        Dim totalToDoHours As Integer = 0
        Dim totalSickHours As Integer = 0

        Dim wishList As List(Of clsWish) = myCongeList.wishes.getAllWishesForPeriod(startDate, endDate)

        Dim agentWishes As New List(Of List(Of clsWish))

        Dim congesList As New List(Of List(Of clsConge))

        ' Row 0 holds the team totals and row i+1 holds agent i. ReDim with upper bound
        ' agentNameList.Count therefore gives Count+1 rows: with 3 agents, rows 0 to 3 exist, and
        ' columns 0 to 3 hold the four day kinds.
        Dim totalWishes(,) As Integer
        ' array such as:
        ' totalWishes(i,0) = weekdayWisehs
        ' totalWishes(i,1) = saturdayWishes
        ' totalWishes(i,2) = sundayWishes
        ' totalWishes(i,3) = FreeDayWishes

        ReDim totalWishes(agentNameList.Count, 3)

        ' Builds agentWishes in the same order as agentNameList, so agentWishes(i) is agent i's
        ' list when mode 5 reads it.
        For i = 0 To agentNameList.Count - 1
            ' agent by agent
            agentWishes.Add(myCongeList.wishes.getAgentWishesForPeriod(agentNameList(i), startDate, endDate))

            For j = 0 To (agentWishes.Item(i).Count - 1)
                ' wish by wish,adding total of wishes to totalWishes array

                Select Case getDaytype(agentWishes(i)(j).wishDate)

                    ' Half free days are counted with ordinary workdays. Wishes on any day type
                    ' not listed here are left out of the four columns but still counted in
                    ' agentWishes(i).Count.
                    Case clsShiftPlanDay.dayTypeEnum.dayType_Workday, clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                        ' increment weekdayWishes
                        totalWishes(i + 1, 0) += 1

                    Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                        ' increment saturdayWishes
                        totalWishes(i + 1, 1) += 1

                    Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                        ' increment SundayWishes
                        totalWishes(i + 1, 2) += 1

                    Case clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                        ' increment FreeDayWishes
                        totalWishes(i + 1, 3) += 1

                    Case Else
                        'nothing
                End Select

            Next

            For k = 0 To myCongeList.conges.conge.Count - 1

            Next

            ' complete total cell
            For m = 0 To 3
                ' Adds the agent's four counts into row 0 once they are final, so row 0 ends as
                ' the column sums over all agents.
                totalWishes(0, m) += totalWishes(i + 1, m)
            Next


        Next

        ' fill in datagrid

        For i = 0 To (agentNameList.Count - 1)


            ' Row i of the grid was added for agentNameList(i) by setPrimesGrid, so index i
            ' addresses the same agent in the grid, primesList, agentWishes and totalWishes.
            Dim currentAgentIndex As Integer = mysett.agents.getAgentIndex(agentNameList(i))
            Dim currentAgentAbbre As String = mysett.agents.agents(currentAgentIndex).abbreviation

            ' count number of conges of agent
            Dim conges_SAMEDI_cnt As Integer = myCongeList.conges.countCongeWeekdays(currentAgentAbbre, startDate, endDate, DayOfWeek.Saturday)
            ' Conge counts are looked up by the agent's abbreviation, not by the name used
            ' elsewhere.
            Dim conges_DIMANCHE_cnt As Integer = myCongeList.conges.countCongeWeekdays(currentAgentAbbre, startDate, endDate, DayOfWeek.Sunday)

            With Me.dgvPrimes.Rows(i)


                .Cells(0).Value = mysett.agents.agents(currentAgentIndex).getFullName

                Dim SaturdayPerc As Single
                Dim SundayPerc As Single

                ' The ratio is conge Saturdays over Saturdays in the range: 2 of 10 gives 0.2,
                ' which mode 3 shows as "20.00%". With no Saturdays in the range, the value stays
                ' at its default of 0.
                If noOfSaturdays > 0 Then SaturdayPerc = CSng(conges_SAMEDI_cnt / noOfSaturdays)
                If noOfSundays > 0 Then SundayPerc = CSng(conges_DIMANCHE_cnt / noOfSundays)


                Select Case cbDisplayType.SelectedIndex
                    Case 0 : lblDescription.Text = "The raw primes numbers, as indicated on your paysheet"
                        ' The _tot fields are divided by 60, so a p1TSA_tot of 450 shows as 7.5.
                        ' Cell 5 sums the four fields first and divides once.
                        .Cells(1).Value = primesList(i).p1TSA_tot / 60
                        .Cells(2).Value = primesList(i).p1TNU_tot / 60
                        .Cells(3).Value = primesList(i).p1TDI_tot / 60
                        .Cells(4).Value = primesList(i).p1TFE_tot / 60
                        .Cells(5).Value = (primesList(i).p1TSA_tot + primesList(i).p1TNU_tot + primesList(i).p1TDI_tot + primesList(i).p1TFE_tot) / 60
                    Case 1 : lblDescription.Text = "The absolute number of shifts worked"

                        ' Each cell shows the agent's count and its percentage deviation from the
                        ' team average; 12 against an average of 10 gives "12 (+20.00)".
                        .Cells(1).Value = getPercentageString(primesList(i).p1TSA_count, prime_TSA_avg)
                        .Cells(2).Value = getPercentageString(primesList(i).p1TNU_count, prime_TNU_avg)
                        .Cells(3).Value = getPercentageString(primesList(i).p1TDI_count, prime_TDI_avg)
                        .Cells(4).Value = getPercentageString(primesList(i).p1TFE_count, prime_TFE_avg)
                        .Cells(5).Value = getPercentageString(primesList(i).primesList.Count, number_of_shifts_worked_avg)

                    Case 2 : lblDescription.Text = "The raw primes numbers divided by he number of shifts worked"
                        ' Per-shift values divide the scaled total by the agent's number of
                        ' shifts: 450 / 60 / 5 gives "1.50".
                        .Cells(1).Value = (primesList(i).p1TSA_tot / 60 / primesList(i).primesList.Count).ToString("0.00")
                        .Cells(2).Value = (primesList(i).p1TNU_tot / 60 / primesList(i).primesList.Count).ToString("0.00")
                        .Cells(3).Value = (primesList(i).p1TDI_tot / 60 / primesList(i).primesList.Count).ToString("0.00")
                        .Cells(4).Value = (primesList(i).p1TFE_tot / 60 / primesList(i).primesList.Count).ToString("0.00")
                        .Cells(5).Value = ((primesList(i).p1TSA_tot + primesList(i).p1TNU_tot + primesList(i).p1TDI_tot + primesList(i).p1TFE_tot) / 60 / primesList(i).primesList.Count).ToString("0.00")

                    Case 3 : lblDescription.Text = "Percentage of non Conge Weekend days."
                        .Cells(1).Value = (SaturdayPerc * 100).ToString("0.00") & "%"
                        ' Only the Saturday and Sunday columns carry values in this mode.
                        .Cells(2).Value = "-"
                        .Cells(3).Value = (SundayPerc * 100).ToString("0.00") & "%"
                        .Cells(4).Value = "-"
                        .Cells(5).Value = "-"

                    Case 4
                        lblDescription.Text = "Sick ratio overview"

                        Dim sickDurationMinutes As Integer

                        Dim toDoMinutes As Integer

                        ' determine ToDoMinutes
                        ' first take the normal raw todo hours, and subtract next the "conge partiel" days

                        toDoMinutes = mysett.agents.agents(currentAgentIndex).getToDoMinutes(startDate, endDate, False)

                        Dim congeParDuration As Integer = 0

                        ' Subtracts the to-do minutes falling on "con_par" special occurrences
                        ' that list this agent's abbreviation. The sick ratio is then measured
                        ' against the reduced to-do time.
                        With mySpecialOccurrences
                            For soIndex = 0 To .specialOccurrences.Count - 1
                                With .specialOccurrences(soIndex)
                                    ' Inside this With, the dotted startDate and endDate belong to
                                    ' the occurrence, and the bare ones are the chosen range. The
                                    ' minutes subtracted are taken over the part of the
                                    ' occurrence's dates that lies inside the chosen range.
                                    If doPeriodsInterfere(.startDate, .endDate, startDate, endDate) Then
                                        If .soType = "con_par" Then
                                            If .agentList.Contains(mysett.agents.agents(currentAgentIndex).abbreviation) Then
                                                ' With an occurrence from 10 to 20 March and a
                                                ' chosen range of 1 to 15 March, the to-do minutes
                                                ' are taken from 10 to 15 March.
                                                congeParDuration = congeParDuration + mysett.agents.agents(currentAgentIndex).getToDoMinutes(If(.startDate > startDate, .startDate, startDate), If(.endDate < endDate, .endDate, endDate), False)
                                            End If
                                        End If
                                    End If
                                End With
                            Next
                        End With

                        toDoMinutes = toDoMinutes - congeParDuration

                        sickDurationMinutes = 0

                        Dim agentsShiftList As New clsAgentShiftList
                        ' Loads the agent's shifts from the final plan for the range; only shifts
                        ' flagged isMal count as sick.
                        agentsShiftList.addAgentShiftList(startDate, endDate, currentAgentIndex, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, False, True)

                        Dim congeShifts As Integer
                        congeShifts = 0

                        For j = 0 To agentsShiftList.agentshifts.Count - 1
                            If agentsShiftList.agentshifts.Item(j).isMal Then
                                congeShifts = congeShifts + 1
                                Dim k As Integer = mysett.shifttypes.getShiftTypeIndex(agentsShiftList.agentshifts(j).shifttype)
                                ' Each sick shift adds its getDuration(True) to the running minute
                                ' sum.
                                sickDurationMinutes = sickDurationMinutes + agentsShiftList.agentshifts(j).getDuration(True)
                            End If
                        Next

                        ' Running totals over all agents, read only by the mode 4 total row.
                        ' totalSickHours and totalToDoHours hold minutes despite their names.
                        totalSickShifts = totalSickShifts + congeShifts
                        totalSickHours = totalSickHours + sickDurationMinutes
                        totalToDoHours = totalToDoHours + toDoMinutes

                        ' Agents without sick shifts keep blank sick cells and ratio, but always
                        ' get their to-do minutes in cell 4.
                        If congeShifts > 0 Then
                            .Cells(1).Value = CStr(congeShifts)
                            .Cells(2).Value = (sickDurationMinutes / 60).ToString("###,###.##")
                            .Cells(3).Value = Format(sickDurationMinutes, "###,###")
                            ' Sick minutes over to-do minutes, formatted as a percent: 600 over
                            ' 60,000 gives "1.00%".
                            .Cells(5).Value = (sickDurationMinutes / toDoMinutes).ToString("0.00%")
                        End If
                        .Cells(4).Value = toDoMinutes.ToString("###,###,###")

                    Case 5


                        lblDescription.Text = "Wishes overview"
                        ' The "#" format prints zero as an empty string, so days without wishes
                        ' show blank.
                        .Cells(1).Value = totalWishes(i + 1, 0).ToString("#")
                        .Cells(2).Value = totalWishes(i + 1, 1).ToString("#")
                        .Cells(3).Value = totalWishes(i + 1, 2).ToString("#")
                        .Cells(4).Value = totalWishes(i + 1, 3).ToString("#")
                        ' Cell 5 is the agent's full wish count, which includes wishes on day
                        ' types not sorted into the four columns. The total row instead sums only
                        ' the four columns.
                        .Cells(5).Value = (agentWishes(i).Count).ToString("#")
                    Case Else
                End Select
            End With
        Next
        ' Only modes 4 and 5 have a total row; for other modes IndexOfTotalRow is -1 and is not
        ' used.
        Select Case cbDisplayType.SelectedIndex
            Case 4
                ' sick overview
                With Me.dgvPrimes.Rows(IndexOfTotalRow)
                    .Cells(1).Value = totalSickShifts
                    ' The sum is in minutes, so dividing by 60 gives hours; cell 3 shows the raw
                    ' minutes.
                    .Cells(2).Value = (totalSickHours / 60).ToString("###,###")
                    .Cells(3).Value = Format(totalSickHours, "###,###.##")
                    .Cells(4).Value = totalToDoHours.ToString("###,###,###")
                    .Cells(5).Value = (totalSickHours / totalToDoHours).ToString("0.00%")
                End With
            Case 5

                ' wishes overview
                With Me.dgvPrimes.Rows(IndexOfTotalRow)
                    .Cells(1).Value = totalWishes(0, 0).ToString("#")
                    .Cells(2).Value = totalWishes(0, 1).ToString("#")
                    .Cells(3).Value = totalWishes(0, 2).ToString("#")
                    .Cells(4).Value = totalWishes(0, 3).ToString("#")
                    .Cells(5).Value = (totalWishes(0, 0) + totalWishes(0, 1) + totalWishes(0, 2) + totalWishes(0, 3)).ToString("#")
                End With

        End Select


    End Sub

    ''' <summary>
    ''' Returns the value followed by its deviation from normalValue in percent, with two decimals.
    ''' A value of 8 against 10 gives "8 (-20.00)", with the minus coming from the number format.
    ''' Only positive deviations get an explicit "+", so 10 against 10 gives "10 (0.00)".
    ''' </summary>
    Private Function getPercentageString(value As Double, normalValue As Double) As String

        Dim Difference As Double = (value / normalValue * 100) - 100
        Dim differenceString As String

        differenceString = Difference.ToString("0.00")

        If Difference > 0 Then differenceString = "+" & differenceString
        getPercentageString = value.ToString
        getPercentageString = getPercentageString & " (" & differenceString & ")"

    End Function

    ''' <summary>
    ''' Rebuilds the grid from nothing. It clears the columns and adds the name column plus five
    ''' data columns whose headers depend on displayIndex, then clears the rows and adds one
    ''' right-aligned row per name in alist order. For modes 4 and 5 it appends a yellow bold total
    ''' row and returns its index in totalRowIndex; modes 0 to 3 return -1, and other modes leave it
    ''' unchanged. Rows are added through dgvPrimes rather than grid, so the caller must pass that
    ''' same grid.
    ''' </summary>
    Private Sub setPrimesGrid(ByRef grid As Windows.Forms.DataGridView, ByVal alist As List(Of String), ByVal displayIndex As Integer, ByRef totalRowIndex As Integer)

        Dim rowIndex As Integer
        Dim text As String
        Dim x As Integer
        Dim y As Integer
        Dim z As Integer
        Dim i As Integer
        Dim column As Windows.Forms.DataGridViewColumn


        With grid

            .Columns.Clear()

            ' set name as columns

            column = .Columns(.Columns.Add("clmName", "Agent"))
            column.Width = 120
            column.ReadOnly = True
            column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
            column = Nothing

            Select Case displayIndex

                ' Modes 0 to 3 share these columns. Cells are filled by position, so the column
                ' order here must match cell indexes 1 to 5 in the calculate handler.
                Case 0, 1, 2, 3
                    column = .Columns(.Columns.Add("clm1TSA", "Samedi"))
                    column.Width = 100
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing
                    column = .Columns(.Columns.Add("clm1TNU", "Nuit"))
                    column.Width = 100
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing
                    column = .Columns(.Columns.Add("clm1TDI", "Dimanche"))
                    column.Width = 100
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing
                    column = .Columns(.Columns.Add("clm1TFE", "Férié"))
                    column.Width = 100
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing
                    text = ""

                    ' Mode 3 matches neither case, so its last column gets an empty header.
                    Select Case displayIndex
                        Case 0, 2
                            text = "Total"
                        Case 1
                            text = "All shifts"
                    End Select

                    column = .Columns(.Columns.Add("clmTotal", text))
                    column.Width = 100
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                Case 4 ' sick overview
                    column = .Columns(.Columns.Add("clmSickShifts", "Sick Shifts"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmSickHours", "Sick Hours"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmSickMinutes", "Sick Minutes"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmToDoMinutes", "ToDo Minutes"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmRatio", "Ratio"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                Case 5

                    ' These column names repeat those of the sick layout. Cells are addressed by
                    ' index, so only the headers set here matter.
                    column = .Columns(.Columns.Add("clmSickShifts", "Workday"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmSickHours", "Saturday"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmSickMinutes", "Sunday"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmToDoMinutes", "FreeDay"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing

                    column = .Columns(.Columns.Add("clmRatio", "Total"))
                    column.Width = 80
                    column.ReadOnly = True
                    column.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                    column = Nothing
                Case Else


            End Select

            .Rows.Clear()


            ' Rows follow alist's order, which the caller depends on to match row i with agent i.
            For x = 0 To alist.Count - 1

                ' get index of the agent

                y = mysett.agents.getAgentIndex(alist(x))
                rowIndex = dgvPrimes.Rows.Add()
                With dgvPrimes.Rows(rowIndex)

                    .Cells(0).Value = mysett.agents.agents(y).getFullName

                    ' Runs after the columns are built, so Cells.Count equals the number of
                    ' columns in the current mode.
                    For z = 0 To .Cells.Count - 1
                        .Cells(z).Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    Next

                End With

            Next



            Select Case displayIndex

                Case 0, 1, 2, 3
                    totalRowIndex = -1

                Case 4, 5

                    ' make totals at bottom of grid
                    Dim totalRow As Integer
                    ' Added after all agent rows, so the total row is always last.
                    totalRow = dgvPrimes.Rows.Add
                    totalRowIndex = totalRow
                    ' set te totals description in FIRST column
                    With grid.Rows(totalRow)
                        .Cells(0).Value = "TOTAL:"
                        ' Created once per form instance and then shared by every total-row cell.
                        If totalRowFont Is Nothing Then totalRowFont = New Font(grid.Font.Name, grid.Font.Size, FontStyle.Bold)
                        For i = 0 To .Cells.Count - 1
                            .Cells(i).Style.BackColor = Color.Yellow
                            .Cells(i).Style.Font = totalRowFont
                            .Cells(i).Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
                        Next

                    End With
                Case Else

            End Select


        End With

    End Sub

    Private Sub frmStatistics_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The default range runs from 1 January to the first of the current month; in January both
        ' dates are 1 January.
        datStartDate.Value = New Date(Now.Year, 1, 1)
        datEndDate.Value = New Date(Now.Year, Now.Month, 1)

    End Sub
End Class
