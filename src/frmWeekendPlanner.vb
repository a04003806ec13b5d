Public Class frmWeekendPlanner
    '=======================================================================================================
    '
    Structure agentWeekend
        Dim weekendDate As Date
        Dim agentIndex As Integer
        Dim workingPercent As Single
        Dim hasConge As Boolean
    End Structure
    '
    '=======================================================================================================
    Structure agentData
        Dim index As Integer
        Dim daysWorking As Long
        Dim hoursperWeek As Integer
        Dim workingPercent As Single
    End Structure
    '
    '=======================================================================================================
    Private Sub tbStartDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbStartDate.TextChanged
        '    
        '   change background color
        '	
        If IsDate(tbStartDate.Text) Then
            ' The color shows the parse result while typing. The click handler checks the dates
            ' again before using them.
            tbStartDate.BackColor = Color.White
        Else
            tbStartDate.BackColor = Color.Red
        End If

    End Sub
    '
    '=======================================================================================================
    Private Sub tbEndDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbEndDate.TextChanged

        '    
        '  change background color
        '	
        If IsDate(tbEndDate.Text) Then
            tbEndDate.BackColor = Color.White
        Else
            tbEndDate.BackColor = Color.Red
        End If

    End Sub
    '
    '=======================================================================================================
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWeekend.Click
        Dim sd As Date
        Dim ed As Date
        Dim i As Integer
        Dim j As Integer
        Dim y As Integer
        Dim w As Integer
        Dim z As Integer
        '
        Dim noWeekendDays As Integer = 7
        Dim noWeekends As Integer = 0
        Dim totalWeekendData As Integer = 0
        Dim excessPerWE As Integer = 0
        Dim excessPerCap As Single = 0
        Dim punten As Integer = 0
        Dim c As Long = 0
        '

        '
        '   validate data
        '
        If Not IsDate(tbStartDate.Text) Or Not IsDate(tbEndDate.Text) Then
            myMessage = New frmMessage("e", "Invalid data", _
                    "One or more dates are invalid. Please check the text fields.", Nothing)

        Else
            '
            sd = CDate(tbStartDate.Text)
            ed = CDate(tbEndDate.Text)

            '
            '   If the start date is a sunday, make it a saturday
            '   If the end date is a saturday, make it a sunday
            '
            If sd.DayOfWeek = DayOfWeek.Sunday Then
                ' A Sunday start is moved back one day so the weekend it belongs to still gets a
                ' Saturday row.
                sd = sd.AddDays(-1)
            End If
            If ed.DayOfWeek = DayOfWeek.Saturday Then
                ' A Saturday end is moved forward one day so the last weekend is counted whole.
                ed = ed.AddDays(1)
            End If

            '
            '   Is the grid empty? create columns
            '
            dgvWeekends.Columns.Clear()
            ' Column 0 is the date, so agent j is shown in column j + 1.
            dgvWeekends.Columns(dgvWeekends.Columns.Add("clmDate", "Date")).Width = 80

            '
            '   Get agent data: which ones were in the office between the startdate and enddate? (witten enddate)
            '   var: agent in array, no of days working, hours to work per week, percentage to work based on leftover days
            '
            Dim agentDataList As New List(Of agentData)
            Dim eindDatum As Date
            '
            '   Find out if the agent is active, and then see if we are before his last day:
            '   - eg: If the daterange is 30.09 - 21.10
            '       and the agent is active between 10.09 and 12.10, add that period to the agent data
            '
            ' whole period ok?
            For i = 0 To mysett.agents.agents.Count - 1
                With mysett.agents.agents(i)
                    If .isAgentInOffice(sd, ed, "Pre") And Not .isAgentInOffice(sd, ed, "Obs") Then
                        agentDataList.Add(getStandardAgentData(i, sd, ed))
                    End If
                End With
            Next
            ' proef agents
            For i = 0 To mysett.agents.agents.Count - 1
                With mysett.agents.agents(i)
                    If .isAgentInOffice(sd, ed, "Obs") And .isAgentInOffice(sd, ed, "Pre") Then
                        agentDataList.Add(getStandardAgentData(i, sd, ed))
                    End If
                End With
            Next
            ' and last agents that stop during their proef
            For i = 0 To mysett.agents.agents.Count - 1
                With mysett.agents.agents(i)
                    If Not .isAgentInOffice(sd, ed, "Pre") And .isAgentInOffice(sd, ed, "Obs") Then
                        agentDataList.Add(getStandardAgentData(i, sd, ed))
                    End If
                End With
            Next

            '
            '   add columns,  so we can more easily add the data in for loops
            '
            For i = 0 To agentDataList.Count - 1
                With mysett.agents.agents(agentDataList(i).index)
                    c += agentDataList(i).daysWorking
                    y = dgvWeekends.Columns.Add("clm" & .abbreviation, .abbreviation)
                    dgvWeekends.Columns(y).Width = 40
                End With
            Next
            '
            '   Add a row for each saturday in the period.
            '   An extra first row will show the percentages
            '
            Dim parentDataList As New List(Of Date)
            Dim agentWeekendList As agentWeekend(,)
            dgvWeekends.Rows.Clear()
            ' Row 0 is the frozen percent row, so weekend z is shown in row z + 1.
            dgvWeekends.Rows(dgvWeekends.Rows.Add("%")).Frozen = True
            eindDatum = sd
            ' This runs at least once and counts every Saturday from sd up to ed inclusive.
            ' DateDiff >= 0 means eindDatum is not after ed.
            Do
                If eindDatum.DayOfWeek = DayOfWeek.Saturday Then
                    noWeekends += 1
                    y = dgvWeekends.Rows.Add(eindDatum.ToString("dd.MM.yyyy"))
                    parentDataList.Add(eindDatum)
                    dgvWeekends.Rows(y).Height = 16
                End If
                eindDatum = eindDatum.AddDays(1)
            Loop While DateDiff(DateInterval.Day, eindDatum, ed) >= 0
            '
            '   For every weekend day a column shows who is working that weekend
            '       one agent weekend contains
            '   - date
            '   - agent index
            '   - Working % that weekend: 100%, 50%, 75%...
            '   - has conge  (This is for re–assigning... not right now)
            '
            '   We redim the array according to the data we have
            '
            ReDim agentWeekendList(agentDataList.Count - 1, noWeekends)
            For i = 0 To agentDataList.Count - 1
                For j = 0 To noWeekends - 1
                    agentWeekendList(i, j + 1).agentIndex = agentDataList(i).index
                    agentWeekendList(i, j + 1).weekendDate = parentDataList(j)
                    '
                    '   Default working percent that weekend: 100%
                    '
                    agentWeekendList(i, j + 1).workingPercent = 100.0
                    '
                    '   Default: no conge
                    '
                    agentWeekendList(i, j + 1).hasConge = False
                Next j
            Next i
            '
            '   Check the working period and adjust percentage that working if necessary
            '   if an agent changes it's rate we have two options:
            '   - Change the percentage in the middle of the weekend, and average it (normally impossible to be so specific)
            '   - change it based on the saturday, it's the easiest and best option.
            '
            '   If he gets hired in the middle of that weekend, or stops in the middle of that weekend good luck!.
            '
            Dim ww As clsWorkingPeriodList
            Dim d1 As Date
            Dim d2 As Date
            Dim periodList As List(Of Date)
            For i = 0 To agentDataList.Count - 1
                ww = mysett.agents.agents(agentDataList(i).index).workPeriods
                '
                '   Find out what period the dates have with this agent
                '   and ajust percentages when needed.
                '   we need to adjust the startdate and enddates:
                '   If they fall in the weekend block just skip the period with "continue" (conditional statement).
                '   If they fall in the next block, set date to next tuesday, and continue
                '
                For j = 0 To ww.workingPeriod.Count - 1
                    d1 = ww.workingPeriod(j).periodDate
                    If j = (ww.workingPeriod.Count - 1) Then
                        ' The last period has no following entry, so it is treated as running
                        ' until a far future date.
                        d2 = New Date(2100, 1, 1)
                    Else
                        d2 = ww.workingPeriod(j + 1).periodDate
                    End If
                    periodList = rectifyPeriod(d1, d2, sd, ed)
                    ' Only a two-date result is treated as an overlap. Any other count leaves that
                    ' agent's weekends at their current percent.
                    If periodList.Count = 2 Then
                        For w = 0 To noWeekends - 1
                            If isdayInPeriod(agentWeekendList(i, w + 1).weekendDate, periodList(0), periodList(1)) Then
                                ' 40 hours per week counts as 100 percent, so 30 hours gives 30 /
                                ' 40 * 100 = 75. Periods are walked in ascending order, so a later
                                ' period that covers the same Saturday overwrites the earlier
                                ' value.
                                agentWeekendList(i, w + 1).workingPercent = ww.workingPeriod(j).hoursPerWeek / 40 * 100.0
                            End If
                        Next w
                    End If
                Next j
                ww = Nothing
            Next i
            '
            '   We have had x weekends, and y agents. Now we need to get the actual work days: do they stop in the middle or start?
            '   Get the dates in the middle of the weekend (if any) in regard to conge.
            '   a conge date in that period:
            '   - in the middle of the period?
            '   - in the beginning?
            '   - in the end?
            '   - Okay, lets see which agents have a conge in this period:
            '        - cycle through agents,
            '        - if agent in agentdata:
            '           - get conge for that agent between start and enddate
            '           - if agent conge:
            '               if dates overlap,
            '
            totalWeekendData = noWeekends * noWeekendDays
            ' Every listed agent starts as available every weekend. For example, 52 weekends * 10
            ' agents = 520.
            punten = parentDataList.Count * agentDataList.Count
            '
            '   Color the cells if conge: overwrite existing data
            '
            Dim tempC As clsConge
            Dim tcl As clsCongeList = myCongeList.conges
            For i = 0 To tcl.conge.Count - 1
                tempC = tcl.conge(i)
                For j = 0 To agentDataList.Count - 1
                    ' Leave is matched to an agent by abbreviation only.
                    If mysett.agents.agents(agentDataList(j).index).abbreviation = tempC.agent Then
                        For z = 0 To parentDataList.Count - 1
                            If isdayInPeriod(parentDataList(z), tempC.startDate, tempC.endDate) Then
                                dgvWeekends.Rows(z + 1).Cells(j + 1).Style.BackColor = Color.Yellow
                                ' Each leave record that covers a Saturday subtracts one. Two
                                ' overlapping records for the same agent and weekend therefore
                                ' subtract two, even though only one cell turns yellow.
                                punten = punten - 1      ' for each agent in conge remove one point
                            End If
                        Next z
                    End If
                Next j
                tempC = Nothing
            Next i
            tcl = Nothing
            ''
            ''   Okay bij nu niet rekening houden met de beschikbare punten per weekend.
            ''   Daarbij nog afdrukken wat het percentage werk is en hoeveel dagen er beschikbaar zijn.


            '
            '   We calculate the average value of working hours for that agent and put it in the first row.
            '
            For i = 0 To agentDataList.Count - 1
                agentWeekendList(i, 0).workingPercent = 0.0
                For j = 0 To noWeekends - 1
                    agentWeekendList(i, 0).workingPercent += agentWeekendList(i, j + 1).workingPercent
                Next j
                If noWeekends > 0 Then
                    agentWeekendList(i, 0).workingPercent /= noWeekends
                End If
            Next i
            '
            '   Now write data into the cells
            '   If 100% we show only 100 (zonder punt)
            '   Otherwise we show one decimal
            '
            dgvWeekends.Hide()
            For i = 0 To agentDataList.Count - 1
                With dgvWeekends.Rows(0).Cells(i + 1)
                    .Style.Font = New Font("Tahoma", 8)
                    .Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    ' The exact comparison holds only when every weekend is 100. For example, 26
                    ' weekends at 100 and 26 at 75 give 87.5, which is shown as "87.5".
                    If agentWeekendList(i, 0).workingPercent = 100.0 Then
                        .Value = "100"
                    Else
                        .Value = agentWeekendList(i, 0).workingPercent.ToString("0.0")  ' in cell
                    End If
                End With

                For j = 0 To noWeekends - 1
                    ' CStr uses the current culture and no fixed decimals, unlike the "0.0" format
                    ' in row 0.
                    dgvWeekends.Rows(j + 1).Cells(i + 1).Value = CStr(agentWeekendList(i, j + 1).workingPercent)
                    dgvWeekends.Rows(j + 1).Cells(i + 1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Next
            Next i
            dgvWeekends.Show()

            '---------------------------------------------------------------------------
            '
            excessPerWE = punten - totalWeekendData
            ' This spreads the surplus over the agents, for example 136 / 10 = 13.6.
            excessPerCap = excessPerWE / agentDataList.Count

            '
            '   Show data
            '
            tbOutput.Text = ""
            tbOutput.Text &= "Total Weekends in period: " & noWeekends & vbNewLine
            tbOutput.Text &= "Agents needed per weekend: " & noWeekendDays & vbNewLine
            tbOutput.Text &= "Total agentweekends needed: " & totalWeekendData & vbNewLine
            tbOutput.Text &= "Agents available per weekend: " & punten & vbNewLine
            tbOutput.Text &= "Leftover weekends: " & excessPerWE & vbNewLine
            ' The "##.00" format drops the leading zero, so 0.5 is shown as ".50".
            tbOutput.Text &= "Leftover per capita: " & excessPerCap.ToString("##.00") & vbNewLine
            ' This is the share of weekends each agent works after the surplus is removed, for
            ' example (52 - 13.6) / 52 * 100 ≈ 73.8%.
            If noWeekends > 0 Then
                tbOutput.Text &= "Weekends to work for each agent: " & ((noWeekends - excessPerCap) / noWeekends) * 100 & "%" & vbNewLine
            End If

        End If		    ' not a valid date
    End Sub
    '
    '=======================================================================================================
    '
    Private Function getStandardAgentData(ByVal agentIndex As Integer, ByVal startDate As Date, _
                                          ByVal endDate As Date) As agentData
        Dim tempAgentData As New agentData
        '
        '   Just fill in index and hours per week for now, and divide the period in weeks.
        '   this assumes that each day has the same percentage but also skips to the next weekend
        '   when suspended. This can be checked in the calling function.
        '
        With tempAgentData
            .index = agentIndex
            ' Hours per week are read at the start date only. Later changes in hours are handled
            ' per weekend through workPeriods.
            .hoursperWeek = mysett.agents.agents(agentIndex).getAgentHoursPerWeek(startDate)
            .daysWorking = mysett.agents.agents(agentIndex).getActiveWorkingDays(startDate, endDate)
            ' This is left at 0 here; the per-weekend percentages are calculated by the caller.
            .workingPercent = 0.0
        End With
        getStandardAgentData = tempAgentData
    End Function
    '
    '=======================================================================================================
    '
    Private Sub btnTestCreateWeekendBlocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnTestCreateWeekendBlocks.Click
        '
        '   Take a day of the currently shown shiftplan and create a list of agents that can be used.
        '
        Dim d As clsShiftPlanDay
        Dim ial As List(Of Integer)
        Dim b As Boolean
        '
        d = currentlyShownShiftPlan.days.days(1)
        ial = New List(Of Integer)
        ial.Add(mysett.agents.getAgentIndex("AGA"))
        ial.Add(mysett.agents.getAgentIndex("AGB"))
        ial.Add(mysett.agents.getAgentIndex("AGC"))
        ial.Add(mysett.agents.getAgentIndex("AGD"))
        ial.Add(mysett.agents.getAgentIndex("AGHX"))
        ial.Add(mysett.agents.getAgentIndex("AGF"))
        ial.Add(mysett.agents.getAgentIndex("AGG"))
        b = isWorkingDayConsellationPossible(d, ial)

    End Sub
End Class
