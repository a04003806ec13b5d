''' <summary>
''' Turns agent shifts into minute totals for cet and the four categories p1TSA, p1TNU, p1TDI and
''' p1TFE. It keeps one clsPrimesDetail per shift plus running totals with counts. The date-range
''' addPrimes loads shifts into shiftList and passes each to addPrimesFor_Shift, which fills a
''' detail through getPrimesFor_Shift, appends it to primesList and adds it to the totals. getPrimes
''' handles a single shift with an optional clock line, splitting each in/out pair with
''' getPrimesFor_DinClock and then applying lunch, limit and cap rules. Times are minutes after
''' midnight with 1440 as the day boundary, night being before nightMinutesEnd or after
''' nightMinutesStart.
''' </summary>
Public Class clsPrimes


    ''' <summary>
    ''' Each _tot field sums minutes of the details added through addPrimesFor_Shift or the
    ''' whole-object addPrimes, and each _count sums those details' count fields; getHoursDetails
    ''' divides the totals by 60 to show hours.
    ''' </summary>
    Public Property cet_tot As Integer = 0
    Public Property cet_count As Integer = 0

    Public Property p1TSA_tot As Integer = 0
    Public Property p1TSA_count As Integer = 0

    Public Property p1TNU_tot As Integer = 0
    Public Property p1TNU_count As Integer = 0

    Public Property p1TDI_tot As Integer = 0
    Public Property p1TDI_count As Integer = 0

    Public Property p1TFE_tot As Integer = 0
    Public Property p1TFE_count As Integer = 0

    Public Property detail As String = "" 'used in real time calculation

    ''' <summary>
    ''' One clsPrimesDetail per shift passed through addPrimesFor_Shift, except shifts of type "-";
    ''' the whole-object addPrimes and deductPrimes leave this list unchanged.
    ''' </summary>
    Public Property primesList As List(Of clsPrimesDetail)

    ''' <summary>
    ''' Replaced on every call of the date-range addPrimes and extended by the whole-object
    ''' addPrimes, so it holds the last loaded range plus any merged shift lists.
    ''' </summary>
    Public Property shiftList As clsAgentShiftList

    ''' <summary>
    ''' Starts with empty lists and all totals at zero, so the addPrimes overloads can add to them
    ''' straight away.
    ''' </summary>
    Public Sub New()

        primesList = New List(Of clsPrimesDetail)
        shiftList = New clsAgentShiftList

    End Sub

    ''' <summary>
    ''' Each clsPrimesDetail of the source is rebuilt through its own copy constructor, so changing
    ''' a detail in the copy's primesList leaves the source's entries as they were.
    ''' </summary>
    Sub New(ByVal anotherclass As clsPrimes)

        shiftList = New clsAgentShiftList(anotherclass.shiftList)
        primesList = New List(Of clsPrimesDetail)
        For ashift = 0 To anotherclass.primesList.Count - 1
            primesList.Add(New clsPrimesDetail(anotherclass.primesList(ashift)))
        Next

        detail = anotherclass.detail

        shiftList = New clsAgentShiftList(anotherclass.shiftList)

        cet_tot = anotherclass.cet_tot
        cet_count = anotherclass.cet_count

        p1TSA_tot = anotherclass.p1TSA_tot
        p1TSA_count = anotherclass.p1TSA_count

        p1TNU_tot = anotherclass.p1TNU_tot
        p1TNU_count = anotherclass.p1TNU_count

        p1TDI_tot = anotherclass.p1TDI_tot
        p1TDI_count = anotherclass.p1TDI_count

        p1TFE_tot = anotherclass.p1TFE_tot
        p1TFE_count = anotherclass.p1TFE_count

    End Sub

    ''' <summary>
    ''' Caps only the four category minutes; cet and the counts stay as they are. With maxMinutes
    ''' 120, a p1TNU of 200 becomes 120 and a p1TSA of 90 stays 90.
    ''' </summary>
    Public Sub limitPrimes(ByRef prim As clsPrimesDetail, maxMinutes As Integer)

        prim.p1TSA = Math.Min(maxMinutes, prim.p1TSA)
        prim.p1TNU = Math.Min(maxMinutes, prim.p1TNU)
        prim.p1TDI = Math.Min(maxMinutes, prim.p1TDI)
        prim.p1TFE = Math.Min(maxMinutes, prim.p1TFE)

    End Sub
    ''' <summary>
    ''' Rounds the four category minutes up with roundupValue while cet is left unrounded; a
    ''' minutesblock of 0 makes the Integer Mod in roundupValue throw a DivideByZeroException.
    ''' </summary>
    Public Sub roundupPrimes(ByRef prim As clsPrimesDetail, Optional ByVal minutesblock As Integer = 15)

        roundupValue(prim.p1TSA, minutesblock)
        roundupValue(prim.p1TNU, minutesblock)
        roundupValue(prim.p1TDI, minutesblock)
        roundupValue(prim.p1TFE, minutesblock)

    End Sub
    ''' <summary>
    ''' Works on the caller's variable through ByRef; when roundupPrimes passes a property, the
    ''' rounded value is written back to that property after the call.
    ''' </summary>
    Public Sub roundupValue(ByRef value As Integer, minutesblock As Integer)

        ' Rounds up to the next multiple of minutesblock, so with 15, 31 becomes 45 and 30 stays 30. A negative value
        ' gives a Mod of zero or less and stays unchanged.
        If (value Mod minutesblock > 0) Then
            value += minutesblock - value Mod minutesblock
        End If

    End Sub


    ''' <summary>
    ''' Builds the detail for one shift. Planned shifts get cet from their duration, or fixed
    ''' amounts for standby. Clock shifts are summed from in/out pairs and then adjusted for mobile
    ''' hours, limits and the cet cap.
    ''' </summary>
    Public Function getPrimes(ByVal agentShift As clsAgentShift, Optional ByVal dinClockDl As clsDinClockDataLine = Nothing) As clsPrimesDetail

        ' Assigning to getPrimes sets the return value, so each Return getPrimes and the Exit
        ' Function below hand back the detail as filled so far.
        getPrimes = New clsPrimesDetail
        If IsNothing(agentShift) Then Return getPrimes

        'get primes
        Dim officeTypeIndex As Integer = mysett.officetypes.getOfficeTypeIndex(agentShift.officetype)
        Dim shiftTypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(agentShift.shifttype)
        ' Either lookup returning -1 means the type is unknown, and the detail goes back with no
        ' description or minutes.
        If officeTypeIndex = -1 Or shiftTypeIndex = -1 Then Return getPrimes

        Dim dayAdded As Boolean = mysett.shifttypes.shifttype(shiftTypeIndex).endMin > 1440
        Dim offtypeNormal As Boolean = mysett.officetypes.officetype(officeTypeIndex).isOperational

        getPrimes.description = mysett.officetypes.officetype(officeTypeIndex).name + ", " + agentShift.shifttype

        ' Sick status comes either from the "Mal" office type or from the shift's own isMal flag.
        getPrimes.agentSick = (agentShift.officetype = "Mal") Or agentShift.isMal

        getPrimes.dinClockString = ""

        Dim agentIndex As Integer = mysett.agents.getAgentIndex(agentShift.agentAbbr)
        ' Mobile hours apply only when the agent has them on the shift date and the office type is
        ' not operational; this flag drives the early-login clamp, the lunch checks and the
        ' 480-minute deduction below.
        Dim agentHorMob As Boolean = mysett.agents.agents(agentIndex).hasAgentHoraireMobile(agentShift.shiftDate) And Not offtypeNormal

        If getPrimes.agentSick Then getPrimes.dinClockString += "Agent Sick "
        ' Without a clock line only the description, sick status and its text are set; cet and all
        ' categories stay zero even for planned shifts.
        If IsNothing(dinClockDl) Then Return getPrimes

        getPrimes.dinClockString += dinClockDl.getTimeString

        'update primes
        Dim returnPWmorning As Boolean = False
        ' Shifts not marked as clock shifts take their minutes from the plan even when a clock
        ' line exists; the clock line then only adds its time string.
        If Not agentShift.isDinClockShift Then
            'Add Primes for normal process (no Din Clock data)


            If agentShift.shifttype = "STB" Then
                ' Standby shifts get the fixed standby amounts, category minutes included; any
                ' other planned shift gets only cet from getDuration(True), with no category
                ' minutes.
                Dim temp_primes_Sby As New clsPrimesDetail
                getPrimesFor_Standby(agentShift.shiftDate, temp_primes_Sby)
                addPrimes(getPrimes, temp_primes_Sby)
            Else
                Dim temp_primes_shift As New clsPrimesDetail
                temp_primes_shift.cet = agentShift.getDuration(True)
                addPrimes(getPrimes, temp_primes_shift)
            End If

            ' An office type "Con" with shift type "CET" adds a fixed 480 minutes to cet_Conge,
            ' which stays separate from cet.
            If agentShift.officetype = "Con" And agentShift.shifttype = "CET" Then
                getPrimes.cet_Conge += 480
            End If


        ElseIf dinClockDl.times.Count > 0 Then
            'get primes for Din Clock data

            getPrimes.dinClockShift = True
            ' Times must come as in/out pairs; an odd count returns the detail with the error
            ' comment, dinClockShift set and cet still zero.
            If dinClockDl.times.Count Mod 2 = 1 Then
                getPrimes.comment += "Error: Odd number of entries found. Calculation impossible. Please fix."
                Exit Function
            End If

            Dim lunchDuration As Integer = 0
            ' totalPresence is added to cet at the end only when positive; with mobile hours 480
            ' minutes come off first, so a difference of 500 adds 20 and one of 400 adds nothing.
            Dim totalPresence As Integer = myDinData.getPWdifference(agentShift.agentAbbr, agentShift.shiftDate)
            If agentHorMob Then totalPresence -= 480

            Dim lastLogout As Integer = dinClockDl.times(dinClockDl.times.Count - 1)
            ' True when the last clock-out lies before horMob_obligInTime(3); the minutes up to
            ' that time are later credited to cet.
            Dim afterHoraireMobile As Boolean = lastLogout < horMob_obligInTime(3)
            Dim earlyDuration As Integer
            Dim lunchCheck As Boolean
            ' Steps through the times two at a time: times(idx) is an in and times(idx + 1) the
            ' matching out.
            For idx = 0 To dinClockDl.times.Count - 1 Step 2
                Dim tmp_primes As New clsPrimesDetail

                Dim startTime As Integer = dinClockDl.times(idx)
                Dim endTime As Integer = dinClockDl.times(idx + 1)

                If agentHorMob Then
                    ' Clock-in before horMob_EarliestLogin is moved to that time, so the minutes
                    ' cut off don't count in cet.
                    earlyDuration = horMob_EarliestLogin - startTime
                    If earlyDuration > 0 Then
                        startTime += earlyDuration
                        getPrimes.comment += "In time set to 06:30. "
                    End If

                    ' Only gaps before a following pair are checked as lunch. lunchCheck is
                    ' overwritten for each such gap and never reset, so after the loop it reflects
                    ' the last gap checked, while lunchDuration sums every gap that qualified.
                    If dinClockDl.times.Count > idx + 2 Then
                        Dim nextLogin As Integer = dinClockDl.times(idx + 2)
                        ' A gap counts as lunch when the out is at or after horMob_obligInTime(1)
                        ' and the next in is at or before horMob_obligInTime(2).
                        lunchCheck = endTime >= horMob_obligInTime(1) And nextLogin <= horMob_obligInTime(2)
                        If lunchCheck Then
                            lunchDuration += nextLogin - endTime
                        End If
                    End If
                End If

                'get primes
                getPrimesFor_DinClock(dinClockDl.entryDate, startTime, endTime, tmp_primes)
                Dim duration As Long = endTime - startTime 'turn back the clock: high to low. Imprecise data entry, but shows the higher presence during that time
                ' A pair crossing midnight gives a negative difference and gets 1440 added: in at
                ' 1380 and out at 60 gives -1320, then 120 minutes.
                If duration < 0 Then duration += 1440

                'collect all times
                getPrimes.cet += duration
                ' getPrimesFor_DinClock never sets cet, so cet comes only from the duration added
                ' above; its category minutes follow the clamped startTime, so minutes cut before
                ' horMob_EarliestLogin earn none.
                addPrimes(getPrimes, tmp_primes)

            Next

            ' Mobile-hours adjustments run once after all pairs: comments for a missing lunch,
            ' credit for leaving before horMob_obligInTime(3), and a cet deduction when lunch was
            ' short.
            If agentHorMob Then
                Dim minutesFromNextLunch As Integer = 0

                If Not lunchCheck Then
                    If afterHoraireMobile Then
                        getPrimes.comment += "Lunch break after shift. "
                    Else
                        getPrimes.comment += "No lunch break found. "
                    End If
                Else
                    If lunchDuration > 0 Then
                        ' A short lunch is topped up to the minimum by taking the shortfall off
                        ' cet, so a lunch 10 minutes under horMob_LunchMinDuration removes 10
                        ' minutes.
                        If lunchDuration < horMob_LunchMinDuration Then
                            minutesFromNextLunch = horMob_LunchMinDuration - lunchDuration
                            getPrimes.comment += "Lunch set to: " + getDurationString(horMob_LunchMinDuration, False) + ". "
                        Else
                            getPrimes.comment += "Lunch: " + getDurationString(lunchDuration, False) + ". "
                        End If
                    End If
                End If
                If afterHoraireMobile Then
                    ' Credits cet with the minutes from the last clock-out up to
                    ' horMob_obligInTime(3); leaving 45 minutes before that time adds 45.
                    Dim minutesCurrentLunch As Integer = horMob_obligInTime(3) - lastLogout
                    getPrimes.cet += minutesCurrentLunch
                    getPrimes.comment += "Minutes from CET: " + getDurationString(minutesCurrentLunch, False) + ". "

                End If

                If minutesFromNextLunch > 0 Then
                    getPrimes.cet -= minutesFromNextLunch
                End If

            End If

            'presence time limit
            If (primesMinutesLimit > 0) Then
                ' Category minutes are capped only when primesMinutesLimit is positive, so zero or
                ' less disables the cap; cet is not touched here.
                limitPrimes(getPrimes, primesMinutesLimit)
            End If

            'CET limit
            getPrimes.cet_Capped = getPrimes.cet - cetAddonMinutesLimit
            ' cet_Capped records how far cet went past cetAddonMinutesLimit: with a limit L and a
            ' cet of L + 30, cet becomes L and cet_Capped 30, otherwise cet_Capped is reset to 0.
            If getPrimes.cet_Capped > 0 Then
                getPrimes.cet = cetAddonMinutesLimit
                getPrimes.comment += "Presence time capped by " & getPrimes.cet_Capped & "m. "
            Else
                getPrimes.cet_Capped = 0
            End If

            'add difference in presence time to difference in Din Clock times 
            If totalPresence > 0 Then
                ' The presence difference is added after the cap, so the final cet can exceed
                ' cetAddonMinutesLimit.
                getPrimes.cet += totalPresence
                getPrimes.comment += "Extra: " & getDurationString(totalPresence, False)
            End If

        ElseIf dinClockDl.times.Count = 0 Then

            ' A clock shift with no times is flagged and highlighted, and cet and the categories
            ' stay zero.
            getPrimes.dinClockDataMissing = True
            getPrimes.dinClockString += "Missing Din Clock data."
            getPrimes.highlightCell = True

        End If

    End Function

    ''' <summary>
    ''' Loads the agent's shifts between startDate and endDate into a fresh shiftList and feeds each
    ''' to addPrimesFor_Shift. Totals and primesList are not reset, so calling it for two ranges
    ''' sums both while shiftList keeps only the second.
    ''' </summary>
    Public Sub addPrimes(ByVal startDate As Date, ByVal endDate As Date, agentIndex As Integer, Optional shiftplanType As clsShiftPlan.shiftPlanTypeEnum = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, Optional addProjectShifts As Boolean = True)

        'Get Primes

        shiftList = New clsAgentShiftList
        shiftList.addAgentShiftList(startDate, endDate, agentIndex, shiftplanType, False, addProjectShifts)


        For idx = 0 To shiftList.agentshifts.Count - 1

            Dim shiftDuration = shiftList.agentshifts(idx).getDuration(True)
            ' Zero-duration, sick and standby shifts go in as empty details: they keep a slot in
            ' primesList (unless of type "-") but add nothing to the totals.
            If shiftDuration = 0 Or shiftList.agentshifts(idx).isMal Or shiftList.agentshifts(idx).isStandby Then
                addPrimesFor_Shift(shiftList.agentshifts(idx), True)
            Else
                addPrimesFor_Shift(shiftList.agentshifts(idx), False)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Replaces whatever the caller passed as primes with a new sum; an empty list gives an
    ''' all-zero detail. getPrimesFor_Shift assigns a new object to temp_primes on each call, so
    ''' nothing carries over between shifts.
    ''' </summary>
    Public Sub getPrimesFor_Shifts(ByVal agentShifts As List(Of clsAgentShift), ByRef primes As clsPrimesDetail)

        primes = New clsPrimesDetail
        Dim temp_primes As New clsPrimesDetail

        For idx = 0 To agentShifts.Count - 1
            getPrimesFor_Shift(agentShifts(idx), temp_primes)
            addPrimes(primes, temp_primes)
        Next

    End Sub

    ''' <summary>
    ''' Splits one clock span into night minutes and day minutes, booking the day minutes to p1TSA,
    ''' p1TDI or p1TFE by day type. Workday day minutes and cet are not booked, and no counts are
    ''' set. A start after the end means the span runs past midnight, and the part after midnight
    ''' takes the next day's type.
    ''' </summary>
    Public Sub getPrimesFor_DinClock(ByVal shiftDate As Date, startMinute As Integer, endMinute As Integer, ByRef temp_primes As clsPrimesDetail)

        'Calculate simple CET first - day/saturday/sunday/free

        temp_primes = New clsPrimesDetail

        Dim daytypeEntry As clsShiftPlanDay.dayTypeEnum = getDaytype(shiftDate)

        Dim queryDate As Date = shiftDate
        Dim endDate As Date = queryDate
        ' Only a start after the end moves endDate to the next day; equal start and end still take
        ' the overnight branch below, which splits them as a 24-hour span.
        If startMinute > endMinute Then endDate = endDate.AddDays(1)
        Dim daytypeExit As clsShiftPlanDay.dayTypeEnum = getDaytype(queryDate)
        Dim daytype2 As clsShiftPlanDay.dayTypeEnum = getDaytype(endDate)

        Dim elapsedMinutes As Integer = endMinute - startMinute
        If elapsedMinutes < 0 Then elapsedMinutes += 1440

        'TNU
        If startMinute < endMinute Then

            ' For a same-day span, the part before nightMinutesEnd is booked as night and
            ' startMinute moved past it, then the part after nightMinutesStart likewise with
            ' endMinute pulled back. If those were 360 and 1320, a Saturday span 300 to 1380 gives
            ' 60 + 60 TNU and 960 TSA.
            If startMinute < nightMinutesEnd Then
                temp_primes.p1TNU += Math.Min(endMinute, nightMinutesEnd) - startMinute
                startMinute = Math.Min(endMinute, nightMinutesEnd)
            End If

            If endMinute > nightMinutesStart Then
                temp_primes.p1TNU += endMinute - Math.Max(startMinute, nightMinutesStart)
                endMinute = Math.Max(startMinute, nightMinutesStart)
            End If

            If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Then
                temp_primes.p1TSA += endMinute - startMinute
            End If
            If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Then
                temp_primes.p1TDI += endMinute - startMinute
            End If
            If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                temp_primes.p1TFE += endMinute - startMinute
            End If

        Else
            ' Overnight spans longer than 585 minutes are not measured. They get fixed amounts
            ' instead: 480 night minutes plus 60-minute blocks that depend on the two day types.
            ' dinClockDurationCapped is also set.
            If elapsedMinutes > 585 Then
                'cap at 9h45. if more, this is likely missing data

                temp_primes.dinClockDurationCapped = True

                'Day 1
                If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Workday Then
                    ' Weekday with Sunday as first day returns 6 for Friday, so a Friday workday
                    ' adds 60 minutes for the next day, TFE if that is a free day and TSA
                    ' otherwise.
                    If Weekday(queryDate, FirstDayOfWeek.Sunday) = 6 Then
                        temp_primes.p1TNU += 480
                        If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                            temp_primes.p1TFE += 60
                        Else
                            temp_primes.p1TSA += 60
                        End If
                    Else
                        temp_primes.p1TNU += 480
                        If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                            temp_primes.p1TFE += 60
                        End If
                    End If
                End If

                'Day 2
                If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Then
                    '1st half day of presence is entirely on saturday day without any hours on sunday.
                    temp_primes.p1TSA += 60
                    temp_primes.p1TNU += 480
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                        temp_primes.p1TFE += 60
                    Else
                        temp_primes.p1TDI += 60
                    End If
                End If

                If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Then
                    temp_primes.p1TDI += 60
                    temp_primes.p1TNU += 480
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                        temp_primes.p1TFE += 60
                    End If
                End If

                'Day 3


                If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                    ' A free start day always adds 60 TFE, and the end day adds another 60 to its
                    ' own category when it is a Saturday, Sunday or free day.
                    temp_primes.p1TFE += 60
                    temp_primes.p1TNU += 480
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Then
                        temp_primes.p1TSA += 60
                    End If
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Then
                        temp_primes.p1TDI += 60
                    End If
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                        temp_primes.p1TFE += 60
                    End If

                End If

            Else
                'night portion 1
                If startMinute > nightMinutesStart Then
                    ' Before midnight, a start inside the night window is all night; otherwise the
                    ' full window from nightMinutesStart is night and the earlier part goes to the
                    ' start day's category. With 1320 and 360 as the bounds, Saturday 1200 to
                    ' Sunday 420 gives 120 + 360 TNU, 120 TSA and 60 TDI.
                    temp_primes.p1TNU += 1440 - startMinute
                Else
                    temp_primes.p1TNU += 1440 - nightMinutesStart

                    If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Then
                        temp_primes.p1TSA += nightMinutesStart - startMinute
                    End If
                    If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Then
                        temp_primes.p1TDI += nightMinutesStart - startMinute
                    End If
                    If daytypeExit = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                        temp_primes.p1TFE += nightMinutesStart - startMinute
                    End If
                End If

                'night portion 2
                If endMinute < nightMinutesEnd Then
                    ' After midnight, an end inside the night window is all night; otherwise the
                    ' whole window up to nightMinutesEnd is night and the rest goes to the end
                    ' day's category.
                    temp_primes.p1TNU += endMinute
                Else
                    temp_primes.p1TNU += nightMinutesEnd
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Then
                        temp_primes.p1TSA += endMinute - nightMinutesEnd
                    End If
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Then
                        temp_primes.p1TDI += endMinute - nightMinutesEnd
                    End If
                    If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                        temp_primes.p1TFE += endMinute - nightMinutesEnd
                    End If
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Fixed standby amounts by day type, each category count set to 1: every workday gives 480 cet
    ''' and 240 TNU, a Saturday 660 cet, 465 TSA and 240 TNU, and a Sunday the same with TDI. Any
    ''' other day type, free days included, returns an empty detail.
    ''' </summary>
    Public Sub getPrimesFor_Standby(ByVal queryDate As Date, ByRef temp_primes As clsPrimesDetail)

        'calculate all primes
        temp_primes = New clsPrimesDetail
        Select Case getDaytype(queryDate)

            Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                'CET: 8h
                temp_primes.cet += 480
                temp_primes.cet_count += 1

                'Night: 4h
                If queryDate.DayOfWeek = DayOfWeek.Friday Then
                    temp_primes.p1TNU += 240
                    temp_primes.p1TNU_count += 1
                Else
                    temp_primes.p1TNU += 240
                    temp_primes.p1TNU_count += 1
                End If

            Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                'CET: 11h
                temp_primes.cet += 660
                temp_primes.cet_count += 1
                'TSA: 7h45
                temp_primes.p1TSA += 465
                temp_primes.p1TSA_count += 1
                'night: 4h
                temp_primes.p1TNU += 240
                temp_primes.p1TNU_count += 1

            Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                'CET: 11h
                temp_primes.cet += 660
                temp_primes.cet_count += 1
                'TDI: 7h45
                temp_primes.p1TDI += 465
                temp_primes.p1TDI_count += 1
                'night: 4h
                temp_primes.p1TNU += 240
                temp_primes.p1TNU_count += 1


        End Select


    End Sub

    ''' <summary>
    ''' Computes night and weekend minutes for one planned shift from its start and end minutes,
    ''' where an end past 1440 runs into the next day. Standby shifts use getPrimesFor_Standby, an
    ''' empty shift type yields nothing, and cet stays zero for all other shifts.
    ''' </summary>
    Public Sub getPrimesFor_Shift(ByVal agentShift As clsAgentShift, ByRef temp_primes As clsPrimesDetail)

        'calculate all primes

        'Added first block to handle primes on shift change days. The shift manager works with days, not full days
        'When splitting 24h shifts, primes can be lost as the end part will receive the day type of the following day: On week-end, that means Tuesday instead of Saturday etc.

        Dim i As Integer
        Dim duration As Integer = 0
        Dim InsertText As String = ""

        Dim daytype1 As clsShiftPlanDay.dayTypeEnum = getDaytype(agentShift.shiftDate)
        Dim daytype2 As clsShiftPlanDay.dayTypeEnum = getDaytype(agentShift.shiftDate.AddDays(1))

        Dim weekDay1 As DayOfWeek = agentShift.shiftDate.DayOfWeek
        Dim weekDay2 As DayOfWeek = agentShift.shiftDate.AddDays(1).DayOfWeek

        temp_primes = New clsPrimesDetail

        If agentShift.shifttype = "STB" Then

            Dim temp_primes_Sby As New clsPrimesDetail
            getPrimesFor_Standby(agentShift.shiftDate, temp_primes_Sby)
            addPrimes(temp_primes, temp_primes_Sby)

        ElseIf agentShift.shifttype <> "" Then

            Dim startMinute As Integer = agentShift.getStartMin
            Dim endMinute As Integer = agentShift.getEndMin
            Dim localDuration As Integer = agentShift.getDuration(True)

            'works for shifts starting on current day, but checks if some part concerns the week-end.
            Dim foundPrimes As Boolean = False
            i = startMinute

            'Get primes for night hours day 1
            Dim d As Integer = Math.Min(nightMinutesEnd, If(endMinute > 1440, 1440, endMinute))
            ' Night minutes come from three windows: the start up to nightMinutesEnd,
            ' nightMinutesStart up to midnight, and the next day up to nightMinutesEnd, the end
            ' clipped at 1440 for the first two. With bounds 360 and 1320, a shift 1200 to 1860
            ' gives 0 + 120 + 360 TNU.
            If i < d Then
                duration = d - i
                temp_primes.p1TNU += duration
                foundPrimes = True
            End If

            'Get primes for night hours day 2
            i = Math.Max(nightMinutesStart, startMinute)
            d = If(endMinute > 1440, 1440, endMinute)
            If i < d Then
                duration = (d - i)
                temp_primes.p1TNU += duration
                foundPrimes = True
            End If

            If endMinute > 1440 Then
                duration = Math.Min(nightMinutesEnd, endMinute - 1440)
                temp_primes.p1TNU += duration
                foundPrimes = True
            End If

            ' The night count rises once per shift, however many of the three windows contributed.
            If foundPrimes Then
                temp_primes.p1TNU_count += 1
            End If

            'works if shifts (at least) starting the previous day
            If weekDay1 = DayOfWeek.Friday And endMinute > 1440 + nightMinutesEnd Then
                ' Only Friday and Saturday shifts book the part past nightMinutesEnd on the next
                ' day: TFE if that day is free, otherwise TSA after Friday and TDI after Saturday.
                ' With nightMinutesEnd 360, an end at 1920 books 120 minutes.
                duration = endMinute - (1440 + nightMinutesEnd)
                If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                    temp_primes.p1TFE += duration
                    temp_primes.p1TFE_count += 1
                Else
                    temp_primes.p1TSA += duration
                    temp_primes.p1TSA_count += 1
                End If
            End If
            If weekDay1 = DayOfWeek.Saturday And endMinute > 1440 + nightMinutesEnd Then
                duration = endMinute - (1440 + nightMinutesEnd)
                If daytype2 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                    temp_primes.p1TFE += duration
                    temp_primes.p1TFE_count += 1
                Else
                    temp_primes.p1TDI += duration
                    temp_primes.p1TDI_count += 1
                End If
            End If

            'Get other primes
            If daytype1 = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                'TFE: 05-22 (for saturday out of WE)
                i = Math.Max(nightMinutesEnd, startMinute)
                ' Day minutes run from the later of nightMinutesEnd and the start to the earlier
                ' of nightMinutesStart and the end clipped at 1440. A free start day books them as
                ' TFE even on a Saturday or Sunday; otherwise Saturday gives TSA, Sunday TDI, and
                ' other days none.
                d = Math.Min(nightMinutesStart, If(endMinute > 1440, 1440, endMinute))
                duration = (d - i)
                If duration > 0 Then
                    temp_primes.p1TFE += duration
                    temp_primes.p1TFE_count += 1
                End If

            Else
                If weekDay1 = DayOfWeek.Saturday Then
                    'TSA
                    i = Math.Max(nightMinutesEnd, startMinute)
                    d = Math.Min(nightMinutesStart, If(endMinute > 1440, 1440, endMinute))
                    duration = (d - i)
                    If duration > 0 Then
                        temp_primes.p1TSA += duration
                        temp_primes.p1TSA_count += 1
                    End If
                End If

                If weekDay1 = DayOfWeek.Sunday Then
                    'TDI
                    i = Math.Max(nightMinutesEnd, startMinute)
                    d = Math.Min(nightMinutesStart, If(endMinute > 1440, 1440, endMinute))
                    duration = (d - i)
                    If duration > 0 Then
                        temp_primes.p1TDI += duration
                        temp_primes.p1TDI_count += 1
                    End If
                End If
            End If

        End If

        ' The summary is written only when some category has minutes, so an empty shift type or a
        ' standby free day adds no text; values are minutes divided by 60, so 90 prints as 1.5 in
        ' the culture's decimal format.
        If temp_primes.p1TSA + temp_primes.p1TNU + temp_primes.p1TDI + temp_primes.p1TFE > 0 Then
            ' Weekday with Monday as first day returns 1 for Monday, so the index into WeekDay_Str
            ' runs from 0 for Monday to 6 for Sunday.
            temp_primes.detail &= "Date: " & WeekDay_Str(Weekday(agentShift.shiftDate, FirstDayOfWeek.Monday) - 1) & ", " & agentShift.shiftDate.ToString("dd.MM.yyyy") & " (Shift: " & agentShift.shifttype & "):"

            If temp_primes.cet > 0 Then temp_primes.detail &= " CET: " & (temp_primes.cet / 60)
            If temp_primes.p1TDI > 0 Then temp_primes.detail &= " TDI: " & (temp_primes.p1TDI / 60)
            If temp_primes.p1TFE > 0 Then temp_primes.detail &= " TFE: " & (temp_primes.p1TFE / 60)
            If temp_primes.p1TNU > 0 Then temp_primes.detail &= " TNU: " & (temp_primes.p1TNU / 60)
            If temp_primes.p1TSA > 0 Then temp_primes.detail &= " TSA: " & (temp_primes.p1TSA / 60)

            temp_primes.detail &= vbCrLf

        End If


    End Sub

    'add primes according to shift type
    Public Sub addPrimesFor_Shift(ByVal agentShift As clsAgentShift, Optional ByVal addEmpty As Boolean = False)

        ' With addEmpty the detail stays all zero and its text is not appended, yet the shift
        ' still takes a slot in primesList. Type "-" shifts are never listed, but when computed
        ' their minutes still reach the totals.
        Dim temp_Primes As New clsPrimesDetail
        If Not addEmpty Then
            'normal case
            getPrimesFor_Shift(agentShift, temp_Primes)
            detail &= temp_Primes.detail
        Else
            'Used to keep track of MAL and STB
        End If
        If agentShift.shifttype <> "-" Then
            primesList.Add(temp_Primes)
        End If

        ' Minutes and counts only accumulate here, so a shift passed in twice is counted twice.
        cet_tot += temp_Primes.cet
        p1TNU_tot += temp_Primes.p1TNU
        p1TSA_tot += temp_Primes.p1TSA
        p1TDI_tot += temp_Primes.p1TDI
        p1TFE_tot += temp_Primes.p1TFE

        cet_count += temp_Primes.cet_count
        p1TSA_count += temp_Primes.p1TSA_count
        p1TNU_count += temp_Primes.p1TNU_count
        p1TDI_count += temp_Primes.p1TDI_count
        p1TFE_count += temp_Primes.p1TFE_count


    End Sub


    ''' <summary>
    ''' Adds every minute and count field into basePrimes and appends the detail text, keeping
    ''' dinClockDurationCapped set once either side has it. cet_Capped, cet_Conge, comment, the
    ''' clock strings and the other flags are not carried over.
    ''' </summary>
    Public Sub addPrimes(ByRef basePrimes As clsPrimesDetail, ByVal addPrimes As clsPrimesDetail)

        With basePrimes
            .cet += addPrimes.cet
            .cet_count += addPrimes.cet_count
            .p1TDI += addPrimes.p1TDI
            .p1TDI_count += addPrimes.p1TDI_count
            .p1TFE += addPrimes.p1TFE
            .p1TFE_count += addPrimes.p1TFE_count
            .p1TSA += addPrimes.p1TSA
            .p1TSA_count += addPrimes.p1TSA_count
            .p1TNU += addPrimes.p1TNU
            .p1TNU_count += addPrimes.p1TNU_count
            .detail &= addPrimes.detail
        End With

        If addPrimes.dinClockDurationCapped Then
            basePrimes.dinClockDurationCapped = True
        End If

    End Sub

    ''' <summary>
    ''' Merges another object's totals, counts, detail text and shift list into this one; its
    ''' primesList entries are not added.
    ''' </summary>
    Public Sub addPrimes(new_Primes As clsPrimes)

        cet_tot += new_Primes.cet_tot
        cet_count += new_Primes.cet_count

        p1TSA_tot += new_Primes.p1TSA_tot
        p1TSA_count += new_Primes.p1TSA_count

        p1TNU_tot += new_Primes.p1TNU_tot
        p1TNU_count += new_Primes.p1TNU_count

        p1TDI_tot += new_Primes.p1TDI_tot
        p1TDI_count += new_Primes.p1TDI_count

        p1TFE_tot += new_Primes.p1TFE_tot
        p1TFE_count += new_Primes.p1TFE_count

        detail &= new_Primes.detail
        shiftList.addAgentShiftList(new_Primes.shiftList)

    End Sub

    ''' <summary>
    ''' Subtracts another object's totals and counts only; detail, shiftList and primesList stay as
    ''' they are, and values can go below zero.
    ''' </summary>
    Public Sub deductPrimes(new_Primes As clsPrimes)

        cet_tot -= new_Primes.cet_tot
        cet_count -= new_Primes.cet_count

        p1TSA_tot -= new_Primes.p1TSA_tot
        p1TSA_count -= new_Primes.p1TSA_count

        p1TNU_tot -= new_Primes.p1TNU_tot
        p1TNU_count -= new_Primes.p1TNU_count

        p1TDI_tot -= new_Primes.p1TDI_tot
        p1TDI_count -= new_Primes.p1TDI_count

        p1TFE_tot -= new_Primes.p1TFE_tot
        p1TFE_count -= new_Primes.p1TFE_count

    End Sub

    ''' <summary>
    ''' Scales the minute totals but not the counts. Each product is converted back to Integer with
    ''' halves rounded to even, so 45 × 0.5 gives 22 and 15 × 0.5 gives 8.
    ''' </summary>
    Public Sub modifyPrimes(multiplicator As Double)

        cet_tot *= multiplicator
        p1TSA_tot *= multiplicator
        p1TDI_tot *= multiplicator
        p1TNU_tot *= multiplicator
        p1TFE_tot *= multiplicator

    End Sub

    ''' <summary>
    ''' Shows each total in hours with two decimals, so a cet_tot of 90 shows as 1.50, with the
    ''' separator following the current culture.
    ''' </summary>
    Public Function getHoursDetails() As String

        Return " CET: " & (cet_tot / 60).ToString("0.00") &
                " 1TSA: " & (p1TSA_tot / 60).ToString("0.00") &
                " 1TDI: " & (p1TDI_tot / 60).ToString("0.00") &
                " 1TNU: " & (p1TNU_tot / 60).ToString("0.00") &
                " 1TFE: " & (p1TFE_tot / 60).ToString("0.00")

    End Function

    ''' <summary>
    ''' Result for one shift or clock span: minutes and counts per category, plus the flags and text
    ''' that getPrimes, getPrimesFor_DinClock and getPrimesFor_Shift fill in.
    ''' </summary>
    Public Class clsPrimesDetail

        Public Property cet As Integer = 0
        Public Property cet_count As Integer
        ''' <summary>
        ''' cet_Capped holds the minutes cut by the cetAddonMinutesLimit cap in getPrimes, and
        ''' cet_Conge the minutes added for "Con" office types with "CET" shifts, both kept apart
        ''' from cet.
        ''' </summary>
        Public Property cet_Capped As Integer = 0
        Public Property cet_Conge As Integer = 0

        Public Property agentSick As Boolean = False

        Public Property p1TSA As Integer = 0
        Public Property p1TSA_count As Integer = 0

        Public Property p1TNU As Integer = 0
        Public Property p1TNU_count As Integer = 0

        Public Property p1TDI As Integer = 0
        Public Property p1TDI_count As Integer = 0

        Public Property p1TFE As Integer = 0
        Public Property p1TFE_count As Integer = 0
        Public Property detail As String = ""
        Public Property description As String = ""

        Public Property dinClockString As String = ""
        Public Property highlightCell As Boolean = False
        Public Property dinClockShift As Boolean = False
        Public Property dinClockDataMissing As Boolean = False
        ''' <summary>
        ''' Set when an overnight clock span over 585 minutes was booked with fixed amounts;
        ''' addPrimes keeps it set in the sum.
        ''' </summary>
        Public Property dinClockDurationCapped As Boolean = False

        Public Property listIndex As Integer
        Public Property comment As String = ""

        Sub New()

        End Sub

        ''' <summary>
        ''' Copies every property of the source, so the new detail can be changed without affecting
        ''' the source's values.
        ''' </summary>
        Sub New(ByVal anotherclass As clsPrimesDetail)

            Me.cet = anotherclass.cet
            Me.cet_count = anotherclass.cet_count
            Me.cet_Capped = anotherclass.cet_Capped
            Me.cet_Conge = anotherclass.cet_Conge
            Me.agentSick = anotherclass.agentSick

            Me.p1TSA = anotherclass.p1TSA
            Me.p1TSA_count = anotherclass.p1TSA_count

            Me.p1TNU = anotherclass.p1TNU
            Me.p1TNU_count = anotherclass.p1TNU_count

            Me.p1TDI = anotherclass.p1TDI
            Me.p1TDI_count = anotherclass.p1TDI_count

            Me.p1TFE = anotherclass.p1TFE
            Me.p1TFE_count = anotherclass.p1TFE_count

            Me.detail = anotherclass.detail
            Me.description = anotherclass.description
            Me.dinClockString = anotherclass.dinClockString
            Me.highlightCell = anotherclass.highlightCell
            Me.dinClockShift = anotherclass.dinClockShift
            Me.comment = anotherclass.comment
            Me.dinClockDataMissing = anotherclass.dinClockDataMissing
            Me.dinClockDurationCapped = anotherclass.dinClockDurationCapped
            Me.listIndex = anotherclass.listIndex

        End Sub

    End Class

End Class
