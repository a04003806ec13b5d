''' <summary>
''' Shows one agent's Din Clock entries day by day against the shift plan, and lets privileged users
''' edit them before saving. applyFilter turns the date filter text into startDate and endDate and
''' the agent combo text into agentAbbr. loadRequestedData then builds three lists with one slot per
''' day of queryDateList: the agent's shift, the index of the day's entry in myDinData (-1 if none),
''' and a clsDinClockDataLine built from that entry. refreshDisplay walks these lists in step,
''' writing one grid row per day and then five summary rows, so grid row i is list slot i for every
''' day row. A right-click edit changes only the list entry and redraws; btnSave_Click writes the
''' loaded entries back into myDinData and saves the file.
''' </summary>
Public Class frmMyDinClock

    'form - global variables:
    Dim temp_MyPrimes As clsPrimes

    'form - classwide variables -> query-filter:
    Dim startDate As Date
    ''' <summary>
    ''' Last day of the query range; it is only overwritten when setStartAndEndDate parses the
    ''' filter text, so after a bad filter the previous range stays.
    ''' </summary>
    Dim endDate As Date
    ''' <summary>
    ''' Empty means no agent could be read from the combo text; applyFilter loads nothing in that
    ''' case.
    ''' </summary>
    Dim agentAbbr As String = ""
    ''' <summary>
    ''' Set together with agentAbbr by readAgentAbbr and reset to -1 on failure; refreshDisplay uses
    ''' it to look up the agent's required minutes.
    ''' </summary>
    Dim agentIndex As Integer = -1

    'form - classwide variables for datagridview:
    Dim dgvDinQuery_IndexLookup As List(Of Integer) 'this list connects index of dgvDinQuery with index of myDinData. As there is one row missing here.
    Dim temp_LoadedDinEntries As List(Of clsDinClockDataLine) 'new Din entries, or modified ones
    Dim temp_LoadedAgentsShifts As List(Of clsAgentShift) 'modified shift entries

    'form - classwide variable queryDateList (wird aus startdate und enddatge errechnet)
    Dim queryDateList As List(Of DateTime)

    'form - indexes for datagridview columns
    Dim col_dgvDinQuery_Date As Integer = 0
    ''' <summary>
    ''' These indices must match the column order of dgvDinQuery; the summary rows and the mouse
    ''' handler also use the literals 6 to 10 and 11 for the same columns.
    ''' </summary>
    Dim col_dgvDinQuery_Shift As Integer = 1
    Dim col_dgvDinQuery_TT As Integer = 2
    Dim col_dgvDinQuery_duree As Integer = 3
    Dim col_dgvDinQuery_preste As Integer = 4
    Dim col_dgvDinQuery_delta As Integer = 5
    Dim col_dgvDinQuery_cumul As Integer = 6
    Dim col_dgvDinQuery_1TDI As Integer = 7
    Dim col_dgvDinQuery_1TFE As Integer = 8
    Dim col_dgvDinQuery_1TNU As Integer = 9
    Dim col_dgvDinQuery_1TSA As Integer = 10
    Dim col_dgvDinQuery_dinString As Integer = 11
    Dim col_dgvDinQuery_comment As Integer = 12

    ''' <summary>
    ''' Kept in step with the Save button's visibility through modifiedData.
    ''' </summary>
    Dim dataWasModified As Boolean = False

    Private Sub btnApplyFilters_Click(sender As Object, e As EventArgs) Handles btnApplyFilters.Click
        applyFilter()
    End Sub

    Private Sub loadRequestedData(ByVal agentAbbr As String, ByVal startDate As Date, ByVal endDate As Date)

        ' A new clsPrimes for each load, so refreshDisplay computes its primes with an object
        ' built for this query.
        temp_MyPrimes = New clsPrimes

        queryDateList = New List(Of DateTime)
        temp_LoadedAgentsShifts = New List(Of clsAgentShift)

        dgvDinQuery_IndexLookup = New List(Of Integer)
        temp_LoadedDinEntries = New List(Of clsDinClockDataLine)

        'queryDateList:
        Dim tempdate As DateTime = startDate
        ' The test comes after the add, so startDate is always in the list, even when it lies
        ' after endDate. For 30.12.2023 to 02.01.2024 the list holds four days.
        Do
            queryDateList.Add(tempdate)
            tempdate = tempdate.AddDays(1)
        Loop Until tempDate > endDate


        'temp_LoadedAgentsShifts:
        Dim temp_shift As clsAgentShift
        ' Slot i of temp_LoadedAgentsShifts belongs to queryDateList(i); a day without a shift
        ' gets Nothing, which refreshDisplay shows as "n/a".
        For i As Integer = 0 To queryDateList.Count - 1  'So one row for every day in date interval
            temp_shift = getAgentShift(agentAbbr, queryDateList(i))
            temp_LoadedAgentsShifts.Add(temp_shift)
        Next

        'dgvDinQuery_IndexList
        'temp_LoadedDinEntries
        For i As Integer = 0 To queryDateList.Count - 1  'So one row for every day in date interval
            ' Stores the position of the day's entry in myDinData.dinAgentShift, or -1 when there
            ' is none; btnSave_Click uses these positions to write edits back.
            dgvDinQuery_IndexLookup.Add(myDinData.getDailyDinClockEntry(agentAbbr, queryDateList(i)))
        Next

        ' Fills the third parallel list: Nothing for days without an entry, otherwise a
        ' clsDinClockDataLine built from the stored line. Grid edits change these objects, and
        ' they reach myDinData only in btnSave_Click.
        For i As Integer = 0 To dgvDinQuery_IndexLookup.Count - 1
            If dgvDinQuery_IndexLookup(i) = -1 Then
                temp_LoadedDinEntries.Add(Nothing)
            Else
                temp_LoadedDinEntries.Add(New clsDinClockDataLine(myDinData.dinAgentShift(dgvDinQuery_IndexLookup(i))))
            End If
        Next

    End Sub

    Private Sub readAgentAbbr()
        Try
            ' The abbreviation is the combo text before the first colon, e.g. "XYZ: some name"
            ' gives "XYZ".
            Dim temp_index As Integer = InStr(cbDinClockAgent.Text, ":")
            ' Without a colon InStr returns 0, so the length passed to Mid is -1 and Mid throws;
            ' the Catch then clears both agent fields.
            agentAbbr = Mid(cbDinClockAgent.Text, 1, temp_index - 1)
            agentIndex = mysett.agents.getAgentIndex(agentAbbr)
        Catch ex As Exception
            agentAbbr = ""
            agentIndex = -1
        End Try
    End Sub

    Private Sub applyFilter()

        ' The agent is still read when the filter fails, but data is only loaded when both the
        ' dates and the agent are valid.
        Dim filterProblem As Boolean = False
        'read the startdate and enddate. levaes the result in these variables.
        filterProblem = Not setStartAndEndDate(tbDateFilter.Text)

        If filterProblem Then
            MsgBox("Filter expression error.")
        End If

        readAgentAbbr()

        If Not filterProblem And agentAbbr <> "" Then

            ' Loading must come before refreshDisplay, which indexes the three lists by grid row.
            loadRequestedData(agentAbbr, startDate, endDate)
            refreshDisplay()

        End If


    End Sub

    ''' <summary>
    ''' Reads the six formats of the filter help: a year, a month or a day, or a period of two of the
    ''' same kind joined by " - ". startDate becomes the first day and endDate the last day. Other
    ''' text gives False and leaves both dates as they were.
    ''' </summary>
    Private Function setStartAndEndDate(filterText As String) As Boolean
        ' A single expression yields one part, so parts(0) and the last part are the same text and
        ' both dates come from it.
        Dim parts() As String = Split(filterText, " - ")
        If parts.Length > 2 Then Return False
        Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim st As Globalization.DateTimeStyles = Globalization.DateTimeStyles.AllowWhiteSpaces
        Dim firstDay, lastDay As Date
        ' Both ends must match the same format; "2023 - 07.2023" matches none and returns False.
        For Each fmt As String In {"yyyy", "MM.yyyy", "dd.MM.yyyy"}
            If Date.TryParseExact(parts(0), fmt, ci, st, firstDay) AndAlso Date.TryParseExact(parts(parts.Length - 1), fmt, ci, st, lastDay) Then
                ' Widens the end to the last day of its year or month: "07.2023" parses to
                ' 01.07.2023 at both ends, and lastDay becomes 01.08.2023 minus one day,
                ' 31.07.2023. Daily dates are used as parsed.
                If fmt = "yyyy" Then lastDay = lastDay.AddYears(1).AddDays(-1)
                If fmt = "MM.yyyy" Then lastDay = lastDay.AddMonths(1).AddDays(-1)
                ' The fields are only written once a format matched, which keeps the old range on
                ' failure.
                startDate = firstDay
                endDate = lastDay
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub refreshDisplay()
        'Prime Saldo
        Dim totalPrimes As New clsPrimes.clsPrimesDetail

        'Load cell row height.
        Dim rowHeight As Integer = 19

        'Default back color:
        Dim color_Standard_Light As Color
        ' Only the light colour is taken from the settings; it greys the shift and Din cells of
        ' sick days.
        Call mysett.generalsettings.colors.getColors("shi_tabl_sick", Nothing, color_Standard_Light, Nothing)

        'calculate needed minutes for the requested date range:
        Dim neededMinutes As Integer = mysett.agents.agents(agentIndex).getToDoMinutes(startDate, endDate, True)

        'readValues
        Dim myDinClockShiftCount As Integer = 0
        Dim TotalCongeCount As Integer = 0
        Dim TotalTT As Integer = 0
        Dim totalTTMinutes As Integer = 0
        Dim totalCongeMinutes As Integer = 0

        Dim congeCET As Integer = 0 'should be 0 in the beginning
        ' Sum of planned shift durations over the days that have a shift; days without a shift add
        ' nothing to any total.
        Dim actualMonthMinutes As Integer = 0
        Dim actualMonthCumulPreste As Integer = 0
        ' Sum of each day's cet minus planned duration, so it always equals actualMonthCumulPreste
        ' minus actualMonthMinutes.
        Dim deltaPreste As Integer = 0

        Dim temp_cet_Capped As Integer = 0       'temp cet, capped according to shift duration.

        Dim temp_shift As clsAgentShift
        Dim temp_PrimesDetail As clsPrimes.clsPrimesDetail
        'create today&Holiday background color:
        Dim defaultBackColor As Color = Color.FromArgb(210, 220, 230)

        ' Clearing first and adding exactly one row per date keeps grid row index equal to list
        ' index, which dgvDinQuery_MouseClick relies on.
        dgvDinQuery.Rows.Clear()
        dgvDinQuery.Font = New Font("Tahoma", 8)
        Dim ix_row As Integer = -1
        For ix_queryDate As Integer = 0 To queryDateList.Count - 1
            ix_row = dgvDinQuery.Rows.Add
            With dgvDinQuery.Rows(ix_row)
                ' Weekday with Monday as first day returns 1 for Monday up to 7 for Sunday, so the
                ' minus one gives a zero-based index into WeekDay_Str; 12.07.2023 is a Wednesday,
                ' gives 3 and reads index 2.
                .Cells(col_dgvDinQuery_Date).Value = Strings.Left(WeekDay_Str(Weekday(queryDateList(ix_queryDate), FirstDayOfWeek.Monday) - 1), 3) + ", " +
                                                     queryDateList(ix_queryDate).ToString("dd.MM.yyyy")

                .Height = rowHeight

                'Set background color if the day is a saturday or a sunday and if it is a holiday inBaden officetype:
                Select Case getDaytype(queryDateList(ix_queryDate))
                    Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday, clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                        .Cells(col_dgvDinQuery_Date).Style.BackColor = defaultBackcolor
                End Select

            End With


            temp_shift = temp_LoadedAgentsShifts(ix_queryDate)
            ' A day with no shift is left out of all totals; its Din string is still shown when
            ' the entry has times, with a comment pointing out the mismatch.
            If IsNothing(temp_shift) Then
                'Shift entry is missing.
                dgvDinQuery.Rows(ix_row).Cells(col_dgvDinQuery_Shift).Value = "n/a"
                If temp_LoadedDinEntries(ix_queryDate) IsNot Nothing AndAlso temp_LoadedDinEntries(ix_queryDate).times.Count > 0 Then
                    'din entry is filled.
                    dgvDinQuery.Rows(ix_row).Cells(col_dgvDinQuery_dinString).Value = temp_LoadedDinEntries(ix_queryDate).getTimeString
                    dgvDinQuery.Rows(ix_row).Cells(col_dgvDinQuery_comment).Value = "Din Clock entries without shift plan entry."
                End If
            Else
                'There is a shift!
                temp_PrimesDetail = temp_MyPrimes.getPrimes(temp_shift, temp_LoadedDinEntries(ix_QueryDate))

                'Werte zählen:
                actualMonthMinutes += temp_shift.getDuration(True)
                temp_cet_Capped += temp_PrimesDetail.cet_Capped
                congeCET += temp_PrimesDetail.cet_Conge
                actualMonthCumulPreste += temp_PrimesDetail.cet
                ' Example: a 480-minute shift with cet 500 adds 20 here and 500 to the running
                ' cumul column.
                deltaPreste += temp_PrimesDetail.cet - temp_shift.getDuration(True)

                If temp_PrimesDetail.dinClockShift Then myDinClockShiftCount += 1

                If temp_shift.officetype = "Con" And temp_shift.shifttype = "C" Then   'nur für Konoltentage
                    TotalCongeCount += 1
                    totalCongeMinutes += temp_shift.getDuration(True)
                End If


                temp_MyPrimes.addPrimes(totalPrimes, temp_PrimesDetail)

                With dgvDinQuery.Rows(ix_row)
                    .Cells(col_dgvDinQuery_Shift).Value = temp_PrimesDetail.description

                    'Case sick it gets gray:
                    If temp_PrimesDetail.agentSick Then
                        .Cells(col_dgvDinQuery_Shift).Style.BackColor = color_Standard_Light
                        .Cells(col_dgvDinQuery_dinString).Style.BackColor = color_Standard_Light
                    End If

                    If temp_shift.isTeleTravail Then
                        .Cells(col_dgvDinQuery_TT).Value = "TT"
                        TotalTT += 1
                        totalTTMinutes += temp_shift.getDuration(True)
                    Else
                        .Cells(col_dgvDinQuery_TT).Value = ""
                    End If

                    .Cells(col_dgvDinQuery_duree).Value = getDurationString(temp_shift.getDuration(True), False)
                    If temp_shift.getDuration(True) = 0 Then
                        .Cells(col_dgvDinQuery_duree).Style.ForeColor = Color.FromArgb(220, 220, 220)
                    End If

                    .Cells(col_dgvDinQuery_preste).Value = getDurationString(temp_PrimesDetail.CET, False)
                    'If the shift is not a dinclock shift, highlinght it with light blue.
                    If Not temp_shift.isDinClockShift And Not temp_PrimesDetail.cet = 0 Then
                        .Cells(col_dgvDinQuery_preste).Style.BackColor = Color.FromArgb(200, 200, 255)
                    End If
                    If temp_PrimesDetail.cet_Capped > 0 Then
                        .Cells(col_dgvDinQuery_preste).Style.BackColor = lblColorCapped.BackColor
                    End If
                    If temp_PrimesDetail.cet = 0 Then
                        .Cells(col_dgvDinQuery_preste).Style.ForeColor = Color.FromArgb(220, 220, 220)
                    End If

                    ' Same per-day difference that deltaPreste sums; zero is shown in light grey
                    ' like the other zero values.
                    .Cells(col_dgvDinQuery_delta).Value = getDurationString(temp_PrimesDetail.cet - temp_shift.getDuration(True), True)
                    If temp_PrimesDetail.cet - temp_shift.getDuration(True) = 0 Then
                        .Cells(col_dgvDinQuery_delta).Style.ForeColor = Color.FromArgb(220, 220, 220)
                    End If

                    .Cells(col_dgvDinQuery_cumul).Value = getDurationString(actualMonthCumulPreste, False)

                    'Primes
                    If temp_primesdetail.p1TDI <> 0 Then
                        .Cells(col_dgvDinQuery_1TDI).Value = getDurationString(temp_PrimesDetail.p1TDI, False)
                        If temp_primesdetail.dinClockDurationCapped Then .Cells(col_dgvDinQuery_1TDI).Style.BackColor = lblColorDinCapped.BackColor
                    End If

                    If temp_primesdetail.p1TFE <> 0 Then
                        .Cells(col_dgvDinQuery_1TFE).Value = getDurationString(temp_PrimesDetail.p1TFE, False)
                        If temp_primesdetail.dinClockDurationCapped Then .Cells(col_dgvDinQuery_1TFE).Style.BackColor = lblColorDinCapped.BackColor
                    End If
                    If temp_primesdetail.p1TNU <> 0 Then
                        .Cells(col_dgvDinQuery_1TNU).Value = getDurationString(temp_PrimesDetail.p1TNU, False)
                        If temp_primesdetail.dinClockDurationCapped Then .Cells(col_dgvDinQuery_1TNU).Style.BackColor = lblColorDinCapped.BackColor
                    End If
                    If temp_primesdetail.p1TSA <> 0 Then
                        .Cells(col_dgvDinQuery_1TSA).Value = getDurationString(temp_PrimesDetail.p1TSA, False)
                        If temp_primesdetail.dinClockDurationCapped Then .Cells(col_dgvDinQuery_1TSA).Style.BackColor = lblColorDinCapped.BackColor
                    End If

                    ' Set after the sick colour, so an error highlight replaces the grey on the
                    ' Din string cell.
                    If temp_primesdetail.highlightCell Then
                        .Cells(col_dgvDinQuery_dinString).Style.BackColor = lblColorError.BackColor
                    End If

                    .Cells(col_dgvDinQuery_dinString).Value = temp_PrimesDetail.dinClockString

                    .Cells(col_dgvDinQuery_comment).Value = temp_PrimesDetail.comment


                End With


            End If


        Next

        'Leerzeile:
        ix_row = dgvDinQuery.Rows.Add
        ' Thin spacer row in the grid background colour that separates day rows from the summary
        ' rows.
        With dgvDinQuery.Rows(ix_row)
            'Hier Leerzeile dazwischen:
            .Height = 3

            For i As Integer = 0 To .Cells.Count - 1
                .Cells(i).Style.BackColor = dgvDinQuery.BackgroundColor
            Next
        End With

        'Totalzeile:            
        ix_row = dgvDinQuery.Rows.Add
        ' Total row; the prime columns carry header labels here, because their sums appear in the
        ' next two rows.
        With dgvDinQuery.Rows(ix_row)
            .Height = rowHeight

            .Cells(col_dgvDinQuery_Date).Style.BackColor = dgvDinQuery.BackgroundColor

            .Cells(col_dgvDinQuery_Shift).Value = "Total:"
            .Cells(col_dgvDinQuery_Shift).Style.Alignment = DataGridViewContentAlignment.MiddleRight


            .Cells(col_dgvDinQuery_duree).Value = getDurationString(actualMonthMinutes, False)

            .Cells(col_dgvDinQuery_preste).Value = getDurationString(actualMonthCumulPreste, False)

            .Cells(col_dgvDinQuery_delta).Value = getDurationString(deltaPreste, True)

            .Cells(col_dgvDinQuery_comment).Value = "Total capped: " + getDurationString(temp_cet_Capped, False)

            .Cells(col_dgvDinQuery_1TDI).Value = "1TDI"
            .Cells(col_dgvDinQuery_1TFE).Value = "1TFE"
            .Cells(col_dgvDinQuery_1TNU).Value = "1TNU"
            .Cells(col_dgvDinQuery_1TSA).Value = "1TSA"

            For i As Integer = col_dgvDinQuery_1TDI To col_dgvDinQuery_1TSA
                .Cells(i).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                .Cells(i).Style.BackColor = Color.FromArgb(255, 255, 192)
                .Cells(i).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

        End With


        'Congezeile: CET
        ix_row = dgvDinQuery.Rows.Add
        ' Shows the prime sums before rounding and the CET congé minutes as a negative value.
        With dgvDinQuery.Rows(ix_row)
            .Height = rowHeight

            .Cells(col_dgvDinQuery_Date).Style.BackColor = dgvDinQuery.BackgroundColor

            .Cells(col_dgvDinQuery_Shift).Value = "Congé CET:"
            .Cells(col_dgvDinQuery_Shift).Style.Alignment = DataGridViewContentAlignment.MiddleRight


            .Cells(col_dgvDinQuery_preste).Value = getDurationString(-congeCET, False)

            '1TDI:
            .Cells(col_dgvDinQuery_cumul).Value = "Primes:"
            .Cells(col_dgvDinQuery_cumul).Style.Alignment = DataGridViewContentAlignment.MiddleRight


            .Cells(col_dgvDinQuery_1TDI).Value = getDurationString(totalPrimes.P1TDI, False)
            .Cells(col_dgvDinQuery_1TFE).Value = getDurationString(totalPrimes.P1TFE, False)
            .Cells(col_dgvDinQuery_1TNU).Value = getDurationString(totalPrimes.P1TNU, False)
            .Cells(col_dgvDinQuery_1TSA).Value = getDurationString(totalPrimes.P1TSA, False)

            ' Columns 6 to 10 are cumul through 1TSA, matching the column constants.
            For i As Integer = 6 To 10
                .Cells(i).Style.BackColor = Color.FromArgb(255, 255, 192)
                .Cells(i).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

        End With

        'runden...
        temp_MyPrimes.roundUpPrimes(totalPrimes, 15)
        'ToDo-Zeile:
        ix_row = dgvDinQuery.Rows.Add
        ' roundUpPrimes has already run on totalPrimes, so this row shows the values after that
        ' call while the row above shows the raw sums; the two calls must stay in this order.
        With dgvDinQuery.Rows(ix_row)
            .Height = rowHeight

            .Cells(col_dgvDinQuery_Date).Style.BackColor = dgvDinQuery.BackgroundColor
            .Cells(col_dgvDinQuery_Shift).Value = "ToDo:"
            .Cells(col_dgvDinQuery_Shift).Style.Alignment = DataGridViewContentAlignment.MiddleRight


            ' Required minutes are negated so they read as an amount still owed.
            .Cells(col_dgvDinQuery_preste).Value = getDurationString(-neededMinutes, False)
            For i As Integer = 0 To .Cells.Count - 1
                .Cells(i).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
            Next

            .Cells(col_dgvDinQuery_cumul).Value = "Rounded:"
            .Cells(col_dgvDinQuery_cumul).Style.Alignment = DataGridViewContentAlignment.MiddleRight


            .Cells(col_dgvDinQuery_1TDI).Value = getDurationString(totalPrimes.P1TDI, False)
            .Cells(col_dgvDinQuery_1TFE).Value = getDurationString(totalPrimes.P1TFE, False)
            .Cells(col_dgvDinQuery_1TNU).Value = getDurationString(totalPrimes.P1TNU, False)
            .Cells(col_dgvDinQuery_1TSA).Value = getDurationString(totalPrimes.P1TSA, False)

            For i As Integer = 6 To 10
                .Cells(i).Style.BackColor = Color.FromArgb(255, 255, 192)
                .Cells(i).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

        End With

        'nettoProduktion Row
        ix_row = dgvDinQuery.Rows.Add
        ' Compares totalPrimes.CET, read after roundUpPrimes, with the required minutes; e.g. 9720
        ' against 9600 gives +120 minutes.
        With dgvDinQuery.Rows(ix_row)
            .Height = rowHeight

            .Cells(col_dgvDinQuery_Date).Style.BackColor = dgvDinQuery.BackgroundColor
            .Cells(col_dgvDinQuery_duree).Value = "ΔCET:"
            .Cells(col_dgvDinQuery_duree).Style.BackColor = Color.FromArgb(255, 255, 128)
            .Cells(col_dgvDinQuery_preste).Value = getDurationString(totalPrimes.CET - neededMinutes, True)
            .Cells(col_dgvDinQuery_preste).Style.BackColor = Color.FromArgb(255, 255, 128)

        End With

    End Sub


    Private Sub frmMyDinClock_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' A right click does not move the current cell by default; selecting it here lets the
    ''' MouseClick handler read the clicked cell from SelectedCells.
    ''' </summary>
    Private Sub dgvDinQuery_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvDinQuery.CellMouseDown
        'Quick-Dirty:
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            dgvDinQuery.CurrentCell = dgvDinQuery(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

    Private Sub dgvDinQuery_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvDinQuery.MouseClick

        ' Only master users or shift plan managers may edit entries.
        If Not (isMasterUser Or isShiftplanManager()) Then Exit Sub

        'rightclick.
        If dgvDinQuery.SelectedCells.Count > 0 Then
        Else
            Exit Sub
        End If
        'on Din Clock Entries column
        If dgvDinQuery.SelectedCells(0).ColumnIndex = 11 And e.Button = Windows.Forms.MouseButtons.Right Then
        Else
            Exit Sub
        End If

        'summary rows have no entry
        If dgvDinQuery.SelectedCells(0).RowIndex >= temp_LoadedDinEntries.Count Then Exit Sub

        Dim ixOfMyDinEntry As Integer = dgvDinQuery_IndexLookup(dgvDinQuery.SelectedCells(0).RowIndex)

        Dim myDinDataLine As clsDinClockDataLine = temp_LoadedDinEntries(dgvDinQuery.SelectedCells(0).RowIndex)
        ' Days without a stored entry cannot be edited here, since there is no object to change
        ' and no position to write it back to.
        If myDinDataLine Is Nothing Then Exit Sub
        Dim myTimesString As String = myDinDataLine.getTimesModString()

        'enter the string for modifying:
        Dim response As String = InputBox("Please modify the Din Clock Entries, Format HH:MM, separated by space." + vbNewLine + vbNewLine +
                                              "Night shifts: Entry and exit in one line." + vbNewLine +
                                              vbNewLine +
                                              "Ex: 21:02 06:59", "Modifyfing Din Clock Entries", myTimesString)
        ' InputBox returns an empty string on Cancel, so cancelling or clearing the text changes
        ' nothing, and an unchanged string is not re-read.
        If response <> "" AndAlso Not myTimesString = response Then
            temp_LoadedDinEntries(dgvDinQuery.SelectedCells(0).RowIndex).readTimesFromString(response)
            ' Shows the Save button, then redraws so every total is recalculated from the edited
            ' entry.
            modifiedData(True)
            refreshDisplay()
        End If

        myDinDataLine = Nothing

    End Sub

    Private Sub modifiedData(ByVal modified As Boolean)
        dataWasModified = modified
        ' The Save button is visible exactly while unsaved edits exist.
        btnSave.Visible = modified
    End Sub

    Private Sub btnEntervalues_Click(sender As Object, e As EventArgs) Handles btnEntervalues.Click

        MsgBox("disabled. see code")

    End Sub

    Private Sub btnFilterHelp_Click(sender As Object, e As EventArgs) Handles btnFilterHelp.Click
        ' Lists the same six formats that setStartAndEndDate accepts.
        Dim text As String = "####: Show an entire year, Ex: 2023" + vbNewLine +
                             "#### - ####: Show a yearly period. Ex: 2023 - 2024" + vbNewLine +
                             "##.####: Show a month. Ex: 07.2023" + vbNewLine +
                             "##.#### - ##.####: Show a monthly period. Ex: 07.2023 - 11.2023" + vbNewLine +
                             "##.##.####: Show a day. Ex: 12.07.2023" + vbNewLine +
                             "##.##.#### - ##.##.####: Show a daily period. Ex: 01.12.2023 - 20.12.2023"
        Dim temp_MsgBox As frmMessage = New frmMessage("i", "Date filter help", text, Nothing)
    End Sub

    Private Sub btnEntervaluesMaster_Click(sender As Object, e As EventArgs) Handles btnEntervaluesMaster.Click
        frmMyDinClockMaster.ShowDialog()

    End Sub

    Private Sub btnCreatePrimesSheetMaster_Click(sender As Object, e As EventArgs) Handles btnCreatePrimesSheetMaster.Click
        ' Passes the range last parsed from the filter text, which may differ from the data shown
        ' if the filter was changed without applying it.
        Dim temp_form As frmMyDinClockMonthlyPrimes = New frmMyDinClockMonthlyPrimes(startDate, endDate)
        temp_form.ShowDialog()
    End Sub

    Private Sub frmMyDinClock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Parses the initial filter text so startDate and endDate are set before the first Apply
        ' or before the primes sheet is opened.
        setStartAndEndDate(tbDateFilter.Text)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        'copy data back to dinData
        For i As Integer = 0 To queryDateList.Count - 1  'So one row for every day in date interval
            ' Days marked -1 had no stored entry and are skipped; every other loaded entry is
            ' written back, edited or not.
            If dgvDinQuery_IndexLookup(i) <> -1 Then
                myDinData.dinAgentShift(dgvDinQuery_IndexLookup(i)) = New clsDinClockDataLine(temp_LoadedDinEntries(i))
            End If
        Next

        If encryptData Then
            ' The key is only passed when encryption is turned on.
            myDinData.saveToXmlFile("", dinKey)
        Else
            myDinData.saveToXmlFile("", Nothing)
        End If

        ' Hides the Save button again once the data has been written.
        modifiedData(False)

    End Sub
End Class
