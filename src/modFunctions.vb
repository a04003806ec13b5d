''' <summary>
''' Shared helper routines for a shift-planning application that work on global state: the list of
''' complete shift plans (myShiftPlans), the settings object mysett with its agents, office types,
''' shift types and daily requirements, and the conge, extra-solde, meeting and special-occurrence
''' lists. Lookups walk from complete plan to sub-plans, days and agent shifts, match by
''' abbreviation or date, and return -1, "?" or Nothing when nothing matches. Hours are computed in
''' three steps: readAgentSoldes seeds an agent's fields, calculateAgentHours fills the counters,
''' and updateAgentSoldes writes the new soldes and passes them on recursively to dependent plans.
''' The conge and special-occurrence routines rewrite a plan's shifts, then recalculate and
''' redisplay every agent.
''' </summary>
Module modFunctions

    'checks if the exe is being ran a second time(started from a running exe)
    Public Function EXERunning() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Clears the toBeKilled flag on every agent shift in every sub-plan of every complete shift
    ''' plan. Shifts that are already False are left as they are, so a second call changes nothing.
    ''' </summary>
    Public Sub unKillAllShifts()
        For sp As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(sp).shiftplans
                For csp As Integer = 0 To .shiftPlans.Count - 1
                    With .shiftPlans(csp)
                        For d As Integer = 0 To .days.days.Count - 1
                            With .days.days(d)
                                For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                    With .agentShifts.agentshifts(ash)
                                        If .toBeKilled Then .toBeKilled = False
                                    End With
                                Next
                            End With
                        Next
                    End With
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' Compares two agent shifts field by field and returns False at the first field that differs.
    ''' Only the thirteen fields checked here count, so any other member of clsAgentShift, such as
    ''' specialOccurrenceLink or agentMeetingRewardMinutes, can differ while the result is still
    ''' True.
    ''' </summary>
    Public Function areAgenShiftsEqual(ByRef agentshift1 As clsAgentShift, ByRef agentshift2 As clsAgentShift) As Boolean
        If agentshift1.shiftDate <> agentshift2.shiftDate Then Return False
        If agentshift1.agentAbbr <> agentshift2.agentAbbr Then Return False
        If agentshift1.officetype <> agentshift2.officetype Then Return False
        If agentshift1.shifttype <> agentshift2.shifttype Then Return False
        If agentshift1.isWish <> agentshift2.isWish Then Return False
        If agentshift1.isMal <> agentshift2.isMal Then Return False
        If agentshift1.isTrainee <> agentshift2.isTrainee Then Return False
        If agentshift1.isStandby <> agentshift2.isStandby Then Return False
        If agentshift1.isTeleTravail <> agentshift2.isTeleTravail Then Return False
        If agentshift1.isBureau <> agentshift2.isBureau Then Return False
        If agentshift1.unknownShift <> agentshift2.unknownShift Then Return False
        If agentshift1.comment <> agentshift2.comment Then Return False
        If agentshift1.isAttention <> agentshift2.isAttention Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Compares two lists in order: lists of equal length are compared pairwise at the same index
    ''' with areAgenShiftsEqual, so the same shifts in a different order count as different. Two
    ''' empty lists are equal.
    ''' </summary>
    Public Function areAgentShiftListsEqual(ByRef agentshiftlist1 As List(Of clsAgentShift), ByRef agentshiftlist2 As List(Of clsAgentShift)) As Boolean
        If agentshiftlist1.Count <> agentshiftlist2.Count Then Return False
        For c As Integer = 0 To agentshiftlist1.Count - 1
            If Not areAgenShiftsEqual(agentshiftlist1(c), agentshiftlist2(c)) Then Return False
        Next
        Return True
    End Function

    'returns the index of an agent
    Public Function getAgentIndex(ByVal agentlist As clsAgentList, ByVal abbreviation As String) As Integer
        ' Linear scan that returns the first agent whose abbreviation matches exactly, or -1.
        ' Callers index the mysett lists with the result, so they must check for -1 first.
        For a As Integer = 0 To agentlist.agents.Count - 1
            If agentlist.agents(a).abbreviation = abbreviation Then Return a
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Same first-match scan over the shift type list; returns -1 when no abbreviation matches.
    ''' </summary>
    Public Function getShiftTypeIndex(ByVal shifttypelist As clsShiftTypeList, ByVal abbreviation As String) As Integer
        For a As Integer = 0 To shifttypelist.shifttype.Count - 1
            If shifttypelist.shifttype(a).abbreviation = abbreviation Then Return a
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Same first-match scan over the office type list; returns -1 when the office is absent.
    ''' getAgentShiftDisplay passes this result straight into getShiftDisplay, so an unknown office
    ''' there raises an index error, which its Try block logs.
    ''' </summary>
    Public Function getOfficeTypeIndex(ByVal officetypelist As clsOfficeTypeList, ByVal abbreviation As String) As Integer
        For a As Integer = 0 To officetypelist.officetype.Count - 1
            If officetypelist.officetype(a).abbreviation = abbreviation Then Return a
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Looks up both indexes directly with no range check, so an out-of-range office or shift index
    ''' throws instead of returning a placeholder.
    ''' </summary>
    Public Function getShiftDisplay(ByVal officeTypeList As clsOfficeTypeList, ByVal officeIndex As Integer, ByVal officeshiftIndex As Integer) As String
        Dim s As String = officeTypeList.officetype(officeIndex).possibleShiftTypes.possibleShiftTypes(officeshiftIndex).displayed
        Return s
    End Function

    ''' <summary>
    ''' Finds the office's possible shift type whose name equals the shift abbreviation and returns
    ''' its printed text when isPrinted is set, otherwise its displayed text. When the office has no
    ''' such shift type the caller gets "?", which getAgentShiftDisplay then shows as the cell text.
    ''' </summary>
    Public Function getShiftDisplay(ByVal officeTypeList As clsOfficeTypeList, ByVal officeIndex As Integer, ByVal shiftabbr As String, Optional ByVal isPrinted As Boolean = False) As String
        With officeTypeList.officetype(officeIndex).possibleShiftTypes
            For a As Integer = 0 To .possibleShiftTypes.Count - 1
                With .possibleShiftTypes(a)
                    If .name = shiftabbr Then
                        If isPrinted Then Return .printed Else Return .displayed
                    End If
                End With
            Next
        End With
        Return "?"
    End Function

    ''' <summary>
    ''' Returns the back colour configured for the shift within this office type, or White when the
    ''' office does not list the shift. It pairs with getShiftDisplayForeColor, whose fallback is
    ''' Black, so an unlisted shift is drawn black on white.
    ''' </summary>
    Public Function getShiftDisplayBackColor(ByVal officeTypeList As clsOfficeTypeList, ByVal officeIndex As Integer, ByVal shiftabbr As String) As color
        With officeTypeList.officetype(officeIndex).possibleShiftTypes
            For a As Integer = 0 To .possibleShiftTypes.Count - 1
                With .possibleShiftTypes(a)
                    If .name = shiftabbr Then Return .backColor
                End With
            Next
        End With
        Return Color.White
    End Function

    ''' <summary>
    ''' Fore-colour counterpart of getShiftDisplayBackColor; returns Black when the office lists no
    ''' shift type with this name.
    ''' </summary>
    Public Function getShiftDisplayForeColor(ByVal officeTypeList As clsOfficeTypeList, ByVal officeIndex As Integer, ByVal shiftabbr As String) As color
        With officeTypeList.officetype(officeIndex).possibleShiftTypes
            For a As Integer = 0 To .possibleShiftTypes.Count - 1
                With .possibleShiftTypes(a)
                    If .name = shiftabbr Then Return .foreColor
                End With
            Next
        End With
        Return Color.Black
    End Function

    ''' <summary>
    ''' Builds "office name; shift name" from the settings lists; for example, an office named X and
    ''' a shift named Y give "X; Y". If either abbreviation is unknown the result is the empty
    ''' string, never a partial text.
    ''' </summary>
    Public Function getAgentShiftLongDisplay(ByVal ash As clsAgentShift) As String
        Dim s As String = ""
        Dim indexOT As Integer = mysett.officetypes.getOfficeTypeIndex(ash.officetype)
        Dim indexST As Integer = mysett.shifttypes.getShiftTypeIndex(ash.shifttype)
        If indexOT <> -1 And indexST <> -1 Then
            s = mysett.officetypes.officetype(indexOT).name & "; " & mysett.shifttypes.shifttype(indexST).name
        End If
        Return s
    End Function

    ''' <summary>
    ''' Working wishes are open from October through December, judged by the system clock, and at
    ''' any time for a master user.
    ''' </summary>
    Public Function isWorkingWishesAvailable() As Boolean
        Return (Date.Now.Month >= 10) Or isMasterUser
    End Function

    Public Sub calculateAgentYearlyDeltas(ByVal queryYear As Integer)

    End Sub

    ''' <summary>
    ''' Finds the complete shift plan whose validityStart equals the date exactly, time of day
    ''' included. Any other date inside the plan gives -1.
    ''' </summary>
    Private Function getShiftPlanIndex(ByVal queryDate As Date) As Integer
        For csp As Integer = 0 To myShiftPlans.Count - 1
            If myShiftPlans(csp).validityStart = queryDate Then Return csp
        Next
        Return -1
    End Function

    'Returns the agentshifts of the agent queryAgentAbbr in the day queryDate from the final shift plan
    Public Function getAgentShifts(ByVal queryDate As Date, Optional ByVal queryAgentAbbr As String = "", Optional ByVal onlyDinClockShifts As Boolean = False) As List(Of clsAgentShift)
        ' Collects one agent's shifts on one date from every complete plan whose validity contains
        ' the date. Within a plan, only the sub-plans whose shiftPlanType equals the plan's state
        ' are read, and plans in the undefined state are skipped. The day is taken as
        ' days(queryDate.Day - 1), so each sub-plan's day list must start on day 1 of the month.
        ' The abbreviation match is exact: the default empty abbreviation only matches shifts
        ' stored with an empty abbreviation. With onlyDinClockShifts set, shifts whose
        ' isDinClockShift is False are dropped.
        Dim agentshifts As New List(Of clsAgentShift)
        For csp As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(csp)
                If isdayInPeriod(queryDate, .validityStart, .validityEnd) Then
                    If .state <> clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef Then
                        For shPl As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                            If .shiftplans.shiftPlans(shPl).shiftPlanType = .state Then
                                With .shiftplans.shiftPlans(shPl)
                                    With .days.days(queryDate.Day - 1)
                                        For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                            If .agentshifts.agentshifts(ash).agentAbbr = queryAgentAbbr Then
                                                If Not onlyDinClockShifts Then
                                                    agentshifts.Add(.agentshifts.agentshifts(ash))
                                                Else
                                                    If .agentshifts.agentshifts(ash).isDinClockShift Then
                                                        agentshifts.Add(.agentshifts.agentshifts(ash))
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End With
                                End With
                            End If
                        Next
                    End If
                End If
            End With
        Next

        Return agentshifts
    End Function

    ''' <summary>
    ''' Returns the night shifts of agents whose abbreviation matches a VB Like pattern within the
    ''' date range. Shifts come from every plan overlapping the range, and from those sub-plans
    ''' whose type equals the plan's state. The default pattern "*" matches every agent, and a
    ''' pattern such as "A*" matches by prefix. Each result is a new clsAgentShift built from the
    ''' stored shift.
    ''' </summary>
    Public Function getAgentNightShifts(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal queryAgentAbbr As String = "*") As List(Of clsAgentShift)
        Dim agentshifts As New List(Of clsAgentShift)
        For csp As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(csp)
                If doPeriodsInterfere(startDate, endDate, .validityStart, .validityEnd) Then
                    If .state <> clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef Then
                        For shPl As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                            If .shiftplans.shiftPlans(shPl).shiftPlanType = .state Then
                                With .shiftplans.shiftPlans(shPl)
                                    For d As Integer = 0 To .days.days.Count - 1
                                        If isdayInPeriod(.days.days(d).validity, startDate, endDate) Then
                                            With .days.days(d)
                                                For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                                    If .agentshifts.agentshifts(ash).agentAbbr Like queryAgentAbbr Then
                                                        Dim stIndex As Integer = mysett.shifttypes.getShiftTypeIndex(.agentshifts.agentshifts(ash).shifttype)
                                                        ' A shift counts as a night shift when its
                                                        ' configured type ends after minute 1440, that is,
                                                        ' past midnight; a type ending at 1860 ends at 07:00
                                                        ' the next day. Shift types missing from the
                                                        ' settings give -1 and are skipped.
                                                        If stIndex <> -1 AndAlso mysett.shifttypes.shifttype(stIndex).endMin > 1440 Then
                                                            agentshifts.Add(New clsAgentShift(.agentshifts.agentshifts(ash)))
                                                        End If
                                                    End If
                                                Next
                                            End With
                                        End If
                                    Next
                                End With
                            End If
                        Next
                    End If
                End If
            End With
        Next

        Return agentshifts
    End Function

    ''' <summary>
    ''' Builds one flag per weekend for the agent. The scan starts at the first Friday on or after
    ''' startdate and moves a week at a time while that Friday is not after endDate. A weekend
    ''' scores 1 when a Friday shift runs into Saturday or when any Saturday or Sunday shift has a
    ''' positive duration; otherwise it scores 0. For example, a start on a Wednesday first moves
    ''' forward two days to Friday. countArrayBlocks takes this 0/1 list as input.
    ''' </summary>
    Public Function getWeekend_Integer_ArrayforAgent(ByVal agentAbbr As String, ByVal startdate As Date, ByVal endDate As Date) As List(Of Integer)
        Dim l As New List(Of Integer)
        Dim tempdate As Date = startdate

        Dim totalWeekends As Integer = 0

        ' DateDiff counts whole days from startdate to endDate, so a negative value means the
        ' range is reversed and the empty list is returned.
        If DateDiff(DateInterval.Day, startdate, endDate) < 0 Then Return l

        ' Moves forward to a Friday. If startdate is already a Friday it stays put, and at most
        ' six days are added.
        Do Until tempdate.DayOfWeek = DayOfWeek.Friday
            tempdate = tempdate.AddDays(1)
        Loop

        Do Until tempdate > endDate
            Dim hasWorkedNightShiftWeekdayBefore As Boolean = False
            Dim agSh As List(Of clsAgentShift) = getAgentShifts(tempdate, agentAbbr)
            Dim agShSat As List(Of clsAgentShift) = getAgentShifts(tempdate.AddDays(1), agentAbbr)
            ' Saturday and Sunday shifts go into one list, because both days are judged by the
            ' same duration test below.
            agShSat.AddRange(getAgentShifts(tempdate.AddDays(2), agentAbbr))

            For ash1 As Integer = 0 To agSh.Count - 1
                ' A getEndMin above 1440 means the Friday shift runs past midnight into Saturday,
                ' which already marks the weekend.
                If agSh(ash1).getEndMin > 24 * 60 Then hasWorkedNightShiftWeekdayBefore = True
            Next

            ' The Saturday and Sunday check is only needed when the Friday shift has not already
            ' marked the weekend as worked.
            If Not hasWorkedNightShiftWeekdayBefore Then
                For ash2 As Integer = 0 To agShSat.Count - 1
                    ' Any Saturday or Sunday shift with a positive duration marks the weekend as
                    ' worked; shifts of zero length do not.
                    If agShSat(ash2).getDuration(True) > 0 Then hasWorkedNightShiftWeekdayBefore = True
                Next
            End If

            If hasWorkedNightShiftWeekdayBefore Then
                l.Add(1)
            Else
                l.Add(0)
            End If
            ' Moves exactly one week, which keeps tempdate on Fridays, so each pass of the loop
            ' covers one weekend.
            tempdate = tempdate.AddDays(7)
            totalWeekends += 1
        Loop

        Return l
    End Function

    ''' <summary>
    ''' Runs the same weekend scan as getWeekend_Integer_ArrayforAgent, but each entry is a date
    ''' formatted dd.MM.yyyy followed by " work" or " ----". The result lines up entry for entry
    ''' with the integer version.
    ''' </summary>
    Public Function getWeekend_DateString_ArrayforAgent(ByVal agentAbbr As String, ByVal startdate As Date, ByVal endDate As Date) As List(Of String)
        Dim l As New List(Of String)
        Dim tempdate As Date = startdate

        Dim totalWeekends As Integer = 0

        If DateDiff(DateInterval.Day, startdate, endDate) < 0 Then Return l

        Do Until tempdate.DayOfWeek = DayOfWeek.Friday
            tempdate = tempdate.AddDays(1)
        Loop

        Do Until tempdate > endDate
            Dim hasWorkedNightShiftWeekdayBefore As Boolean = False
            Dim agSh As List(Of clsAgentShift) = getAgentShifts(tempdate, agentAbbr)
            Dim agShSat As List(Of clsAgentShift) = getAgentShifts(tempdate.AddDays(1), agentAbbr)
            agShSat.AddRange(getAgentShifts(tempdate.AddDays(2), agentAbbr))

            For ash1 As Integer = 0 To agSh.Count - 1
                If agSh(ash1).getEndMin > 24 * 60 Then hasWorkedNightShiftWeekdayBefore = True
            Next

            If Not hasWorkedNightShiftWeekdayBefore Then
                For ash2 As Integer = 0 To agShSat.Count - 1
                    If agShSat(ash2).getDuration(True) > 0 Then hasWorkedNightShiftWeekdayBefore = True
                Next
            End If

            If hasWorkedNightShiftWeekdayBefore Then
                ' The label uses the Saturday (Friday plus one day), not the Friday the loop is
                ' standing on.
                l.Add(tempdate.AddDays(1).ToString("dd.MM.yyyy") & " work")
            Else
                l.Add(tempdate.AddDays(1).ToString("dd.MM.yyyy") & " ----")
            End If
            tempdate = tempdate.AddDays(7)
            totalWeekends += 1
        Loop

        Return l
    End Function

    ''' <summary>
    ''' Marks each position where a run of at least minBlock consecutive 1s has been reached.
    ''' Position a is 1 only when inList(a) and the minBlock-1 entries before it are all 1. Example:
    ''' with minBlock 3, the input 1,1,1,0,1 gives 0,0,1,0,0, because position 4 sees the 0 at
    ''' position 3. A run of four 1s gives 1s at both its third and fourth positions.
    ''' </summary>
    Public Function countArrayBlocks(ByVal inList As List(Of Integer), ByVal minBlock As Integer) As List(Of Integer)
        Dim newList As New List(Of Integer)
        ' The leading zeros keep each output index aligned with its input index, since no full
        ' window fits before position minBlock-1. With minBlock 1 this loop adds nothing, and
        ' every 1 maps straight to 1.
        For a As Integer = 0 To minBlock - 2
            newList.Add(0)
        Next
        For a As Integer = minBlock - 1 To inList.Count - 1
            If inList(a) = 1 Then
                Dim blockFound As Boolean = True
                For b As Integer = a - (minBlock - 1) To a - 1
                    If inList(b) = 0 Then blockFound = False
                Next
                If blockFound Then
                    newList.Add(1)
                Else
                    newList.Add(0)
                End If
            Else
                newList.Add(0)
            End If
        Next

        Return newList
    End Function

    ''' <summary>
    ''' Sums the agent's worked minutes from startDate through endDate inclusive. Shifts on the day
    ''' before startDate contribute only their part after midnight, getEndMin minus 1440; a shift
    ''' ending at minute 1800 adds 360. Every shift on a day inside the range then adds its full
    ''' getDuration(True).
    ''' </summary>
    Public Function getWorkedMinutesWithinPeriod(ByVal agentAbbr As String, ByVal startDate As Date, ByVal endDate As Date) As Integer
        Dim ashList As New List(Of clsAgentShift)
        Dim totalPeriodDays As Long = DateDiff(DateInterval.Day, startDate, endDate)
        Dim totalWorkingMinutes As Integer = 0

        Dim stIndex As Integer
        Dim ashList_2 As New List(Of clsAgentShift)


        ' The previous day is fetched separately because its night shifts spill into the first day
        ' of the range.
        ashList = getAgentShifts(startDate.AddDays(-1), agentAbbr)

        ' The bound is inclusive, so a one-day range (start equal to end) still reads that day.
        For a As Long = 0 To totalPeriodDays
            ashList_2.AddRange(getAgentShifts(startDate.AddDays(a), agentAbbr))
        Next

        For a As Integer = 0 To ashList.Count - 1
            'shift on the working day before
            stIndex = mysett.shifttypes.getShiftTypeIndex(ashList(a).shifttype)

            ' Only the part of the previous day's shifts after midnight falls within the range.
            If ashList(a).getEndMin > 24 * 60 Then
                totalWorkingMinutes += ashList(a).getEndMin - (24 * 60)
            End If
        Next

        For b As Integer = 0 To ashList_2.Count - 1
            stIndex = mysett.shifttypes.getShiftTypeIndex(ashList_2(b).shifttype)
            totalWorkingMinutes += ashList_2(b).getDuration(True)
        Next

        Return totalWorkingMinutes
    End Function

    ''' <summary>
    ''' Returns the rest time in minutes between the latest-ending shift the agent had the day
    ''' before and the earliest-starting shift on queryDay. Example: yesterday ends at minute 1320
    ''' (22:00) and today starts at 360 (06:00), so 360 + 1440 − 1320 = 480. With no shift yesterday
    ''' the end counts as 0; with no shift today the start stays at 9999, which gives a very large
    ''' value. Every shift type involved must exist in the settings, because its index is used
    ''' without a -1 check.
    ''' </summary>
    Public Function getRestMinutesBeforeShift(ByVal agentabbr As String, ByVal queryDay As Date) As Integer
        Dim totalrestminutes As Integer = 0
        Dim agshiyest As List(Of clsAgentShift) = getAgentShifts(queryDay.AddDays(-1), agentabbr)
        Dim agshiftoday As List(Of clsAgentShift) = getAgentShifts(queryDay, agentabbr)
        Dim endMinShiftBefore As Integer
        Dim startMinShiftNow As Integer
        Dim stIndex As Integer

        endMinShiftBefore = 0
        startMinShiftNow = 9999

        For ash As Integer = 0 To agshiyest.Count - 1
            stIndex = mysett.shifttypes.getShiftTypeIndex(agshiyest(ash).shifttype)
            If mysett.shifttypes.shifttype(stIndex).endMin > endMinShiftBefore Then endMinShiftBefore = mysett.shifttypes.shifttype(stIndex).endMin
        Next

        For ash As Integer = 0 To agshiftoday.Count - 1
            stIndex = mysett.shifttypes.getShiftTypeIndex(agshiftoday(ash).shifttype)
            If mysett.shifttypes.shifttype(stIndex).startMin < startMinShiftNow Then startMinShiftNow = mysett.shifttypes.shifttype(stIndex).startMin
        Next

        ' Moves today's start onto yesterday's clock, where minute 1440 is midnight, so a
        ' previous-day shift type that ends after 1440 compares correctly.
        startMinShiftNow += 24 * 60

        Return startMinShiftNow - endMinShiftBefore

    End Function

    ''' <summary>
    ''' Parses "H:MM", "HH:MM" or any text containing "h", such as "7h30", into minutes since
    ''' midnight; "0" is a shortcut for 0. Example: "7h30" splits at position 2 into "7" and "30",
    ''' giving 420 + 30 = 450, and "12:45" gives 765. A result of -1 means the text failed the
    ''' pattern check or a part was not numeric; for example, "h30" has an empty hour part.
    ''' </summary>
    Public Function getMinutesFromTime(ByVal intime As String) As Integer
        If intime = "0" Then Return 0

        Dim HDposition As Integer
        Dim startValue As String = Trim(intime)

        'option: the time is entered as:
        '##:## or #h## entered; transformed to the same value

        'checks for the time format
        If Not startValue Like "##:##" And Not startValue Like "#:##" And Not startValue Like "*h*" Then
            'Format Problem
            Return -1
        End If

        ' Finds the position of the separator. When the text contains both ":" and "h", the "h"
        ' test runs second and wins.
        If startValue Like "*:*" Then HDposition = InStr(intime, ":")
        If intime Like "*h*" Then HDposition = InStr(intime, "h")

        ' Everything before the separator is the hour part and everything after it the minutes.
        ' Minutes are not range-checked, so "1:75" yields 135.
        Dim hourPart As String = Mid(intime, 1, HDposition - 1)
        Dim minutePart As String = Mid(intime, HDposition + 1)
        If Not IsNumeric(hourPart) OrElse Not IsNumeric(minutePart) Then Return -1

        Dim Minutes As Integer = CInt(hourPart) * 60 + CInt(minutePart)

        Return Minutes
    End Function

    ''' <summary>
    ''' Lists one agent's conge days in a year, split at today. Days from January 1 up to today come
    ''' from the shift plans: every shift of the agent with office "Con", shift "C" and no sick flag
    ''' adds its date. Days after today come from the non-CET entries of the conge list, expanded to
    ''' workdays and half free days by getDatesFromPeriod. Dates are not de-duplicated, and
    ''' getAgentCongeLeftHours counts each entry as 8 hours.
    ''' </summary>
    Public Function getAgentCongeDays(ByVal agentAbbr As String, ByVal inYear As Integer) As List(Of Date)
        Dim days As New List(Of Date)
        Dim startDate As Date = New Date(inYear, 1, 1)
        ' Today's date, without time, is the border between days read from the plans and days read
        ' from the conge list.
        Dim endDate As Date = Now.Date
        Dim spStartDate As Date
        Dim yearEndDate As Date = New Date(inYear, 12, 31)
        Dim newCet As Integer
        Dim dayType As clsShiftPlanDay.dayTypeEnum

        'loops through shiftplans
        For csp As Integer = 0 To myShiftPlans.Count - 1
            If doPeriodsInterfere(startDate, endDate, myShiftPlans(csp).validityStart, myShiftPlans(csp).validityEnd) Then
                'to avoid extremely long sentences
                With myShiftPlans(csp).shiftplans
                    If .shiftPlans.Count > 0 Then
                        ' Only the last sub-plan of each complete plan is read here, unlike
                        ' getAgentShifts, which reads the sub-plans whose type matches the plan's
                        ' state.
                        With .shiftPlans(.shiftPlans.Count - 1).days
                            For d As Integer = 0 To .days.Count - 1
                                With .days(d).agentshifts
                                    For ash As Integer = 0 To .agentshifts.Count - 1
                                        With .agentshifts(ash)
                                            'checks if the day is valid before adding
                                            If isdayInPeriod(.shiftDate, startDate, endDate) Then
                                                If .agentAbbr = agentAbbr And .officetype = "Con" And .shifttype = "C" And Not .isMal Then
                                                    days.Add(.shiftDate)
                                                End If
                                            End If

                                        End With
                                    Next
                                End With
                            Next
                        End With
                    End If
                End With
            End If
        Next

        'checks for lookup in the congelist for the present agent
        For c As Integer = 0 To myCongeList.conges.conge.Count - 1
            With myCongeList.conges.conge(c)
                If Not .isCetConge Then
                    If doPeriodsInterfere(startDate, yearEndDate, .startDate, .endDate) Then
                        'the conge is valid
                        'entry for the agent loop
                        If .agent = agentAbbr Then

                            ' Only conges that run past tomorrow contribute, because earlier days
                            ' are already covered by the plans above.
                            If .endDate > (endDate.AddDays(1)) Then
                                spStartDate = .startDate
                                ' The start moves to tomorrow when tomorrow falls inside the
                                ' conge, and to January 1 when the conge began in an earlier year;
                                ' the end is capped at December 31. Example: a conge that began
                                ' three days ago and ends ten days from now contributes the
                                ' workdays from tomorrow to its end.
                                If isdayInPeriod(endDate.AddDays(1), .startDate, .endDate) Then spStartDate = endDate.AddDays(1)
                                If spStartDate < startDate Then spStartDate = startDate
                                days.AddRange(getDatesFromPeriod(spStartDate, If(.endDate > yearEndDate, yearEndDate, .endDate), True))
                            End If
                        End If
                    End If
                End If
            End With
        Next

        Return days
    End Function

    ''' <summary>
    ''' Remaining conge hours for the year: the agent's adjusted yearly conge hours from
    ''' getAgentCongeHours, plus 8 hours per date from getCongeCCDates, minus 8 hours per conge day
    ''' from getAgentCongeDays. Example: 160 adjusted hours, 2 such dates and 10 conge days give 160
    ''' + 16 − 80 = 96. For an unknown agent getAgentCongeHours returns -1, which enters the sum
    ''' unchanged.
    ''' </summary>
    Public Function getAgentCongeLeftHours(ByVal agentAbbr As String, ByVal inYear As Integer) As Integer

        'returns the left conge hours in a given year

        Dim leftHours As Integer
        Dim totalHours As Integer
        Dim finishedHours As Integer
        Dim CET As List(Of DateTime)

        'total hours
        leftHours = getAgentCongeHours(agentAbbr, inYear)
        'cc friday count
        totalHours = getCongeCCDates(inYear).Count
        leftHours = leftHours + totalHours * 8
        'count of finished hours
        CET = getAgentCongeDays(agentAbbr, inYear)
        finishedHours = CET.Count * 8
        leftHours -= finishedHours
        Return leftHours
    End Function

    ''' <summary>
    ''' Collects the endpoints of each period that fall inside the other, in the order start 1,
    ''' start 2, end 1, end 2. For days 1–10 and 5–20 the result is day 5 and day 10, the bounds of
    ''' the overlap; disjoint periods give an empty list. Identical periods give four entries, so
    ''' callers should read the bounds from the values rather than expect exactly two.
    ''' </summary>
    Public Function getOverlapInterval(ByVal period_1_Start As Date, ByVal period_1_end As Date, ByVal period_2_start As Date, ByVal period_2_end As Date) As List(Of Date)
        Dim l As New List(Of Date)

        'period 1 start
        If isdayInPeriod(period_1_Start, period_2_start, period_2_end) Then l.Add(period_1_Start)
        'period 2 start
        If isdayInPeriod(period_2_start, period_1_Start, period_1_end) Then l.Add(period_2_start)
        'period 1 end
        If isdayInPeriod(period_1_end, period_2_start, period_2_end) Then l.Add(period_1_end)
        'period 2 end
        If isdayInPeriod(period_2_end, period_1_Start, period_1_end) Then l.Add(period_2_end)

        If l.Count > 0 Then
        End If

        Return l

    End Function

    ''' <summary>
    ''' Counts the days from start through end inclusive whose getDaytype is a full workday. Half
    ''' free days and weekends are not counted, and a reversed range gives 0 because the loop bound
    ''' is negative.
    ''' </summary>
    Public Function countIntervalWorkDays(ByVal period_1_Start As Date, ByVal period_1_end As Date) As Integer

        Dim workdays As Integer = 0
        Dim totalDays As Integer = DateDiff(DateInterval.Day, period_1_Start, period_1_end)

        For workday As Integer = 0 To totalDays
            If getDaytype(DateAdd(DateInterval.Day, workday, period_1_Start)) = clsShiftPlanDay.dayTypeEnum.dayType_Workday Then workdays += 1
        Next

        Return workdays

    End Function

#Region "gui related"

    'searches for node by key, returns the index
    Public Function getTreeViewNodeIndex(ByRef tv As TreeView, ByVal nodeKey As String) As Integer
        ' Searches only the top-level nodes, by their Name key, and returns the first index found
        ' or -1; child nodes are not searched.
        For l As Integer = 0 To tv.Nodes.Count - 1
            If tv.Nodes(l).Name = nodeKey Then Return l
        Next
        Return -1
    End Function


#End Region

    ''' <summary>
    ''' checks if the agent is avaible on the day inputted
    ''' </summary>
    Public Function isAgentAvailable(ByVal querydate As Date, ByVal agentIndex As Integer) As Boolean
        ' An agent is available on a date unless one of four checks marks them away: they are not
        ' active on that date, the conge list holds a valid conge for them, their shift in the
        ' last sub-plan (found by getAgentShift) has office "Con", or a special occurrence applies
        ' to them on that date. The primes routines use this to decide who receives a day's
        ' primes. agentIndex indexes mysett.agents directly and must be valid.
        If mysett.agents.agents(agentIndex).abbreviation = "AGX" Then
        End If
        Dim awayAusScheidung As Boolean
        Dim awayAusConge As Boolean
        Dim awayFromWork As Boolean

        awayAusScheidung = Not mysett.agents.agents(agentIndex).isAgentActive(querydate)
        awayAusConge = myCongeList.conges.hasUserValidCongeForDay(mysett.agents.agents(agentIndex).abbreviation, querydate)
        Dim ashdummy As clsAgentShift = getAgentShift(mysett.agents.agents(agentIndex).abbreviation, querydate)
        ' Having no shift stored for the day counts as present as far as the plan is concerned;
        ' the other checks still apply.
        If IsNothing(ashdummy) Then
            awayFromWork = False
        Else
            awayFromWork = (ashdummy.officetype = "Con")
        End If
        Dim isTraineeAgent As Boolean = mysett.agents.agents(agentIndex).isAgentTrainee(querydate)
        Dim awayFromSpecialOccurrence As Boolean = mySpecialOccurrences.getAgentSpecialOccurrenceIndex(mysett.agents.agents(agentIndex).abbreviation, querydate) <> -1

        Return Not (awayAusScheidung Or awayAusConge Or awayFromWork Or awayFromSpecialOccurrence)
    End Function

    ''' <summary>
    ''' True when the agent's shift on the date, read from the last sub-plan by getAgentShift, has
    ''' one of the four abbreviations N, DN, N+ or DN+; no shift gives False. Unlike
    ''' getAgentNightShifts, this test looks at the abbreviation, not at the shift type's end
    ''' minute.
    ''' </summary>
    Public Function hadAgentNightShift(ByVal querydate As Date, ByVal agentabbr As String) As Boolean
        Dim agshift As clsAgentShift = getAgentShift(agentabbr, querydate)
        If IsNothing(agshift) Then Return False
        If agshift.shifttype = "N" Or agshift.shifttype = "DN" Or agshift.shifttype = "N+" Or agshift.shifttype = "DN+" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds two points component by component; for example, (10,5) and (3,-2) give (13,3).
    ''' </summary>
    Public Function addPoints(ByVal p1 As Point, ByVal p2 As Point) As Point
        addPoints = New Point(p1.X + p2.X, p1.Y + p2.Y)
    End Function

    'Returns a system.DayOfWeek from an Integer(Monday=1...Sunday=7)
    Public Function getDayOfWeek(ByVal inday As Integer) As DayOfWeek
        ' Maps 1 to Monday through 7 to Sunday, which differs from DayOfWeek, where Sunday is 0.
        ' Any other integer, including 0, falls through to Sunday.
        Select Case inday
            Case 1
                Return DayOfWeek.Monday
            Case 2
                Return DayOfWeek.Tuesday
            Case 3
                Return DayOfWeek.Wednesday
            Case 4
                Return DayOfWeek.Thursday
            Case 5
                Return DayOfWeek.Friday
            Case 6
                Return DayOfWeek.Saturday
            Case 7
                Return DayOfWeek.Sunday
            Case Else
                Return DayOfWeek.Sunday
        End Select
    End Function

    'returns the highest state of the two entered states
    Public Function getMaxShiftPlanState(ByVal state1 As clsShiftPlan.shiftPlanTypeEnum, ByVal state2 As clsShiftPlan.shiftPlanTypeEnum) As clsShiftPlan.shiftPlanTypeEnum
        ' Relies on the numeric order of the enum values: the larger underlying value is returned,
        ' and state2 when both are equal.
        If state1 > state2 Then Return state1
        Return state2
    End Function

    'reads the agent soldes from soldelist
    'Returns True, if successful
    'Returns False, if an error occured
    Public Function readAgentSoldes(ByRef shiftplan As clsShiftPlan, ByVal agentIndex As Integer) As Boolean
        ' Loads the agent's stored soldes for a plan into the agent's temporary fields before
        ' calculateAgentHours runs. The temporary values are reset first. The old CET, conge and
        ' yearly CET amounts then come from the plan's solde list, and extra soldes for the plan's
        ' validity and type are summed as accepted minutes, pending minutes and accepted conge
        ' days. The _save_new fields start equal to the old amounts, so calculateAgentHours only
        ' adds changes to them. Any exception is logged with the agent index and gives False.
        Try
            Dim abbrev As String = mysett.agents.agents(agentIndex).abbreviation

            'shown soldes
            With mysett.agents.agents(agentIndex)

                .setTempValuesToZero()

                'cet in Minutes
                ._read_oldCet_Minutes = shiftplan.soldes.getSolde(abbrev, clsSoldeDetail.SoldeType.SoldeType_Cet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_Old)
                'total conge hours
                ._read_oldConge_Hours = shiftplan.soldes.getSolde(abbrev, clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_Old)
                'yearly cet in Minutes
                ._read_oldYearlyCet_Minutes = shiftplan.soldes.getSolde(abbrev, clsSoldeDetail.SoldeType.SoldeType_YearlyCet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_Old)
                'extra solde accepted
                ._read_extra_accepted_Minutes = myExtraSoldes.getExtraSoldesTotal(abbrev, clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS, clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted, shiftplan.validityStart, shiftplan.validityEnd, shiftplan.shiftPlanType)
                'extra solde pending requests
                ._read_extra_pending_Minutes = myExtraSoldes.getExtraSoldesTotal(abbrev, clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS, clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending, shiftplan.validityStart, shiftplan.validityEnd, shiftplan.shiftPlanType)
                'extra solde congé
                ._read_extraConge_Hours = myExtraSoldes.getExtraSoldesTotal(abbrev, clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C, clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted, shiftplan.validityStart, shiftplan.validityEnd, shiftplan.shiftPlanType)
                ' CC conge hours are credited only in a January plan, at 8 hours per day from
                ' getCC_CongeDays, and the value is also stored in the global currentYearCC_hours.
                ' In other months the field keeps whatever setTempValuesToZero left.
                If shiftplan.validity.Month = 1 Then
                    currentYearCC_hours = getCC_CongeDays(shiftplan.validity.Year) * 8
                    ._read_CC_Conge_Hours = currentYearCC_hours
                End If

                'should have the same values
                ._save_newCet_Minutes = ._read_oldCet_Minutes
                ._save_newConge_hours = ._read_oldConge_Hours
                ._save_newYearlyCet_Minutes = ._read_oldYearlyCet_Minutes

            End With

            Return True


        Catch ex As Exception
            MyLog.NewError("Function: readAgentSoldes" & vbCrLf & _
                "Parameter agentIndex = " & agentIndex & vbCrLf & _
                ex.Message & vbCrLf & _
                ex.StackTrace)
                Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the confirmation text. When encryptData is off, a warning paragraph is added after a
    ''' blank line.
    ''' </summary>
    Public Function getSaveText() As String
        'Save successfull
        Dim s As String = "The changes have been saved."

        If Not encryptData Then s &= vbCrLf & vbCrLf & "The saved data was NOT ENCRYPTED! Please be careful."

        Return s
    End Function

    ''' <summary>
    ''' Shows either the success message, with its text from getSaveText, or a fixed error message.
    ''' The frmMessage instance is kept in the global myMessage.
    ''' </summary>
    Public Sub showSaveMessage(ByVal success As Boolean)
        'if Success
        If success Then myMessage = New frmMessage("i", "Save successful.", getSaveText())
        'if error
        If Not success Then myMessage = New frmMessage("e", "Save problem.", "There was a problem saving the changes!")
    End Sub

    ''' <summary>
    ''' Returns the agent's first shift on the date, searching the last sub-plan of each complete
    ''' plan whose validity contains the date, or Nothing. Days are matched by equality of validity,
    ''' so a date that carries a time of day finds nothing. The search stops at the first match, so
    ''' any further shift of the same agent that day is not seen.
    ''' </summary>
    Public Function getAgentShift(ByVal queryAgentAbbr As String, ByVal queryDate As Date) As clsAgentShift
        For csp As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(csp)
                If isdayInPeriod(queryDate, .validityStart, .validityEnd) Then
                    With .shiftplans.shiftPlans(.shiftplans.shiftPlans.Count - 1)
                        With .days
                            For d As Integer = 0 To .days.Count - 1
                                With .days(d)
                                    If .validity = queryDate Then
                                        For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                            If .agentshifts.agentshifts(ash).agentAbbr = queryAgentAbbr Then
                                                Return (.agentshifts.agentshifts(ash))
                                            End If
                                        Next
                                    End If
                                End With
                            Next
                        End With
                    End With
                End If
            End With
        Next

        Return Nothing

    End Function

#Region "agent hours calculations"
    'Return values: handable errors return False, the agent's shifts have to be corrupted(code bugs,not user bugs)
    Public Function calculateAgentHours(ByRef sp As clsShiftPlan, ByVal agentIndex As Integer) As Boolean
        ' Recomputes all hour counters of one agent for one sub-plan. After readAgentSoldes resets
        ' the temporary fields and seeds the _save_new soldes, each shift of the agent is
        ' classified by day: unknown shifts are ignored, "STB" shifts add fixed standby CET, and
        ' all others add meeting rewards, conge or sick hours, worked minutes and standby bonuses.
        ' The totals are then combined into the new CET, conge and yearly CET soldes that
        ' updateAgentSoldes writes back. False means an exception was logged and the agent's
        ' fields may be only partly updated.
        Try
            Dim todoHours As Integer

            Dim dailyHoursSurplus As Integer

            Dim legacyOnlyShifts As Integer

            'preparing the needed values
            'agent
            Dim agentAbbr As String = mysett.agents.agents(agentIndex).abbreviation

            'creates the new variables for saving
            readAgentSoldes(sp, agentIndex)
            ' The DinClock status is read for the plan's start date.
            Dim isDinClockAgent As Boolean = mysett.agents.agents(agentIndex).workPeriods.isDinClockAgent(sp.validityStart)

            For d As Integer = 0 To sp.days.days.Count - 1
                With sp.days.days(d)
                    'adds the current day's hours to the todohours counter
                    todoHours = getToDoHours(.validity, .validity)

                    For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                        ' The shift's agent is matched through its index in the settings, so a
                        ' shift with an unknown abbreviation gives -1 and never matches.
                        Dim agentInd As Integer = getAgentIndex(mysett.agents, .agentshifts.agentshifts(ash).agentAbbr)
                        If agentInd = agentIndex Then
                            ' A shift that carries unknownShift text is left out of every counter.
                            If .agentshifts.agentshifts(ash).unknownShift <> "" Then
                                'unknown shift
                            ElseIf .agentshifts.agentshifts(ash).shifttype = "STB" Then
                                'standby always counts, even on a "to be killed" basis.
                                Select Case getDaytype(.agentshifts.agentshifts(ash).shiftDate)
                                    ' An STB shift credits fixed standby CET minutes by day type:
                                    ' 480 on any workday (the Friday and other-day branches add
                                    ' the same amount), 660 on a Saturday or Sunday, and nothing
                                    ' on free or half free days. It skips the meeting, duration
                                    ' and astreinte counting below.
                                    Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                                        If .agentshifts.agentshifts(ash).shiftDate.DayOfWeek = DayOfWeek.Friday Then
                                            '8 hours if the standby is on a friday
                                            mysett.agents.agents(agentIndex)._calc_standbyCET += 8 * 60
                                        Else
                                            '8 hours if the standby is on another workday
                                            mysett.agents.agents(agentIndex)._calc_standbyCET += 8 * 60
                                        End If
                                    Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                                        '11 hours if the standby is on a saturday
                                        mysett.agents.agents(agentIndex)._calc_standbyCET += 11 * 60
                                    Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                                        '11 hours if the standby is on a sunday
                                        mysett.agents.agents(agentIndex)._calc_standbyCET += 11 * 60
                                End Select
                            Else
                                'the agentshift is considered
                                'Adds the meetings to the agent's cet
                                Dim meetingIndex As Integer = myMeetings.getMeetingIndex(.agentshifts.agentshifts(ash).shiftDate)
                                ' Meeting reward minutes count only when a meeting exists on the
                                ' shift's date and the shift carries a non-zero reward. In a
                                ' release plan every such invitation counts and is listed as
                                ' "(Invited)"; in a final plan only meetings the agent attended
                                ' count, listed as "(Attended)". Other plan types add nothing. The
                                ' tooltip shows the meeting's own minutes in hours (90 minutes
                                ' shows as "+1.5"), while the counter adds the shift's reward
                                ' minutes.
                                If meetingIndex <> -1 AndAlso .agentshifts.agentshifts(ash).agentMeetingRewardMinutes <> 0 Then
                                    Select Case sp.shiftPlanType
                                        Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
                                            'shows the invitations
                                            mysett.agents.agents(agentIndex)._disp_meeting_Tooltip &= _
                                                IIf(mysett.agents.agents(agentIndex)._disp_meeting_Tooltip = "", "", vbCrLf) & _
                                                "+" & (myMeetings.meetings(meetingIndex).minutes / 60).ToString("0.##") & " : meeting " & _
                                                myMeetings.meetings(meetingIndex).meetingdate.ToString("dd.MM.yyyy") & " (Invited)"
                                            'add meeting count
                                            mysett.agents.agents(agentIndex)._calc_meeting_Minutes += .agentshifts.agentshifts(ash).agentMeetingRewardMinutes

                                        Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                                            If myMeetings.meetings(meetingIndex).didAgentAttend(agentAbbr) Then
                                                'add agent's to the meeting
                                                mysett.agents.agents(agentIndex)._calc_meeting_Minutes += .agentshifts.agentshifts(ash).agentMeetingRewardMinutes
                                                'shows the attended meetings
                                                mysett.agents.agents(agentIndex)._disp_meeting_Tooltip &= _
                                                    IIf(mysett.agents.agents(agentIndex)._disp_meeting_Tooltip = "", "", vbCrLf) & _
                                                    "+" & (myMeetings.meetings(meetingIndex).minutes / 60).ToString("0.##") & " : meeting " & _
                                                    myMeetings.meetings(meetingIndex).meetingdate.ToString("dd.MM.yyyy") & " (Attended)"
                                            End If
                                        Case Else
                                    End Select
                                End If

                                'gets the shifttype
                                Dim stIndex As Integer = getShiftTypeIndex(mysett.shifttypes, .agentshifts.agentshifts(ash).shifttype)
                                ' Shifts whose type is missing from the settings add nothing to
                                ' the conge, sick or worked counters and do not raise the shift
                                ' count.
                                If stIndex <> -1 Then
                                    'shift time
                                    Dim timeMinutes As Integer = .agentshifts.agentshifts(ash).getDuration(True)
                                    'adds the conge hours to the proper counter
                                    Select Case mysett.shifttypes.shifttype(stIndex).abbreviation

                                        ' A plain "C" conge always counts 8 hours whatever the day
                                        ' type, and goes to the sick conge counter when the shift
                                        ' is marked sick. The other conge types below add the
                                        ' day's to-do hours instead.
                                        Case "C"
                                            If .agentshifts.agentshifts(ash).isMal Then
                                                mysett.agents.agents(agentIndex)._disp_sickCongeHours += 8
                                            Else
                                                mysett.agents.agents(agentIndex)._disp_congeC_Hours += 8
                                            End If
                                        Case "CA"
                                            mysett.agents.agents(agentIndex)._disp_congeCA_Hours += todoHours
                                        Case "CS"
                                            mysett.agents.agents(agentIndex)._calc_CongeCS_Hours += todoHours
                                        Case "CP"
                                            mysett.agents.agents(agentIndex)._calc_CongeCP_Hours += todoHours
                                        Case "CPo"
                                            mysett.agents.agents(agentIndex)._calc_CongeCpol_Hours += todoHours
                                        Case "CC"
                                            mysett.agents.agents(agentIndex)._calc_CongeCC_Hours += todoHours
                                        Case "CET"
                                            mysett.agents.agents(agentIndex)._calc_CongeCET_Hours += todoHours
                                        ' "Mal" shifts count both as sick-without-shift minutes,
                                        ' which later reduce the politique base, and as worked
                                        ' minutes.
                                        Case "Mal"
                                            mysett.agents.agents(agentIndex)._calc_MalWoShift_Minutes += timeMinutes
                                            mysett.agents.agents(agentIndex)._disp_onlyShifts_Minutes += timeMinutes
                                        Case Else
                                            'only worked time(no conge,no malade)
                                            mysett.agents.agents(agentIndex)._disp_onlyShifts_Minutes += timeMinutes
                                    End Select

                                    'calculating the malades
                                    If .agentshifts.agentshifts(ash).isMal Then
                                        ' Sick minutes are tracked separately. A sick shift does
                                        ' not raise the shift count, and neither does a "-" shift.
                                        mysett.agents.agents(agentIndex)._calc_mal_Minutes += timeMinutes
                                    Else
                                        'increases the shiftcount amount
                                        If .agentshifts.agentshifts(ash).shifttype <> "-" Then mysett.agents.agents(agentIndex)._disp_ShiftCount_Amount += 1
                                    End If
                                End If

                                'calculates the standby time
                                '--------------------------------------------------------------------------------------------------------------

                                If .agentshifts.agentshifts(ash).isStandby Then
                                    ' The 120-minute standby bonus applies only to shifts flagged
                                    ' isStandby that isAstreinteShift accepts. Each one also
                                    ' appends a "+2: Standby" line with its date to the display
                                    ' text.
                                    If isAstreinteShift(.agentshifts.agentshifts(ash)) Then
                                        'adds the standby hours to the standby counter
                                        mysett.agents.agents(agentIndex)._calc_standby_Minutes += 120
                                        ' A line break is inserted only between entries, so the
                                        ' text never starts with an empty line.
                                        If mysett.agents.agents(agentIndex)._read_standby_Text <> "" Then mysett.agents.agents(agentIndex)._read_standby_Text &= vbCrLf
                                        mysett.agents.agents(agentIndex)._read_standby_Text &= "+2: Standby " & .agentshifts.agentshifts(ash).shiftDate.ToString("dd.MM.yyyy")
                                    End If
                                End If
                            End If
                        End If
                    Next
                End With
            Next

            ' After the loop the totals are combined, and the order matters: the CP loss needs the
            ' CP hours, the politique base needs the to-do minutes and conge counters, the total
            ' needs every component, and the CET changes need the total.
            With mysett.agents.agents(agentIndex)
                'counts the conges
                '--------------------------------------------------------------------------------------------
                ._disp_onlyShifts_Minutes += (._calc_CongeCP_Hours + ._calc_CongeCET_Hours) * 60
                'with the calculated value, the Mal_Hours counter holds the value of the conge hours
                ._disp_onlyShifts_Minutes += ._disp_sickCongeHours * 60
                ' legacyOnlyShifts collects the conge hours to subtract from the conge solde: the
                ' plain "C" hours, plus the CP loss added below.
                legacyOnlyShifts = ._disp_congeC_Hours

                If ._calc_CongeCP_Hours > 0 Then
                    Dim ToDo_year As Double = .getToDoMinutes(New Date(sp.validity.Year, 1, 1), New Date(sp.validity.Year, 12, 31), False) / 60
                    Dim Ag_Theor_CP As Double = .getCongeDays(sp.validityStart.Year) * 8
                    ' The theoretical CP conge hours are scaled by the share of the year's to-do
                    ' hours not taken as CP, and the loss is the part removed. Example: 2000 to-do
                    ' hours, 200 CP hours and 25 conge days (200 hours) give 200 × 1800/2000 = 180
                    ' kept, so a loss of 20 hours after flooring.
                    Dim Ag_Lost_CP_float As Double = Ag_Theor_CP * ((ToDo_year - ._calc_CongeCP_Hours) / ToDo_year)
                    Dim Ag_CP_loss_float As Double = Ag_Theor_CP - Ag_Lost_CP_float
                    'set number
                    ._calc_congeloss_Hours = Math.Floor(Ag_CP_loss_float)
                    'hier verwendet, um die minusStunden vom congeC abzurechnen
                    legacyOnlyShifts += ._calc_congeloss_Hours
                End If

                '---------------------------------------------------------------------------------------------------------
                ._disp_todo_Minutes = .getToDoMinutes(sp.validityStart, sp.validityEnd, False)

                'Reduced minutes: Conge Politique
                ._disp_congepolitique_Minutes = ._disp_todo_Minutes - ._calc_MalWoShift_Minutes - (._calc_CongeCET_Hours + ._calc_CongeCC_Hours + ._calc_CongeCS_Hours + ._disp_congeCA_Hours + ._disp_congeC_Hours) * 60
                'the congepolitique coef may be other than 0 or 100.
                ._congepolitique_Percent = .getAgentCongePolitique(sp.validityStart)
                ' The base for the politique minutes is the plan's to-do minutes, minus
                ' sick-without-shift minutes, minus the CET, CC, CS, CA and C conge hours in
                ' minutes. It is then scaled by the agent's politique percentage for the plan's
                ' start; 9600 base minutes at 50 percent give 4800.
                ._disp_congepolitique_Minutes = ._disp_congepolitique_Minutes * (._congepolitique_Percent / 100)

                'Extra Hours from Cpt
                ._disp_extra_Minutes = ._read_extra_accepted_Minutes
                'Adds the extra hours: substract what's in congeC

                ._save_newConge_hours -= legacyOnlyShifts
                ' The conge solde loses the C hours and the CP loss, and gains the accepted extra
                ' conge hours and, in January, the CC hours. Example: 200 old hours, 16 C hours, a
                ' loss of 4 and 8 extra hours give 200 − 20 + 8 = 188.
                ._save_newConge_hours += ._read_extraConge_Hours + ._read_CC_Conge_Hours
                'conge hours
                ._disp_congeTotal_Hours = ._disp_congeC_Hours + ._disp_congeCA_Hours + ._calc_CongeCS_Hours + ._calc_CongeCC_Hours
                'this variable should hold the value of the effective work time
                ._disp_total_Minutes = ._disp_onlyShifts_Minutes + _
                                       ._disp_extra_Minutes + _
                                       ._calc_meeting_Minutes + _
                                       ._calc_standby_Minutes + _
                                       ._calc_standbyCET + _
                                       ._disp_congeTotal_Hours * 60 + _
                                       ._disp_congepolitique_Minutes

                If Not isDinClockAgent Then
                    ._disp_total_Minutes += 0
                End If

                ' In a December plan the whole remaining conge solde, in hours, is converted to
                ' minutes and moved into CET below. In other months this counter is not changed
                ' here.
                If sp.validity.Month = 12 Then
                    'sp is chosen partly on december
                    ._calc_CongeToCET_Minutes = ._save_newConge_hours * 60
                End If

                ' The period's delta is the effective total minutes minus the plan's to-do
                ' minutes; a positive value means more minutes were credited than were due.
                ._disp_newWage_Minutes = ._disp_total_Minutes - ._disp_todo_Minutes

                ' New CET = old CET + delta + conge moved to CET − CET conge taken. Example: old
                ' 600, delta 120, nothing moved and 8 CET conge hours give 600 + 120 − 480 = 240.
                ._save_newCet_Minutes += ._disp_newWage_Minutes + ._calc_CongeToCET_Minutes - (._calc_CongeCET_Hours * 60)

                'adds the monthly surplus to the yearly solde
                dailyHoursSurplus = ._disp_newWage_Minutes - ._read_extra_accepted_Minutes - ._calc_meeting_Minutes
                ' The yearly CET gains the delta minus accepted extra minutes and meeting minutes,
                ' so those two credits reach the CET solde but not the yearly one. Example: a
                ' delta of 300 with 60 extra and 90 meeting minutes adds 150.
                ._save_newYearlyCet_Minutes += dailyHoursSurplus

            End With

        Catch ex As Exception
            MyLog.NewError("Function: calculateAgentHours" & vbCrLf & _
                    "Parameter agentIndex = " & agentIndex & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

#End Region

    'Returns if the entered day is an Astreinte day
    Public Function isAstreinteShift(ByVal ash As clsAgentShift) As Boolean
        ' A shift counts as astreinte on Saturdays, Sundays, free days and half free days. On any
        ' other day it counts when it starts before minute 360 (06:00) or ends after minute 1320
        ' (22:00). Example: a start at minute 300 qualifies, but a 07:00–19:00 workday shift does
        ' not.
        Dim dayt As clsShiftPlanDay.dayTypeEnum = getDaytype(ash.shiftDate)
        If dayt = clsShiftPlanDay.dayTypeEnum.dayType_Saturday Or _
            dayt = clsShiftPlanDay.dayTypeEnum.dayType_Sunday Or _
            dayt = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Or _
            dayt = clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf Then Return True

        If ash.getStartMin < (6 * 60) Then Return True
        If ash.getEndMin > (22 * 60) Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Clips a period to the limit: the result is the later of the two starts and the earlier of
    ''' the two ends, or an empty list when the periods do not touch. Example: period days 3–20 with
    ''' limit days 1–15 gives 3 and 15. A period ending on the day the limit starts yields that
    ''' single day twice.
    ''' </summary>
    Public Function rectifyPeriod(ByVal periodStartDate As Date, ByVal periodEndDate As Date, ByVal limitStartDate As Date, ByVal limitEndDate As Date) As List(Of Date)
        Dim l As New List(Of Date)

        If periodEndDate < limitStartDate Or periodStartDate > limitEndDate Then
            Return l
        End If

        'start date
        If periodStartDate < limitStartDate Then
            l.Add(limitStartDate)
        Else
            l.Add(periodStartDate)
        End If

        'end date
        If periodEndDate > limitEndDate Then
            l.Add(limitEndDate)
        Else
            l.Add(periodEndDate)
        End If

        Return l
    End Function

    'same function for standards and conge sheet
    'Standard: Retrieves the to-do hours of the month from 'startdate' to 'enddate'
    Public Function getToDoHours(ByVal periodStart As Date, ByVal periodEnd As Date) As Integer

        ' Sums the per-day to-do hours from periodStart through periodEnd inclusive; a reversed
        ' range gives 0. Example: a month with 20 workdays and one half free weekday gives 164.
        Dim todos As Integer = 0
        Dim singleDate As Date = periodStart

        Do Until singleDate > periodEnd
            todos += getToDoHours(singleDate)
            singleDate = singleDate.AddDays(1)
        Loop

        Return todos

    End Function

    ''' <summary>
    ''' To-do hours for one day by day type: 8 for a workday, 4 for a half free day unless it falls
    ''' on a Saturday, and 0 for every other type.
    ''' </summary>
    Public Function getToDoHours(ByVal queryDate As Date) As Integer

        Dim tdm As Integer = 0

        'todo hours
        '========================================
        Dim dayType As clsShiftPlanDay.dayTypeEnum = getDaytype(queryDate)

        Select Case dayType
            'full day; 8 hours
            Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                tdm = 8
                'half day; 4 hours
            Case clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                If queryDate.DayOfWeek = DayOfWeek.Saturday Then tdm = 0 Else tdm = 4
            Case Else
                tdm = 0
        End Select

        Return tdm

    End Function

    'Returns the count of worked minutes of "agent", from "startdate" to "enddate", according to the agentshiftlist of the shiftplan
    Public Function getAgentWorkedMinutes(ByVal agentIndex As Integer, ByVal startdate As Date, ByVal endDate As Date) As Integer
        ' Sums getDuration(True) over the shifts that clsAgentShiftList.addAgentShiftList gathers
        ' for the agent and date range with the undefined plan type.
        Dim workedMinutes As Integer

        workedMinutes = 0
        Dim asl As New clsAgentShiftList
        asl.addAgentShiftList(startdate, endDate, agentIndex, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, False, True)

        For a As Integer = 0 To asl.agentshifts.Count - 1
            workedMinutes += asl.agentshifts(a).getDuration(True)
        Next

        Return workedMinutes

    End Function

    ''' <summary>
    ''' For each day from startDate to endDate, returns the agent's worked minutes over the
    ''' periodlenght days ending on that day. The raw array starts periodlenght−1 days before
    ''' startDate so the first window is complete. Each window sum is the previous one plus the day
    ''' entering minus the day leaving. Example: with periodlenght 3 over days D..D+2, days D−2..D+2
    ''' are read; entry 0 sums D−2, D−1 and D, and entry 1 adds D+1 and drops D−2. Days without a
    ''' shift add 0.
    ''' </summary>
    Public Function getAgentWorkedMinutesArray(ByVal agentabbr As String, ByVal startDate As Date, ByVal endDate As Date, ByVal periodlenght As Integer) As Integer()
        Dim totaldays As Integer = DateDiff(DateInterval.Day, startDate, endDate)
        Dim voidWorkedMinutesInitial(totaldays + (periodlenght - 1)) As Integer
        Dim workedMinutesReturn() As Integer
        Dim tempdate As Date = startDate.AddDays(-(periodlenght - 1))

        For d As Integer = 0 To voidWorkedMinutesInitial.GetUpperBound(0)
            Dim tempdate2 As Date = tempdate.AddDays(d)
            Dim dayShift As clsAgentShift = getAgentShift(agentabbr, tempdate2)
            If Not IsNothing(dayShift) Then voidWorkedMinutesInitial(d) = dayShift.getDuration(False)
        Next

        ReDim workedMinutesReturn(totaldays)

        ' With a one-day window the raw array already holds one entry per day, so it is returned
        ' directly.
        If periodlenght = 1 Then
            workedMinutesReturn = voidWorkedMinutesInitial
        Else
            For a As Integer = 0 To periodlenght - 1
                workedMinutesReturn(0) += voidWorkedMinutesInitial(a)
            Next


            For a As Integer = 1 To workedMinutesReturn.GetUpperBound(0)
                workedMinutesReturn(a) = workedMinutesReturn(a - 1) + _
                                            voidWorkedMinutesInitial(periodlenght + a - 1) - _
                                            voidWorkedMinutesInitial(a - 1)
            Next
        End If


        Return workedMinutesReturn
    End Function

    ''' <summary>
    ''' Grid version of getAgentWorkedMinutesArray: row a is the agent at agentlist(a) and column d
    ''' is day startDate + d, with the same rolling window for each agent.
    ''' </summary>
    Public Function getAgentWorkedMinutesGrid(ByVal agentlist As List(Of String), ByVal startDate As Date, ByVal endDate As Date, ByVal periodlenght As Integer) As Integer(,)
        Dim totaldays As Integer = DateDiff(DateInterval.Day, startDate, endDate)
        Dim voidWorkedMinutesInitial(agentlist.Count - 1, totaldays + (periodlenght - 1)) As Integer
        Dim workedMinutesReturn(,) As Integer
        Dim tempdate As Date = startDate.AddDays(-(periodlenght - 1))

        For d As Integer = 0 To voidWorkedMinutesInitial.GetUpperBound(1)
            Dim tempdate2 As Date = tempdate.AddDays(d)
            For a As Integer = 0 To agentlist.Count - 1
                Dim dayShift As clsAgentShift = getAgentShift(agentlist(a), tempdate2)
                If Not IsNothing(dayShift) Then voidWorkedMinutesInitial(a, d) = dayShift.getDuration(False)
            Next
        Next

        ReDim workedMinutesReturn(agentlist.Count - 1, totaldays)

        If periodlenght = 1 Then
            workedMinutesReturn = voidWorkedMinutesInitial
        Else
            For a As Integer = 0 To agentlist.Count - 1
                For d As Integer = 0 To periodlenght - 1
                    workedMinutesReturn(a, 0) += voidWorkedMinutesInitial(a, d)
                Next

                ' Applies the same sliding-window recurrence as the single-agent version, one row
                ' at a time.
                For d As Integer = 1 To workedMinutesReturn.GetUpperBound(1)
                    workedMinutesReturn(a, d) = workedMinutesReturn(a, d - 1) + _
                                                voidWorkedMinutesInitial(a, periodlenght + d - 1) - _
                                                voidWorkedMinutesInitial(a, d - 1)
                Next
            Next
        End If

        Return workedMinutesReturn
    End Function

    'gets the rest minutes between two agent shifts
    Public Function getRestMinutesBetweenShifts(ByVal shiftDay1 As clsShiftType, ByVal shiftDay2 As clsShiftType) As Integer
        ' Rest between a shift on one day and a shift on the next: adding 1440 moves the second
        ' start onto the first day's clock. Example: the first shift ends at 1380 (23:00) and the
        ' second starts at 420 (07:00), so 420 + 1440 − 1380 = 480 minutes.
        Dim restMinutes As Integer = shiftDay2.startMin + (24 * 60) - shiftDay1.endMin

        Return (shiftDay2.startMin + (24 * 60)) - shiftDay1.endMin

    End Function

    ''' <summary>
    ''' Resolves both abbreviations to shift types in the settings and delegates. An unknown
    ''' abbreviation gives index -1, and reading at that index throws.
    ''' </summary>
    Public Function getRestMinutesBetweenShifts(ByVal shiftDay1 As String, ByVal shiftDay2 As String) As Integer
        Dim indexSt1 As Integer = mysett.shifttypes.getShiftTypeIndex(shiftDay1)
        Dim indexSt2 As Integer = mysett.shifttypes.getShiftTypeIndex(shiftDay2)
        Dim shift1 As clsShiftType = mysett.shifttypes.shifttype(indexSt1)
        Dim shift2 As clsShiftType = mysett.shifttypes.shifttype(indexSt2)

        Return getRestMinutesBetweenShifts(shift1, shift2)

    End Function

    ''' <summary>
    ''' Supervisor minutes for one agent over a plan. Nothing is credited when agentIndex is -1 or
    ''' when the agent's work periods do not make them a warning supervisor during the plan. Each
    ''' day whose first listed warning supervisor is the agent adds the configured minutes on a
    ''' workday, and twice that on a Saturday, Sunday or free day. Half free days add nothing, and
    ''' only the first name in each day's list counts.
    ''' </summary>
    Public Function getWarningSupervisorsMinutes(ByVal sp As clsShiftPlan, ByVal ai As clsAgentList, ByVal agentIndex As Integer) As Integer
        Dim minutes As Integer = 0

        If agentIndex = -1 Then Return 0
        With ai.agents(agentIndex)
            If Not .workPeriods.isWarningSupervisor(sp.validityStart, sp.validityEnd) Then Return 0
            For d As Integer = 0 To sp.days.days.Count - 1
                With sp.days.days(d)
                    If .warningsupervisors.warningSupervisor.Count > 0 Then
                        If .warningsupervisors.warningSupervisor(0) = ai.agents(agentIndex).abbreviation Then
                            Select Case .daytype
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                                    minutes += mysett.generalsettings.warninsupervisorminutes
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday, clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                                    minutes += mysett.generalsettings.warninsupervisorminutes * 2
                            End Select

                        End If
                    End If
                End With
            Next
        End With

        Return minutes
    End Function

    '---------------------------------------
    'period:
    'checks if the query dates are in the period or not
    Public Function doPeriodsInterfere(ByVal queryStart As Date, ByVal queryEnd As Date, ByVal periodStart As Date, ByVal periodEnd As Date) As Boolean
        ' Inclusive overlap test: two ranges interfere when each starts no later than the other
        ' ends, so ranges that share a single boundary day interfere.
        Return ((queryStart <= periodEnd) And (periodStart <= queryEnd))
    End Function

    ''' <summary>
    ''' Inclusive at both ends. The comparison uses full Date values, so the time of day matters.
    ''' </summary>
    Public Function isdayInPeriod(ByVal queryDay As Date, ByVal periodStart As Date, ByVal periodEnd As Date) As Boolean
        Return (queryDay >= periodStart) And (queryDay <= periodEnd)
    End Function

    ''' <summary>
    ''' Lists every day from periodStart through periodEnd inclusive; a reversed range yields an
    ''' empty list. With onlyWorkdays set, only full workdays and half free days are kept, which is
    ''' how getAgentCongeDays counts the days of a conge.
    ''' </summary>
    Public Function getDatesFromPeriod(ByVal periodStart As Date, ByVal periodEnd As Date, Optional ByVal onlyWorkdays As Boolean = False) As List(Of Date)
        Dim l As New List(Of Date)

        Dim totalDays As Integer = DateDiff(DateInterval.Day, periodStart, periodEnd)
        Dim tempDay As Date

        For d As Integer = 0 To totalDays
            tempDay = periodStart.AddDays(d)
            Dim isWorkday As Boolean = False

            If onlyWorkdays Then
                Dim tempDayType As clsShiftPlanDay.dayTypeEnum = getDaytype(tempDay)
                isWorkday = (tempDayType = clsShiftPlanDay.dayTypeEnum.dayType_Workday) Or (tempDayType = clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf)
            Else
                isWorkday = True
            End If

            If isWorkday Then l.Add(tempDay)
        Next

        Return l
    End Function

    ''' <summary>
    ''' Sorts the list in place by validityStart with a selection sort, then links neighbours. When
    ''' a plan ends the day before the next one starts, their following and preceding fields are set
    ''' to each other's list index. Pairs with a gap keep whatever link values they had before.
    ''' </summary>
    Public Sub createShiftPlanOrder(ByRef spl As List(Of clsCompleteShiftPlan))
        Dim orderedIndex As Integer = -1
        'sets the order
        Dim c_tempCompleteShiftPlan As clsCompleteShiftPlan

        For a As Integer = 0 To spl.Count - 1
            orderedIndex = a
            'finds the smallest index
            For b As Integer = a + 1 To spl.Count - 1
                ' The strict less-than comparison keeps the earlier position among plans with
                ' equal start dates.
                If spl(b).validityStart < spl(orderedIndex).validityStart Then orderedIndex = b
            Next

            If orderedIndex <> a Then
                'we need to reorder
                c_tempCompleteShiftPlan = New clsCompleteShiftPlan(spl(a))
                spl(a) = spl(orderedIndex)
                spl(orderedIndex) = c_tempCompleteShiftPlan
            End If

        Next

        'sets the following shiftplan id's
        For a As Integer = 0 To spl.Count - 2
            ' Contiguity must be exact: the end date plus one day must equal the next start, so
            ' plans that overlap or leave a gap get no link.
            If DateAdd(DateInterval.Day, 1, spl(a).validityEnd) = spl(a + 1).validityStart Then
                spl(a).following = a + 1
                spl(a + 1).preceding = a
            End If
        Next
    End Sub

    ''' <summary>
    ''' Estimates whether the listed agents can meet a day's staffing requirements. Requirement
    ''' amounts are summed per office type from each requirement's first option, and office types
    ''' with no requirement are marked with noValue. Each agent then takes one unit from every
    ''' required office among the possible offices of their working period for that day, and reduap
    ''' counts the units taken through fallback choices. Every office abbreviation involved must
    ''' exist in the settings, because its index is used without a check.
    ''' </summary>
    Public Function isWorkingDayConsellationPossible(ByVal day As clsShiftPlanDay, ByVal agentIndexList As List(Of Integer)) As Boolean
        Dim sw As New Stopwatch
        sw.Reset()
        sw.Start()

        Dim remainingDayOTTotal(mysett.officetypes.officetype.Count - 1) As Integer
        Dim totalAvailableAgents As Integer = 0

        Dim reduap As Integer = 0
        Dim noValueMarker As Integer = noValue

        'preparing for cumulating method
        For d As Integer = 0 To remainingDayOTTotal.GetUpperBound(0)
            remainingDayOTTotal(d) = 0
        Next

        'getting the requirements

        Dim r As clsDailyRequirements = mysett.dailyrequirements.getDailyRequirements(day.dailyRequirements_Code)

        For reqInd As Integer = 0 To r.requirement.Count - 1
            Dim reqastOT As String = r.requirement(reqInd).requirementoption(0).officetype
            Dim otIndex As Integer = mysett.officetypes.getOfficeTypeIndex(reqastOT)
            ' Only the office of the requirement's first option is charged; alternative options do
            ' not enter this count.
            remainingDayOTTotal(otIndex) += r.requirement(reqInd).amount
        Next

        For o As Integer = 0 To remainingDayOTTotal.GetUpperBound(0)
            ' A total of zero means no requirement, so the marker makes the agent loop below
            ' ignore that office.
            If remainingDayOTTotal(o) = 0 Then remainingDayOTTotal(o) = noValueMarker
        Next

        For a As Integer = 0 To agentIndexList.Count - 1
            With mysett.agents.agents(agentIndexList(a))
                Dim agentWp As clsWorkingPeriod = .getWorkingPeriod(day.validity)
                With agentWp
                    For d As Integer = 0 To .possibleOfficeTypes.possibleOffices.Count - 1
                        Dim atOTabbr As String = .possibleOfficeTypes.possibleOffices(d).officeAbbr
                        Dim otIndex As Integer = mysett.officetypes.getOfficeTypeIndex(atOTabbr)
                        'if the iterated supposed office for the agent is actually being run
                        If remainingDayOTTotal(otIndex) <> noValueMarker Then
                            'the requirement for the current iterated office is set
                            remainingDayOTTotal(otIndex) -= 1
                            ' d > 0 means the office is not the agent's first possible office, so
                            ' this unit comes from a fallback choice.
                            If d > 0 Then reduap += 1
                        End If
                    Next
                End With
            End With
        Next

        For o As Integer = 0 To remainingDayOTTotal.GetUpperBound(0)
            ' totalAvailableAgents is the sum of the remaining need, and it is negative when
            ' agents outnumber the requirements.
            If remainingDayOTTotal(o) <> noValueMarker Then totalAvailableAgents += remainingDayOTTotal(o)
        Next

        sw.Stop()

        ' True when the fallback units do not exceed the surplus. Example: office A needs 2, and
        ' agents X [A], Y [B, A] and Z [A] are listed, with B not required. A ends at −1, Y's A
        ' counts as a fallback so reduap is 1, and 1 ≤ 1 gives True.
        Return (reduap <= (0 - totalAvailableAgents))
    End Function

#Region "daily requirements"

    ''' <summary>
    ''' Maps a date to its daily requirement code through its day type.
    ''' </summary>
    Public Function getDailyRequirementCode(ByVal inDate As Date) As String
        Dim dayType As clsShiftPlanDay.dayTypeEnum = getDaytype(inDate)
        Return getDailyRequirementCode(dayType)
    End Function

    ''' <summary>
    ''' Sundays and free days use "S"; every other type, including Saturdays and half free days,
    ''' uses "W".
    ''' </summary>
    Public Function getDailyRequirementCode(ByVal dayType As clsShiftPlanDay.dayTypeEnum) As String
        Select Case dayType
            Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                Return "S"
            Case Else
                Return "W"
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Stores the printer test result in the global pdfPrinterIsAvailable. When the test fails, it
    ''' creates an information message saying some PDF functions are not available.
    ''' </summary>
    Public Sub doPdfPrinterCheck()
        pdfPrinterIsAvailable = isPdfPrinterAvailable()
        If Not pdfPrinterIsAvailable Then
            Dim frmMsg As New frmMessage("i", "Pdf Printer not found", "The PDF printer could not be found, or there was an error creating a pdf file." & vbCrLf & "Some functions are not available.")
        End If
    End Sub

    ''' <summary>
    ''' Tests the PDF printer end to end. The output folder must exist and the printer must be
    ''' installed; then a one-line test page is printed and the printer's output file is copied to
    ''' test.pdf in the output folder. Both files are deleted first so that a leftover file cannot
    ''' make the copy succeed. The result of the copy decides the outcome, and each failure is
    ''' logged with its reason.
    ''' </summary>
    Public Function isPdfPrinterAvailable() As Boolean
        If Not IO.Directory.Exists(pdfOutputFolder) Then
            MyLog.NewError("isPdfPrinterAvailable: Folder not found: " & pdfOutputFolder)
            Return False
        End If

        If Not doesPrinterExist(pdfPrinterName) Then
            MyLog.NewError("isPdfPrinterAvailable: Printer not found: " & pdfPrinterName)
            Return False
        End If

        Dim outFileName As String = pdfOutputFolder & "\test.pdf"

        Try
            doSafeFileDeleting(pdfCreatorOutputFileName)
            doSafeFileDeleting(outFileName)
            Dim myPrinter As New cls_XPrinter(pdfPrinterName)

            With myPrinter
                .IniPrinter()
                .PrintText(New Point(10, 10), "Test Page for pdf Printer testing")
                .StartThePrinting()
            End With

            Return doSafeFileCopying(pdfCreatorOutputFileName, outFileName, False)

        Catch ex As Exception
            MyLog.NewError("isPdfPrinterAvailable: Error creating PDF test file: " & outFileName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the name exactly against the name of each installed printer.
    ''' </summary>
    Public Function doesPrinterExist(ByVal printerName As String) As Boolean
        For Each printerN In Printing.PrinterSettings.InstalledPrinters
            If printerN.ToString = printerName Then Return True
        Next
        Return False
    End Function

#Region "primes"
    ''' <summary>
    ''' Returns one clsPrimes per agent, filled by addPrimes over the date range for that agent's
    ''' index with the undefined plan type. One extra entry at index agentList.Count holds the sum
    ''' over all agents, so callers reading per-agent values must stop before the last entry.
    ''' </summary>
    Public Function getRealPrimesForPeriod(ByVal agentList As List(Of Integer), ByVal startdate As Date, ByVal enddate As Date, Optional ByVal addProjectShifts As Boolean = True) As List(Of clsPrimes)
        Dim primelist As New List(Of clsPrimes)
        Dim newPrime As clsPrimes
        For a As Integer = 0 To agentList.Count - 1
            newPrime = New clsPrimes
            newPrime.addPrimes(startdate, enddate, agentList(a), clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, addProjectShifts)
            primelist.Add(newPrime)
        Next

        primelist.Add(New clsPrimes)
        For a As Integer = 0 To agentList.Count - 1
            ' Index agentList.Count is the entry just added, so the total is built from each
            ' agent's own primes.
            primelist(agentList.Count).addPrimes(primelist(a))
        Next

        Return primelist
    End Function

    ''' <summary>
    ''' Sums, for each day of the range inclusive, the primes that the daily requirements call for,
    ''' regardless of who worked. Sundays and free days use the "Sunday" requirement set, half free
    ''' days use "Freeday_half", and workdays and Saturdays use "Workday".
    ''' </summary>
    Public Function getNormalPrimesForPeriod(ByVal startdate As Date, ByVal enddate As Date) As clsPrimes
        Dim mainPrimes As New clsPrimes
        Dim totalDays As Long = (DateDiff(DateInterval.Day, startdate, enddate) + 1)
        Dim requiredPrimes As clsPrimes

        For d As Long = 0 To totalDays - 1
            'initiates the required primes of the day
            requiredPrimes = New clsPrimes

            Dim theDay As Date = startdate.AddDays(d)
            Dim dayType As clsShiftPlanDay.dayTypeEnum = getDaytype(theDay)
            Dim recognizedWeekDayString As String = ""

            Select Case dayType
                Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                    recognizedWeekDayString = "Sunday"
                Case clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                    recognizedWeekDayString = "Freeday_half"
                Case clsShiftPlanDay.dayTypeEnum.dayType_Workday, clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                    recognizedWeekDayString = "Workday"
            End Select

            'required shifts cycle
            With mysett.dailyrequirements
                Dim actualWeekDayIndex As Integer = .getDailyRequirementsIndex(recognizedWeekDayString)

                ' When no requirement set exists under the chosen key, the day adds no primes.
                If actualWeekDayIndex <> -1 Then
                    With .dailyrequirements(actualWeekDayIndex)
                        For req As Integer = 0 To .requirement.Count - 1
                            Dim temp_requiredPrimes As clsPrimes = getRequirementListPrimes(.requirement(req), theDay)
                            requiredPrimes.addPrimes(temp_requiredPrimes)
                        Next
                    End With
                End If
            End With
            mainPrimes.addPrimes(requiredPrimes)
        Next

        Return mainPrimes

    End Function

    ''' <summary>
    ''' Builds shifts with an empty agent abbreviation from one requirement and adds their primes.
    ''' Amount 1 uses the first option. Amount 2 uses the first option twice when it is the only
    ''' option, and otherwise the first two options once each. Any other amount returns empty
    ''' primes, so requirements for three or more agents contribute nothing here.
    ''' </summary>
    Public Function getRequirementListPrimes(ByVal req As clsDailyRequirement, ByVal inDate As Date) As clsPrimes
        Dim primesreturn As New clsPrimes
        Dim ash As clsAgentShift
        Dim ash2 As clsAgentShift
        Dim ash1 As clsAgentShift
        Dim ash0 As clsAgentShift

        With req
            Select Case .amount
                Case 1 'case: agent count = 1
                    ash = New clsAgentShift("", .requirementoption(0).officetype, .requirementoption(0).shifttype, inDate)
                    primesreturn.addPrimesFor_Shift(ash, False)
                Case 2 'case: agent count = 2
                    If .requirementoption.Count = 1 Then
                        'case: 2 times the 1s option
                        ash0 = New clsAgentShift("", .requirementoption(0).officetype, .requirementoption(0).shifttype, inDate)
                        primesreturn.addPrimesFor_Shift(ash0, False)
                        primesreturn.addPrimesFor_Shift(ash0, False)

                    ElseIf .requirementoption.Count >= 2 Then
                        'case: 1 on op 1 and 1 on op 2
                        ash1 = New clsAgentShift("", .requirementoption(0).officetype, .requirementoption(0).shifttype, inDate)
                        ash2 = New clsAgentShift("", .requirementoption(1).officetype, .requirementoption(1).shifttype, inDate)
                        primesreturn.addPrimesFor_Shift(ash1, False)
                        primesreturn.addPrimesFor_Shift(ash2, False)

                    End If
            End Select

        End With

        Return primesreturn

    End Function


    ''' <summary>
    ''' returns the average primes for the agentList
    ''' </summary>
    ''' <remarks>
    ''' 1. add the required primes for every day in the period
    ''' 2. if an agent is constante normal remove the prime
    ''' 3. calculate the statistical average of the primes of the agents
    ''' 4. give the average primes to the agent proportionnally to their
    ''' agent coef compared to the entire primes
    ''' </remarks>
    Public Function getAgentTheoreticalAmountOfRealPrimes(ByVal agentList As List(Of Integer), ByVal startdate As Date, ByVal enddate As Date, Optional ByVal addProjectShifts As Boolean = True) As List(Of clsPrimes)
        ' Theoretical primes per agent: each day's primes, from addPrimes with agent index -1, go
        ' to every agent that isAgentAvailable reports as present that day. Each agent's total is
        ' then scaled by their share of the team's to-do hours when that share is not the full
        ' one, and the extra last entry sums all agents. Example: 80 personal to-do hours against
        ' 160 team hours scale the agent's primes by 0.5. If the team total is zero, the Double
        ' division gives Infinity or NaN instead of an error.
        Dim totalDays As Long
        Dim primesAverageList As New List(Of clsPrimes)
        ' The loop runs to agentList.Count inclusive, creating one entry per agent plus one more
        ' for the total.
        For a As Integer = 0 To agentList.Count
            primesAverageList.Add(New clsPrimes)
        Next
        totalDays = DateDiff(DateInterval.Day, startdate, enddate) + 1
        For d As Long = 0 To totalDays - 1
            'do the required shifts for every day for every agent
            Dim theDay As Date = startdate.AddDays(d)
            Dim theDayPrimes As New clsPrimes
            theDayPrimes.addPrimes(theDay, theDay, -1, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, addProjectShifts)

            For aInd As Integer = 0 To agentList.Count - 1
                If isAgentAvailable(theDay, agentList(aInd)) Then
                    'this agent is not away today
                    primesAverageList(aInd).addPrimes(theDayPrimes)
                End If
            Next

        Next

        'removes the primes from the constance normals
        Dim totalEnddatesToDoHours As Long = getToDoHours(startdate, enddate)

        For aInd As Integer = 0 To agentList.Count - 1
            ' getToDoMinutes is called with True here and in getNormalAgentPrimesForPeriod, while
            ' getAgentEffectif and getAgentCongeHours pass False.
            Dim agentEnddatesToDoHours As Double = mysett.agents.agents(agentList(aInd)).getToDoMinutes(startdate, enddate, True) / 60
            Dim agentEnddatesEffectif As Double = agentEnddatesToDoHours / totalEnddatesToDoHours
            ' An agent whose to-do hours equal the team's keeps unscaled primes; in every other
            ' case modifyPrimes receives the ratio.
            If agentEnddatesToDoHours <> totalEnddatesToDoHours Then
                'modifies the primes
                primesAverageList(aInd).modifyPrimes(agentEnddatesEffectif)
            End If
            primesAverageList(agentList.Count).addPrimes(primesAverageList(aInd))
        Next

        Return primesAverageList
    End Function

    ''' <summary>
    ''' returns the average primes for the agentList
    ''' </summary>
    ''' <remarks>
    ''' 1. add the required primes for every day in the period TO EVERY AGENT
    ''' 2. if an agent is constante normal remove the prime
    ''' 3. calculate the statistical average of the primes of the agents
    ''' add the average primes to the agent proportionnally to their
    ''' agent coef compared to the entire primes
    ''' </remarks>
    Public Function getNormalAgentPrimesForPeriod(ByVal agentList As List(Of Integer), ByVal startdate As Date, ByVal enddate As Date) As List(Of clsPrimes)
        ' Works like getAgentTheoreticalAmountOfRealPrimes, except that each day's primes are
        ' those its daily requirements call for, computed as in getNormalPrimesForPeriod, instead
        ' of those of the shifts actually planned. The result has one entry per agent plus a final
        ' total entry.
        Dim totalDays As Long
        Dim primesAverageList As New List(Of clsPrimes)
        For a As Integer = 0 To agentList.Count
            primesAverageList.Add(New clsPrimes)
        Next
        totalDays = DateDiff(DateInterval.Day, startdate, enddate) + 1
        For d As Long = 0 To totalDays - 1
            'do the required shifts for every day for every agent
            Dim theDayPrimes As New clsPrimes
            Dim theDay As Date = startdate.AddDays(d)

            'adds the required primes to every agent available
            Dim dayType As clsShiftPlanDay.dayTypeEnum = getDaytype(theDay)
            Dim recognizedWeekDayString As String = ""

            Select Case dayType
                Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                    recognizedWeekDayString = "Sunday"
                Case clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                    recognizedWeekDayString = "Freeday_half"
                Case clsShiftPlanDay.dayTypeEnum.dayType_Workday, clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                    recognizedWeekDayString = "Workday"
            End Select

            'required shifts cycle
            With mysett.dailyrequirements
                Dim actualWeekDayIndex As Integer = .getDailyRequirementsIndex(recognizedWeekDayString)

                If actualWeekDayIndex <> -1 Then
                    With .dailyrequirements(actualWeekDayIndex)
                        For req As Integer = 0 To .requirement.Count - 1
                            Dim temp_requiredPrimes As clsPrimes = getRequirementListPrimes(.requirement(req), theDay)
                            theDayPrimes.addPrimes(temp_requiredPrimes)
                        Next
                    End With
                End If
            End With
            For aInd As Integer = 0 To agentList.Count - 1
                If isAgentAvailable(theDay, agentList(aInd)) Then
                    'this agent is not away today
                    primesAverageList(aInd).addPrimes(theDayPrimes)
                End If
            Next

        Next

        'removes the primes from the constance normals
        Dim totalEnddatesToDoHours As Long = getToDoHours(startdate, enddate)

        For aInd As Integer = 0 To agentList.Count - 1
            Dim agentEnddatesToDoHours As Double = mysett.agents.agents(agentList(aInd)).getToDoMinutes(startdate, enddate, True) / 60
            Dim agentEnddatesEffectif As Double = agentEnddatesToDoHours / totalEnddatesToDoHours
            If agentEnddatesToDoHours <> totalEnddatesToDoHours Then
                'modifies the primes
                primesAverageList(aInd).modifyPrimes(agentEnddatesEffectif)
            End If
            primesAverageList(agentList.Count).addPrimes(primesAverageList(aInd))
        Next

        Return primesAverageList

    End Function

    ''' <summary>
    ''' Sums each agent's share of the team's to-do hours over the range; one full-time agent and
    ''' one at half time give 1 + 0.5 = 1.5. Agent minutes come from getToDoMinutes with False.
    ''' </summary>
    Public Function getAgentEffectif(ByVal agentList As List(Of Integer), ByVal startdate As Date, ByVal enddate As Date) As Double
        Dim effectif As Double

        Dim totalPdj As Long = getToDoHours(startdate, enddate)
        For aInd As Integer = 0 To agentList.Count - 1
            Dim agentPdj As Double = mysett.agents.agents(agentList(aInd)).getToDoMinutes(startdate, enddate, False) / 60
            Dim agentEffectif As Double = agentPdj / totalPdj

            effectif += agentEffectif
        Next

        Return effectif
    End Function

#End Region

#Region "time methods and strings"

    'returns the count of microseconds from a ticks count(10000000 ticks / second)
    Public Function getMicroSeconds(ByVal ticks As Long) As Double
        ' Dividing ticks by ticksPerMs gives milliseconds, and multiplying by 1000 gives
        ' microseconds.
        Return ticks / ticksPerMs * 1000
    End Function

    ''' <summary>
    ''' Two decimals followed by the μs unit, for example "1234.50μs".
    ''' </summary>
    Public Function getMicroSecondsString(ByVal ticks As Long) As String
        Return getMicroSeconds(ticks).ToString("0.00") & "μs"
    End Function

    ''' <summary>
    ''' returns the micro-secs in nice form xx.xx + a unit
    ''' </summary>
    ''' <remarks>The unit ranges from s to μs</remarks>
    Public Function getLazyMicros(ByVal elapsedTicks As Long) As String
        ' Chooses the unit by size: above one million microseconds the value is shown in seconds,
        ' above one thousand in milliseconds, and otherwise in microseconds. Example: 2,500,000 μs
        ' gives "2.50s", while exactly 1000 μs stays "1000.00μs".
        Dim micros As Double = getMicroSeconds(elapsedTicks)
        If micros > 1000000 Then
            Return ((micros / 1000000).ToString("0.00") & "s")
        ElseIf micros > 1000 Then
            Return ((micros / 1000).ToString("0.00") & "ms")
        End If
        Return (micros.ToString("0.00") & "μs")
    End Function

    ''' <summary>
    ''' Formats minutes as hours and minutes. Examples: −90 gives "-1h 30m", 45 with showPlusSign
    ''' gives "+45m", and 120 gives "2h " with a trailing space. Zero gives the empty string.
    ''' </summary>
    Public Function getDurationString(ByVal minutes As Integer, Optional ByVal showPlusSign As Boolean = False) As String
        Dim hours As Integer
        Dim isNegative As Boolean

        Dim mins As Integer
        Dim output As String = ""

        isNegative = minutes < 0
        hours = Math.Abs(minutes) \ 60
        mins = Math.Abs(minutes) Mod 60

        If minutes = 0 Then Return ""
        ' The sign is written only once, so a negative value never also gets a plus.
        If isNegative Then output &= "-" Else If showPlusSign Then output &= "+"
        If hours <> 0 Then output &= hours & "h "
        If mins <> 0 Then output &= mins & "m"

        Return output

    End Function

    'returns the index of the shiftplan named <queryname> in the complete shift plan
    Public Function getShiftPlanIndex(ByVal csp As clsCompleteShiftPlan, ByVal queryname As String) As Integer
        ' Index of the named sub-plan within this one complete plan, or -1.
        With csp
            'finds shift plan, gets number
            For spNr As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                If .shiftplans.shiftPlans(spNr).name = queryname Then Return spNr
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' Searches every complete plan but returns only the sub-plan's index, not the complete plan
    ''' that holds it; the first match wins. getContainingCompleteShiftPlan gives the container.
    ''' </summary>
    Public Function getShiftPlanIndex(ByVal queryname As String) As Integer
        'finds shift plan, gets number
        For cspNr As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(cspNr)
                For spNr As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                    If .shiftplans.shiftPlans(spNr).name = queryname Then Return spNr
                Next
            End With
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Returns the first sub-plan with the name across all complete plans and writes its index
    ''' within its container to index. When nothing matches, index is left unchanged and Nothing is
    ''' returned.
    ''' </summary>
    Public Function getShiftPlan(ByVal queryname As String, ByRef index As Integer) As clsShiftPlan
        'finds shift plan, gets number
        For cspNr As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(cspNr)
                For spNr As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                    If .shiftplans.shiftPlans(spNr).name = queryname Then
                        index = spNr
                        Return .shiftplans.shiftPlans(spNr)
                    End If
                Next
            End With
        Next

        Return Nothing
    End Function

    'returns the complete shift plan containing the shiftplan named <queryname> identified by shiftplans.shiftplanname
    Public Function getContainingCompleteShiftPlan(ByVal queryname As String) As clsCompleteShiftPlan
        'finds shift plan, gets number
        For cspNr As Integer = 0 To myShiftPlans.Count - 1
            ' Returns the complete plan that contains the first sub-plan with the name, or
            ' Nothing. updateDependenciesSoldes combines it with getShiftPlanIndex to locate a
            ' dependent plan.
            With myShiftPlans(cspNr)
                For spNr As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                    If .shiftplans.shiftPlans(spNr).name = queryname Then Return myShiftPlans(cspNr)
                Next
            End With
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Earliest date a conge may start: the first of the month that holds the current planning
    ''' date, plus two months while today is before that date and three months from then on.
    ''' Example: with the planning date on the 15th, a request made on the 10th may start on the
    ''' first of the month two months later, and one made on the 20th on the first of the month
    ''' three months later.
    ''' </summary>
    Public Function getEarliestPossibleCongeDay() As Date
        Dim curMonth As Date = getCurrentMonthShiftPlanDate()
        Dim possibleStartDate As New Date(curMonth.Year, curMonth.Month, 1)
        'if we are before the planning day of the month, one month is lost for conge planning
        If Date.Now < curMonth Then possibleStartDate = possibleStartDate.AddMonths(2) Else possibleStartDate = possibleStartDate.AddMonths(3)
        Return possibleStartDate
    End Function

    ''' <summary>
    ''' Finds the planning date. Among complete plans that contain today, newest first, the days of
    ''' the last sub-plan are scanned from the end, and the date of the first shift with office
    ''' "Pla" is returned. If that sub-plan has no such shift, the plan's validityEnd is returned
    ''' without looking at earlier sub-plans. When no plan contains today, today's date is returned.
    ''' </summary>
    Public Function getCurrentMonthShiftPlanDate() As Date
        'retrieves the plannng month complete shift plan
        For csp As Integer = myShiftPlans.Count - 1 To 0 Step -1
            If Date.Now >= myShiftPlans(csp).validityStart And Date.Now <= myShiftPlans(csp).validityEnd Then
                'found the current complete shift plan
                With myShiftPlans(csp).shiftplans
                    For sp As Integer = .shiftPlans.Count - 1 To 0 Step -1
                        With .shiftPlans(sp)
                            'finds the planshift
                            For d As Integer = .days.days.Count - 1 To 0 Step -1
                                With .days.days(d)
                                    'selects the first occurence of one agent's shift
                                    For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                        'first occurence should always be in the planning
                                        With .agentshifts.agentshifts(ash)
                                            If .officetype = "Pla" Then Return .shiftDate
                                        End With
                                    Next
                                End With
                            Next
                        End With

                        Return myShiftPlans(csp).validityEnd
                    Next
                End With
            End If
        Next

        Return New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)

    End Function
    ''' <summary>
    ''' returns the date of the completeShiftPlan with the latest PLA day
    ''' </summary>
    Public Function getLatestPlanShiftDate() As Date
        ' Scans plans, sub-plans and days from the end and returns the date of the first "Pla"
        ' shift found, which is the latest one when plans and days are stored in date order. When
        ' none is found, Nothing gives the default Date value.
        For csp As Integer = myShiftPlans.Count - 1 To 0 Step -1
            'found the current complete shift plan
            With myShiftPlans(csp).shiftplans
                For sp As Integer = .shiftPlans.Count - 1 To 0 Step -1
                    With .shiftPlans(sp)
                        'finds the planshift
                        For d As Integer = .days.days.Count - 1 To 0 Step -1
                            With .days.days(d)
                                'selects the first occurence of one agent's shift
                                For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                    'first occurence should always be in the planning
                                    With .agentshifts.agentshifts(ash)
                                        If .officetype = "Pla" Then Return .shiftDate
                                    End With
                                Next
                            End With
                        Next
                    End With
                Next
            End With
        Next

        Return Nothing
    End Function
#End Region

    'returns a list of string containing the words in a comma separated string
    Public Function getListOfStringFromString(ByVal inString As String) As List(Of String)
        ' Splits on commas and trims each part, so "A, B ,C" gives "A", "B" and "C". The parts
        ' keep their order, and empty parts are kept.
        Dim l As New List(Of String)
        Dim tmpArray() As String

        tmpArray = Split(inString, ",")
        For a As Integer = 0 To tmpArray.GetUpperBound(0)
            l.Add(Trim(tmpArray(a)))
        Next

        Return l
    End Function

    'returns a comma separated string containing the words in the list
    Public Function getStringFromListOfString(ByVal strList As List(Of String)) As String
        ' Joins the entries with ", ", the inverse of getListOfStringFromString for entries that
        ' contain no commas. An empty list gives the empty string.
        Dim output As String = ""

        If strList.Count = 0 Then output = ""

        If strList.Count >= 1 Then
            output = strList(0)
            For l As Integer = 1 To strList.Count - 1
                output &= ", " & strList(l)
            Next
        End If

        Return output

    End Function

    'returns a comma separated string containing the numbers in the list
    Public Function getStringFromListOfinteger(ByVal strList As List(Of Integer)) As String
        ' Integer counterpart of getStringFromListOfString: the numbers are converted to text
        ' implicitly, so 1, 2, 3 gives "1, 2, 3".
        Dim output As String = ""

        If strList.Count = 0 Then output = ""

        If strList.Count >= 1 Then
            output = strList(0)
            For l As Integer = 1 To strList.Count - 1
                output &= ", " & strList(l)
            Next
        End If

        Return output

    End Function

    'returns the user abbreviation
    Public Function getUserAbbreviation() As String
        ' A loginIndex of -1 means nobody is logged in.
        If loginIndex = -1 Then Return ""
        Return mysett.agents.agents(loginIndex).abbreviation
    End Function

    ''' <summary>
    ''' True only when a user is logged in and their abbreviation equals the single fixed
    ''' abbreviation compared here.
    ''' </summary>
    Public Function isMartina() As Boolean
        If loginIndex = -1 OrElse mysett.agents.agents(loginIndex).abbreviation <> "AGY" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Same check as the previous function, against a different fixed abbreviation.
    ''' </summary>
    Public Function isTelmeza() As Boolean
        If loginIndex = -1 OrElse mysett.agents.agents(loginIndex).abbreviation <> "AGT" Then Return False
        Return True
    End Function

    'returns true if the user is a shiftplanmanager
    Public Function isShiftplanManager() As Boolean
        ' The role checks below share one pattern: False when nobody is logged in (loginIndex -1),
        ' otherwise the matching flag of the logged-in agent in mysett.
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).isShiftplanManager Then Return False
        Return True
    End Function

    'returns true if the user is a meetingmanager
    Public Function isMeetingManager() As Boolean
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).isMeetingManager Then Return False
        Return True
    End Function

    'returns true if the user is a extra solde manager
    Public Function isExtraSoldeManager() As Boolean
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).isExtraSoldeManager Then Return False
        Return True
    End Function

    'returns true if the user is a conge manager
    Public Function isCongeManager() As Boolean
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).isCongeManager Then Return False
        Return True
    End Function

    'returns true if the user is an assessor for competences
    Public Function isCompetenceAssessor() As Boolean
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).isCompetenceAssessor Then Return False
        Return True
    End Function

    'returns true if the user is working in DinClock
    Public Function isDinClockAgent(ByVal inDate As Date) As Boolean
        ' Unlike the other role checks, this one depends on a date, because it asks the logged-in
        ' agent's work periods.
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).workPeriods.isDinClockAgent(inDate) Then Return False
        Return True
    End Function

    'returns true if the user is a SettingsManager
    Public Function isSettingsManager() As Boolean
        If loginIndex = -1 OrElse Not mysett.agents.agents(loginIndex).isSettingsManager Then Return False
        Return True
    End Function

    'Returns the number of extra solde requests of a given type(pending,accepted,refused,revertedToPending)
    Public Function getAgentExtraSoldeRequests(ByVal agentAbbr As String,
                                               ByVal esMode As clsExtraSolde.clsExtraSoldeHodApproval) As Integer
        ' Counts the extra solde entries of the agent that have exactly this approval state.
        Dim returnVal As Integer = 0
        For esInd As Integer = 0 To myExtraSoldes.extraSolde.Count - 1
            With myExtraSoldes.extraSolde(esInd)
                If .agent = agentAbbr And .hodApproval = esMode Then returnVal += 1
            End With
        Next
        Return returnVal
    End Function

    'This function returns the number of conge requests(pending,accepted,refused,revertedToPending)
    Public Function getAgentCongeRequests(ByVal agentAbbr As String,
                                          ByVal isCET As Boolean,
                                          ByVal coMode As clsConge.clsCongeHodApproval) As Integer
        ' Counts the conge list entries of the agent that are not CET conges, have the given
        ' approval state, and whose CET flag equals isCET.
        Dim returnVal As Integer = 0
        For coInd As Integer = 0 To myCongeList.conges.conge.Count - 1
            With myCongeList.conges.conge(coInd)
                If .agent = agentAbbr And Not .isCetConge Then
                    If .hodApproval = coMode And .isCetConge = isCET Then
                        returnVal += 1
                    End If
                End If
            End With
        Next

        Return returnVal
    End Function

    'This function returns the number of cet conge requests(pending,accepted,refused,revertedToPending)
    Public Function getAgentCetCongeRequests(ByVal agentAbbr As String,
                                             ByVal isCET As Boolean,
                                             ByVal coMode As clsConge.clsCongeHodApproval) As Integer
        ' CET counterpart: counts the agent's entries that are CET conges, have the given approval
        ' state, and whose CET flag equals isCET.
        Dim returnVal As Integer = 0
        For coInd As Integer = 0 To myCongeList.conges.conge.Count - 1
            With myCongeList.conges.conge(coInd)
                If .agent = agentAbbr And .isCetConge Then
                    If .hodApproval = coMode And .isCetConge = isCET Then
                        returnVal += 1
                    End If
                End If
            End With
        Next

        Return returnVal
    End Function

    ''' <summary>
    ''' general function for displaying a shiftplanday agentshift and its colors depending on the parameters of the agentshift
    ''' </summary>
    Public Function getAgentShiftDisplay(ByRef sp As clsShiftPlan,
                                         ByRef ash As clsAgentShift,
                                         ByRef out_text As String,
                                         ByRef out_forecolor As System.Drawing.Color,
                                         ByRef out_backcolor As System.Drawing.Color,
                                         Optional ByVal isPrinted As Boolean = False) As Boolean
        ' Computes the text and colours of one agent shift cell, and each later step can override
        ' earlier ones. A known shift takes its text from the office's shift list, gets the
        ' trainee suffix unless the office is "Con" or "Fre", and is bracketed when on standby.
        ' Its colours come from a linked special occurrence when one is found, otherwise from the
        ' shift's configured colours. A shift with unknownShift text shows that text white on red.
        ' Returns False after logging any exception.
        Try

        Dim agentIndex As Integer, officeTypeIndex As Integer, specOccIndex As Integer
        Dim specOccIsUsed As Boolean

        out_forecolor = Color.Black
        out_backcolor = Color.White

        'default settings
        If ash.unknownShift = "" Then
            'get the indexes
            agentIndex = getAgentIndex(mysett.agents, ash.agentAbbr)
            officeTypeIndex = getOfficeTypeIndex(mysett.officetypes, ash.officetype)
            out_text = getShiftDisplay(mysett.officetypes, officeTypeIndex, ash.shifttype, isPrinted)
            If ash.isTrainee And ash.officetype <> "Con" And ash.officetype <> "Fre" Then out_text &= mysett.generalsettings.traineeSuffix
            ' The brackets are added after the trainee suffix, so the suffix ends up inside them.
            If ash.isStandby Then out_text = "[" & out_text & "]"

            'displaying special occurrences
            specOccIsUsed = False
            If ash.specialOccurrenceLink <> "" Then
                specOccIndex = mySpecialOccurrences.getSpecialOccurrenceIndex(ash.specialOccurrenceLink)
                If specOccIndex <> -1 Then
                    specOccIsUsed = True
                    mySpecialOccurrences.specialOccurrences(specOccIndex).getColors(out_forecolor, out_backcolor)
                End If
            End If
            If Not specOccIsUsed Then
                'set shift default colors
                out_forecolor = getShiftDisplayForeColor(mysett.officetypes, officeTypeIndex, ash.shifttype)
                out_backcolor = getShiftDisplayBackColor(mysett.officetypes, officeTypeIndex, ash.shifttype)
            End If
        Else
            out_text = ash.unknownShift
            out_forecolor = Color.White
            out_backcolor = Color.Red
        End If

        'the rest of the coloring
        If ash.isWish Then mysett.generalsettings.colors.getColors("shi_tabl_wish", out_forecolor, out_backcolor)
        ' Sick colours are applied after wish colours, so a sick wish shows the sick colours.
        If ash.isMal Then mysett.generalsettings.colors.getColors("shi_tabl_sick", out_forecolor, out_backcolor)
        ' A meeting indication turns the texts "-" and "f" into "R" in black, and sets the back
        ' colour to that of shift "Me" in office "Mee", overriding the wish and sick back colours.
        If ash.getsMeetingIndication Then
            'the agent has recognized minutes for his attendance in a meeting
            If out_text = "-" Or out_text = "f" Then
                out_text = "R"
                out_forecolor = Color.Black
            End If
            out_backcolor = getShiftDisplayBackColor(mysett.officetypes, mysett.officetypes.getOfficeTypeIndex("Mee"), "Me")
        End If

        ' The attention fore colour is applied last, so it wins over every earlier colour step.
        If ash.isAttention Then
            out_forecolor = Color.Red
        End If

        Return True

        Catch ex As Exception
            MyLog.NewError("Function:getAgentShiftDisplay" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try

    End Function

    'returns the agent's conge hours of a year, adjusted to the agent's share of the to-do hours
    Public Function getAgentCongeHours(ByVal agentAbbr As String, inYear As Integer) As Integer
        ' Yearly conge hours scaled by the agent's share of the team's to-do hours. Example: 1600
        ' personal to-do hours against 2000 for the team, with 25 conge days (200 hours), give 200
        ' × 0.8 = 160. An unknown agent gives -1. The Double result is converted to Integer on
        ' return, which rounds it.
        Dim index As Integer = mysett.agents.getAgentIndex(agentAbbr)
        If index = -1 Then Return -1
        With mysett.agents.agents(index)
            Dim yearstart As Date = New Date(inYear, 1, 1)
            Dim yearend As Date = New Date(inYear, 12, 31)
            Dim tminutesme As Double = .getToDoMinutes(yearstart, yearend, False) / 60
            Dim tmhquipe As Integer = getToDoHours(New Date(inYear, 1, 1), New Date(inYear, 12, 31))
            Dim percent As Double = tminutesme / tmhquipe
            Dim realCongeHours As Double = mysett.agents.agents(index).getCongeDays(inYear) * 8
            Dim adjustedCongeHours As Double = realCongeHours * percent
            Return adjustedCongeHours
        End With
    End Function

    ''' <summary>
    ''' Maps rest hours to a colour along four gradients: red to yellow for 0–7, yellow to green for
    ''' 8–12, green to light green for 13–24, and light green to white from 25, reaching white at 48
    ''' and staying there above. Negative values match no case, so the function ends without a
    ''' Return and yields the default Color value.
    ''' </summary>
    Public Function getRestHoursColor(ByVal resthours As Integer) As Color
        Select Case resthours
            Case 0 To 7
                Return getGradientColor(0, 7, resthours, Color.Red, Color.Yellow)
            Case 8 To 12
                Return getGradientColor(8, 12, resthours, Color.Yellow, Color.Green)
            Case 13 To 24
                Return getGradientColor(13, 24, resthours, Color.Green, Color.LightGreen)
            Case Is > 24
                Return getGradientColor(25, 48, resthours, Color.LightGreen, Color.White)
        End Select
    End Function

    'calculates and returns the gradient from minColor at minvalue to maxcolor at maxValue
    Public Function getGradientColor(ByVal minvalue As Integer, ByVal maxValue As Integer, ByVal value As Integer, ByVal minColor As Color, ByVal maxcolor As Color) As Color
        ' Values at or beyond either bound return that bound's colour, so the interpolation below
        ' only sees values strictly between the bounds.
        If value <= minvalue Then Return minColor
        If value >= maxValue Then Return maxcolor

        Dim percent As Double
        Dim deltaR, deltaG, deltaB As Integer

        ' Interpolates each channel linearly. percent is the position between the bounds; value 10
        ' between 8 and 12 gives 0.5, halfway between the two colours. The result is opaque,
        ' because FromArgb with three arguments sets alpha to 255.
        percent = (value - minvalue) / (maxValue - minvalue)
        deltaR = maxcolor.R - minColor.R
        deltaG = maxcolor.G - minColor.G
        deltaB = maxcolor.B - minColor.B

        Return Color.FromArgb(minColor.R + deltaR * percent,
                              minColor.G + deltaG * percent,
                              minColor.B + deltaB * percent)

    End Function

    ''' <summary>
    ''' Colours a solde change: minutes become hours times 2.5, clamped to ±200. Negative values
    ''' fade from white toward blue by lowering red and green; positive values fade toward red by
    ''' lowering green and blue. Example: −1200 minutes is −20 hours, scaled to −50, giving (205,
    ''' 205, 255). Zero is plain white.
    ''' </summary>
    Public Function getColor_deltaSolde(ByVal deltaSoldeMinutes As Single) As Color
        Dim deltaSoldeHours As Single = deltaSoldeMinutes / 60
        deltaSoldeHours = deltaSoldeHours * 2.5
        Dim maxDeltaSolde As Integer = 200
        If deltaSoldeHours > maxDeltaSolde Then deltaSoldeHours = maxDeltaSolde
        If deltaSoldeHours < -maxDeltaSolde Then deltaSoldeHours = -maxDeltaSolde

        Select Case deltaSoldeHours
            Case 0 'return white
                Return Color.White
            Case Is < 0 'blue to white( 255+deltasolde )
                Return Color.FromArgb(255 + deltaSoldeHours,
                                      255 + deltaSoldeHours,
                                      255)
            Case Is > 0 'white to red( from 255 to deltasolde )
                Return Color.FromArgb(255,
                                      255 - deltaSoldeHours,
                                      255 - deltaSoldeHours)
        End Select

    End Function


    ''' <summary>
    ''' Counts the number of a weekday in a given period
    ''' </summary>
    ''' <param name="periodStart">Start of the period</param>
    ''' <param name="periodEnd">End of the period</param>
    ''' <param name="wd">Weekday to be queried,expression of System.DayOfWeek</param>
    Public Function countWeekdaysinPeriod(ByVal periodStart As Date,
                                          ByVal periodEnd As Date,
                                          ByVal wd As System.DayOfWeek) As Integer
        ' Counts the days of weekday wd from periodStart through periodEnd inclusive. The loop
        ' runs one day past the end, and the isdayInPeriod test discards that extra day. Example:
        ' a two-week period from a Monday to a Sunday holds two Fridays.
        Dim fridays As Integer = 0
        Dim current As Date

        For fridayIndex As Integer = 0 To DateDiff(DateInterval.Day, periodStart, periodEnd) + 1
            current = periodStart.AddDays(fridayIndex)
            If isdayInPeriod(current, periodStart, periodEnd) AndAlso current.DayOfWeek = wd Then fridays += 1
        Next

        Return fridays

    End Function

    ''' <summary>
    ''' Retrieves the index of the string in the list
    ''' Returns -1 if the string can not be found
    ''' </summary>
    ''' <param name="lst">List of strings to be queried</param>
    ''' <param name="querystring">string to be found bu it's index</param>
    Public Function getStringListIndex(ByRef lst As List(Of String),
                                       ByVal querystring As String) As Integer
        ' Returns the index of the first exact match, or -1.
        For a As Integer = 0 To lst.Count - 1
            If lst(a) = querystring Then Return a
        Next
        Return -1
    End Function

    'returns the string of the file's path based on the complete shift plan
    'the path cannot be retrieved from the settings, as these don't save the starttime and endtime of the complete shift plan
    ''' <param name="useTempFolder">should be useTempFolder to true when called by a thread</param>
    Public Function getShiftPlanFolderName(ByRef cp As clsShiftPlan, ByVal useTempFolder As Boolean) As String
        ' Plan folders follow the layout pdfOutputFolder\yyyy\MM.yyyy. With useTempFolder set, the
        ' temporary folder is returned instead.
        If useTempFolder Then Return tempFolder
        Dim result As String = pdfOutputFolder & "\" & cp.validity.ToString("yyyy") & "\" & cp.validity.ToString("MM.yyyy")
        Return result
    End Function

    ''' <summary>
    ''' Same layout built from a date; any March date gives &lt;year&gt;\03.&lt;year&gt;.
    ''' </summary>
    Public Function getShiftPlanFolderName(ByVal inDate As Date, ByVal useTempFolder As Boolean) As String
        If useTempFolder Then Return tempFolder
        Dim result As String = pdfOutputFolder & "\" & inDate.ToString("yyyy") & "\" & inDate.ToString("MM.yyyy")
        Return result
    End Function

    ''' <summary>
    ''' Year folder only, with the year padded to four digits.
    ''' </summary>
    Public Function getShiftPlanFolderName(ByVal queryYear As Integer, ByVal useTempFolder As Boolean) As String
        If useTempFolder Then Return tempFolder
        Return pdfOutputFolder & "\" & queryYear.ToString("0000")
    End Function

    ''' <summary>
    ''' Returns the pdf filename for a given complete shift plan. If more data is specified then the filename would contain exchange data
    ''' </summary>
    ''' <param name="cp"></param>
    Public Function getShiftPlanPDFfilename(ByRef cp As clsShiftPlan, ByVal userAbbreviation As String) As String
        ' Builds the name from the first three characters of the month name in monthStr (index
        ' month − 1), a dot and the year, plus "_" and the user abbreviation when one is given.
        Return "Shiftplan_" & Mid(monthStr(cp.validity.Month - 1), 1, 3) & "." & cp.validity.ToString("yyyy") & IIf(userAbbreviation = "", "", "_" & userAbbreviation) & ".pdf"
    End Function

    ''' <summary>
    ''' Same naming as the PDF file, with the .xlsx extension.
    ''' </summary>
    Public Function getShiftPlanXLSXfilename(ByRef cp As clsShiftPlan, ByVal userAbbreviation As String) As String
        Return "Shiftplan_" & Mid(monthStr(cp.validity.Month - 1), 1, 3) & "." & cp.validity.ToString("yyyy") & IIf(userAbbreviation = "", "", "_" & userAbbreviation) & ".xlsx"
    End Function

    'returns the filename of the cet file for a given shiftplan
    Public Function getCETExcelFileName(ByRef sp As clsShiftPlan) As String
        ' Uses the full month name from monthStr, not its first three characters.
        Return "Fichier CET " & monthStr(sp.validity.Month - 1) & " " & sp.validity.ToString("yyyy") & ".xlsx"
    End Function

    Public Function getNuitsPresteesExcelFileName(ByVal queryYear As Integer) As String
        Return "Nuits prestées service MET " & queryYear.ToString("0000") & ".xlsx"
    End Function

    Public Function getExtraSoldeExcelFileName(ByVal fileTag As String) As String
        Return "Extra solde service MET " & fileTag & ".xlsx"
    End Function

    'returns the filename of the primes file for a given shiftplan
    Public Function getPrimesExcelFileName(ByRef sp As clsShiftPlan) As String
        ' Both overloads build the same name, this one from a plan's validity and the next one
        ' from a date.
        Return "primes d'astreinte_ " & monthStr(sp.validity.Month - 1) & "_" & sp.validity.ToString("yyyy") & ".xlsx"
    End Function
    'returns the filename of the primes file for a given shiftplan
    Public Function getPrimesExcelFileName(ByVal inDate As Date) As String
        Return "primes d'astreinte_ " & monthStr(inDate.Month - 1) & "_" & inDate.ToString("yyyy") & ".xlsx"
    End Function

    ''' <summary>
    ''' returns a List of dependencies of the shift plan queryname
    ''' </summary>
    ''' <param name="queryName">shiftplan name, for which the list of dependencies(shiftplans that have this shift plan as their preceding one) is returned</param>
    Public Function getShiftPlanDependencies(ByVal queryName As String) As List(Of String)
        ' Returns the names of the sub-plans, across all complete plans, whose precedingPlanName
        ' equals queryName; these are the plans whose old soldes come from it.
        Dim l As New List(Of String)
        'checks for all shiftplans which ones have the query shiftplan as their preceding
        For cspInd As Integer = 0 To myShiftPlans.Count - 1
            With myShiftPlans(cspInd)
                For spInd As Integer = 0 To .shiftplans.shiftPlans.Count - 1
                    If .shiftplans.shiftPlans(spInd).precedingPlanName = queryName Then l.Add(.shiftplans.shiftPlans(spInd).name)
                Next
            End With
        Next
        Return l
    End Function

    'updates all of the dependent shift plans' old soldes to the new soldes of the modified shift plan, called source
    'after updating all old soldes, saves the complete shift plan
    'then starts this function again for the dependencies of the updated shift plan
    Public Sub updateDependenciesSoldes(ByVal spSource As clsShiftPlan, ByVal dep As List(Of String))
        'work loop: updates old values of a all dependencies "dep" with the values of the shiftplan given "spSource"

        Dim toSaveSP As clsCompleteShiftPlan
        ' Passes soldes down a chain of plans. For each dependent name, the containing plan and
        ' index are found. The source's new solde amounts are written as the dependent's old
        ' amounts, the container is saved, and the routine calls itself with that plan as the new
        ' source. A name that is not found ends the whole routine, skipping any later dependents
        ' and the PDF queue step. Otherwise, after all dependents, the source is queued for PDF
        ' regeneration unless it is hidden or already queued.
        Dim toSaveSPIndex As Integer
        Dim deps As List(Of String)

        For dInd As Integer = 0 To dep.Count - 1
            toSaveSP = getContainingCompleteShiftPlan(dep(dInd))
            toSaveSPIndex = getShiftPlanIndex(toSaveSP, dep(dInd))
            'Not found
            If IsNothing(toSaveSP) Then Exit Sub
            If toSaveSPIndex = -1 Then Exit Sub
            'updates the old soldes
            With toSaveSP.shiftplans.shiftPlans(toSaveSPIndex)
                With .soldes
                    Dim agentbbr As String
                    Dim spSoldeType As clsSoldeDetail.SoldeType
                    For us As Integer = 0 To spSource.soldes.usersoldes.Count - 1
                        'checks for every usersoldes
                        agentbbr = spSource.soldes.usersoldes(us).agentAbbr
                        'checks for the types
                        For sc As Integer = 0 To spSource.soldes.usersoldes(us).soldes.Count - 1
                            spSoldeType = spSource.soldes.usersoldes(us).soldes(sc).type
                            Select Case spSoldeType
                                'conge and yearly cet are not carried over from december
                                Case clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeType.SoldeType_YearlyCet
                                    ' A source plan starting in December does not pass on its
                                    ' conge and yearly CET amounts; CET and every other solde type
                                    ' are always passed on.
                                    If spSource.validityStart.Month <> 12 Then
                                        Dim newresult As Integer = spSource.soldes.usersoldes(us).soldes(sc).newAmount
                                        .updateOldSolde(agentbbr, spSoldeType, newresult)
                                    End If
                                Case Else
                                    Dim newresult As Integer = spSource.soldes.usersoldes(us).soldes(sc).newAmount
                                    .updateOldSolde(agentbbr, spSoldeType, newresult)
                            End Select
                        Next
                    Next
                End With
            End With
            ' The container is saved with its updated old soldes before the dependents of this
            ' plan are processed.
            toSaveSP.saveToFile("")
            deps = getShiftPlanDependencies(dep(dInd))
            'runs the function again for the dependencies of the updated shift plan
            updateDependenciesSoldes(toSaveSP.shiftplans.shiftPlans(toSaveSPIndex), deps)
        Next
        If Not recreateShiftPlanPDF.Contains(spSource.name) AndAlso Not spSource.isHidden Then recreateShiftPlanPDF.Add(spSource.name)
    End Sub

    ''' <summary>
    ''' Writes each agent's _save_new CET, conge and yearly CET values, as left by
    ''' calculateAgentHours, into the plan's soldes as new amounts, then passes them on to dependent
    ''' plans. Agents whose hours were not calculated for this plan write whatever their fields
    ''' hold. Any exception is logged and returns False.
    ''' </summary>
    Public Function updateAgentSoldes(ByRef sp As clsShiftPlan) As Boolean
        Try

            With mysett.agents
                For aInd As Integer = 0 To .agents.Count - 1
                    With .agents(aInd)
                        sp.soldes.setSolde(.abbreviation, clsSoldeDetail.SoldeType.SoldeType_Cet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, ._save_newCet_Minutes)
                        sp.soldes.setSolde(.abbreviation, clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, ._save_newConge_hours)
                        sp.soldes.setSolde(.abbreviation, clsSoldeDetail.SoldeType.SoldeType_YearlyCet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, ._save_newYearlyCet_Minutes)
                    End With
                Next
            End With

            updateDependenciesSoldes(sp, getShiftPlanDependencies(sp.name))

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: updateAgentSoldes" & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace)
            Return False
        End Try
    End Function

    Public Sub changePrecedingshiftplan(ByVal oldShiftplanName As String, ByVal newShiftPlanName As String)

    End Sub

#Region "timesUsed"

    ''' <summary>
    ''' For example, 3 gives "(3 times used)".
    ''' </summary>
    Public Function getTimesUsedStr(ByVal timesUsed As Integer) As String
        Return "(" & timesUsed & " times used)"
    End Function

    ''' <summary>
    ''' Total references to a shift type across office types, daily requirement options and
    ''' meetings; zero means no settings entry refers to it.
    ''' </summary>
    Public Function timesUsed_ShiftType(ByVal shiftTypeAbbr As String) As Integer
        Return timesUsed_ShiftType_in_OfficeTypes(shiftTypeAbbr) +
               timesUsed_ShiftType_in_DailyRequirements(shiftTypeAbbr) +
               timesUsed_ShiftType_in_Meetings(shiftTypeAbbr)
    End Function

    ''' <summary>
    ''' Counts the office types that list the shift type among their possible shift types; an office
    ''' that lists it twice counts twice.
    ''' </summary>
    Public Function timesUsed_ShiftType_in_OfficeTypes(ByVal shiftTypeAbbr As String) As Integer
        Dim timesUsed As Integer = 0
        With mysett.officetypes
            For o As Integer = 0 To .officetype.Count - 1
                With .officetype(o)
                    For ost As Integer = 0 To .possibleShiftTypes.possibleShiftTypes.Count - 1
                        If .possibleShiftTypes.possibleShiftTypes(ost).name = shiftTypeAbbr Then timesUsed += 1
                    Next
                End With
            Next
        End With
        Return timesUsed
    End Function

    ''' <summary>
    ''' Counts the requirement options, across every daily requirement set, that use the shift type.
    ''' </summary>
    Public Function timesUsed_ShiftType_in_DailyRequirements(ByVal shiftTypeAbbr As String) As Integer
        Dim timesUsed As Integer = 0
        With mysett.dailyrequirements
            For o As Integer = 0 To .dailyrequirements.Count - 1
                With .dailyrequirements(o)
                    For r As Integer = 0 To .requirement.Count - 1
                        With .requirement(r)
                            For rs As Integer = 0 To .requirementoption.Count - 1
                                With .requirementoption(rs)
                                    If .shifttype = shiftTypeAbbr Then timesUsed += 1
                                End With
                            Next
                        End With
                    Next
                End With
            Next
        End With
        Return timesUsed
    End Function

    ''' <summary>
    ''' Counts matches among both the dispensed and the rewarded shift entries of each meeting.
    ''' </summary>
    Public Function timesUsed_ShiftType_in_Meetings(ByVal shiftTypeAbbr As String) As Integer
        Dim timesUsed As Integer = 0
        With mysett.meetings
            For m As Integer = 0 To .meetings.Count - 1
                With .meetings(m)
                    For di As Integer = 0 To .dispensedshifts.Count - 1
                        If .dispensedshifts(di).shifttype = shiftTypeAbbr Then timesUsed += 1
                    Next
                    For ri As Integer = 0 To .rewardedshifts.Count - 1
                        If .rewardedshifts(ri).shifttype = shiftTypeAbbr Then timesUsed += 1
                    Next
                End With
            Next
        End With
        Return timesUsed
    End Function

    ''' <summary>
    ''' Total references to an office type across the agents' work periods, daily requirements and
    ''' meetings.
    ''' </summary>
    Public Function timesUsed_OfficeType(ByVal officetypeAbbr As String) As Integer
        Return timesUsed_OfficeType_in_Agents(officetypeAbbr) +
               timesUsed_OfficeType_in_DailyRequirements(officetypeAbbr) +
               timesUsed_OfficeType_in_Meetings(officetypeAbbr)
    End Function

    ''' <summary>
    ''' Counts every work period of every agent that lists the office among its possible offices, so
    ''' one agent can count several times.
    ''' </summary>
    Public Function timesUsed_OfficeType_in_Agents(ByVal officetypeAbbr As String) As Integer
        Dim timesUsed As Integer = 0
        With mysett.agents
            For a As Integer = 0 To .agents.Count - 1
                With .agents(a)
                    For wp As Integer = 0 To .workPeriods.workingPeriod.Count - 1
                        With .workPeriods.workingPeriod(wp)
                            For pot As Integer = 0 To .possibleOfficeTypes.possibleOffices.Count - 1
                                With .possibleOfficeTypes.possibleOffices(pot)
                                    If .officeAbbr = officetypeAbbr Then timesUsed += 1
                                End With
                            Next
                        End With
                    Next
                End With
            Next
        End With
        Return timesUsed
    End Function

    Public Function timesUsed_OfficeType_in_DailyRequirements(ByVal officetypeAbbr As String) As Integer
        Dim timesUsed As Integer = 0
        With mysett.dailyrequirements
            For o As Integer = 0 To .dailyrequirements.Count - 1
                With .dailyrequirements(o)
                    For r As Integer = 0 To .requirement.Count - 1
                        With .requirement(r)
                            For rs As Integer = 0 To .requirementoption.Count - 1
                                With .requirementoption(rs)
                                    If .officetype = officetypeAbbr Then timesUsed += 1
                                End With
                            Next
                        End With
                    Next
                End With
            Next
        End With
        Return timesUsed
    End Function

    Public Function timesUsed_OfficeType_in_Meetings(ByVal officetypeAbbr As String) As Integer
        Dim timesUsed As Integer = 0
        With mysett.meetings
            For m As Integer = 0 To .meetings.Count - 1
                With .meetings(m)
                    For di As Integer = 0 To .dispensedshifts.Count - 1
                        If .dispensedshifts(di).shifttype = officetypeAbbr Then timesUsed += 1
                    Next
                End With
            Next
        End With
        Return timesUsed
    End Function

#End Region

#Region "conge and specialoccurrence functions"

    ''' <summary>
    ''' Removes imported plain conge from a plan. Each shift with office "Con" and shift "C" or "-"
    ''' that is not tied to a special occurrence becomes a free "Fre"/"-" shift, with its comment
    ''' and its wish, sick and trainee flags cleared. Other conge shift types, such as "CET" or
    ''' "{C}", stay. Every agent's hours and solde display are then recalculated, because conge
    ''' shifts feed calculateAgentHours.
    ''' </summary>
    Public Sub killConge(ByRef sp As clsShiftPlan)
        With sp.days
            For d As Integer = 0 To .days.Count - 1
                With .days(d)
                    For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                        With .agentshifts.agentshifts(ash)
                            'modifies conge and malades, but nothing else
                            If .specialOccurrenceLink = "" AndAlso .officetype = "Con" AndAlso (.shifttype = "C" Or .shifttype = "-") Then
                                .officetype = "Fre"
                                .shifttype = "-"
                                .comment = ""
                                .isWish = False
                                .isMal = False
                                .isTrainee = False
                            End If
                        End With
                    Next
                End With
            Next
        End With

        For a As Integer = 0 To mysett.agents.agents.Count - 1
            calculateAgentHours(sp, a)
            displayShiftPlanAgentSoldes(sp, a, False)
        Next
    End Sub

    ''' <summary>
    ''' Writes approved and ongoing conges from the conge list into the plan. Each conge overlapping
    ''' the plan is clipped to the plan's days by day of the month and reached as days(day − 1), so
    ''' the plan must start on the first of a month. On a workday the agent's shifts are removed and
    ''' a "Con" shift is added; on weekends, free days and half free days the added shift is
    ''' "Con"/"-". Each new shift is redrawn in the grid, and every agent is recalculated at the
    ''' end.
    ''' </summary>
    Public Sub reimportConge(ByRef sp As clsShiftPlan)
        Dim startDate As Integer
        Dim endDate As Integer
        Dim congeDays As Integer
        Dim agentname As String
        Dim tempdate As Date
        Dim dt As clsShiftPlanDay.dayTypeEnum
        Dim agshlist As List(Of clsAgentShift)

        For c As Integer = 0 To myCongeList.conges.conge.Count - 1
            With myCongeList.conges.conge(c)
                If .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Approved Or .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing Then
                    If doPeriodsInterfere(.startDate, .endDate, sp.validityStart, sp.validityEnd) Then
                        startDate = .startDate.Day
                        endDate = .endDate.Day
                        If .startDate < sp.validityStart Then
                            startDate = 1
                        End If

                        If .endDate > sp.validityEnd Then
                            endDate = sp.validityEnd.Day
                        End If

                        ' Example: a conge running from the 28th of the previous month to the 3rd
                        ' covers days 1 to 3 here, which is 3 days.
                        congeDays = endDate - startDate + 1 'startdate = 31-31+1(=1)

                        'conge loop
                        'first day starts at the start's day
                        tempdate = New Date(sp.validityStart.Year, sp.validityStart.Month, startDate)
                        agentname = .agent

                        For cd As Integer = 0 To congeDays - 1
                            dt = getDaytype(tempdate)

                            Select Case dt
                                Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                                    sp.days.days(startDate + cd - 1).killAllShiftsForUser(agentname)

                                    ' The CET flag is checked first, so a CET conge gets "CET"
                                    ' whether it is approved or ongoing; otherwise "C" is used
                                    ' when approved and "{C}" while ongoing.
                                    If .isCetConge Then
                                        sp.days.days(startDate + cd - 1).agentshifts.agentshifts.Add(New clsAgentShift(agentname, "Con", "CET", sp.days.days(startDate + cd - 1).validity))
                                    ElseIf .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Approved Then
                                        sp.days.days(startDate + cd - 1).agentshifts.agentshifts.Add(New clsAgentShift(agentname, "Con", "C", sp.days.days(startDate + cd - 1).validity))
                                    ElseIf .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing Then
                                        sp.days.days(startDate + cd - 1).agentshifts.agentshifts.Add(New clsAgentShift(agentname, "Con", "{C}", sp.days.days(startDate + cd - 1).validity))
                                    End If

                                Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday, clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday, clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                                    sp.days.days(startDate + cd - 1).killAllShiftsForUser(agentname)
                                    sp.days.days(startDate + cd - 1).agentshifts.agentshifts.Add(New clsAgentShift(agentname, "Con", "-", sp.days.days(startDate + cd - 1).validity))

                            End Select
                            'displays just the day the change has been saved
                            agshlist = New List(Of clsAgentShift)
                            'adds the new conge agentshift with the office set
                            agshlist.Add(sp.days.days(startDate + cd - 1).agentshifts.agentshifts(sp.days.days(startDate + cd - 1).agentshifts.agentshifts.Count - 1))

                            ' The last shift of the day is the one just added, because Add
                            ' appends, so only that shift is redrawn.
                            displayShiftPlan_agentshift(frmShiftPlan.dgvShiftPlan, sp, agshlist, "", True)
                            tempdate = tempdate.AddDays(1)
                        Next
                    End If
                End If
            End With
        Next

        'resets the number of minutes of the agent and calculate the total amount of hours for the agent
        For a As Integer = 0 To mysett.agents.agents.Count - 1
            calculateAgentHours(sp, a)
            displayShiftPlanAgentSoldes(sp, a, False)
        Next
    End Sub

    ''' <summary>
    ''' Undoes reimportSpecialOccurrences. Comments flagged as coming from a special occurrence are
    ''' removed, and every shift that carries a special occurrence link becomes a free "Fre"/"-"
    ''' shift with its link, comment and flags cleared. Every agent is then recalculated and
    ''' redisplayed.
    ''' </summary>
    Public Sub killSpecialOccurrences(ByRef sp As clsShiftPlan)
        'remove all comments tagged with specialOccurrence
        Dim i As Integer = 0
        ' The index only advances when nothing was removed, so a flagged comment that moves into
        ' position i after RemoveAt is not skipped.
        Do Until i >= sp.comments.Count
            If sp.comments(i).fromSpecialOccurrence = True Then
                sp.comments.RemoveAt(i)
            Else
                i += 1
            End If
        Loop

        With sp.days
            For d As Integer = 0 To .days.Count - 1
                With .days(d)
                    For ash As Integer = 0 To .agentshifts.agentshifts.Count - 1
                        With .agentshifts.agentshifts(ash)
                            If .specialOccurrenceLink <> "" Or .specialOccurrenceLink <> "" Then
                                .specialOccurrenceLink = ""
                                .officetype = "Fre"
                                .shifttype = "-"
                                .comment = ""
                                .isWish = False
                                .isMal = False
                                .isTrainee = False
                            End If
                        End With
                    Next
                End With
            Next
        End With

        For a As Integer = 0 To mysett.agents.agents.Count - 1
            calculateAgentHours(sp, a)
            displayShiftPlanAgentSoldes(sp, a, False)
        Next
    End Sub

    ''' <summary>
    ''' Writes special occurrences into the plan. Each one that overlaps the plan adds a comment
    ''' flagged as coming from a special occurrence. When it overrides shifts, each listed agent
    ''' gets a new shift linked to it by name for each clipped day, replacing the agent's other
    ''' shifts that day; the first clipped day also carries the name as the shift comment. Days are
    ''' indexed as in reimportConge, so the plan must start on the first of a month.
    ''' </summary>
    Public Sub reimportSpecialOccurrences(ByRef sp As clsShiftPlan)
        Dim startDate As Integer
        Dim endDate As Integer
        Dim specialOccurrenceDays As Integer
        Dim tempDate As Date
        Dim dt As clsShiftPlanDay.dayTypeEnum
        Dim ash As clsAgentShift
        Dim agshlist As List(Of clsAgentShift)

        'insert the special occurrences as comments
        For s As Integer = 0 To mySpecialOccurrences.specialOccurrences.Count - 1
            With mySpecialOccurrences.specialOccurrences(s)
                If doPeriodsInterfere(.startDate, .endDate, sp.validityStart, sp.validityEnd) Then
                    'adds the special occurrence as comment
                    sp.comments.Add(New clsComment(.name, .name, True))
                    Dim spCommentIndex As Integer = sp.comments.Count - 1

                    'period display
                    startDate = .startDate.Day
                    endDate = .endDate.Day
                    If .startDate < sp.validityStart Then
                        startDate = 1
                    End If
                    If .endDate > sp.validityEnd Then
                        endDate = sp.validityEnd.Day
                    End If
                    specialOccurrenceDays = endDate - startDate + 1
                    tempDate = New Date(sp.validityStart.Year, sp.validityStart.Month, startDate)

                    For so As Integer = 0 To specialOccurrenceDays - 1

                        If .overridesShifts Then
                            'if the special occurrence overrides the shifts, we do the deleting and recreating of the shifts.
                            'we do it for every agent affected by the special occurrence
                            For a As Integer = 0 To .agentList.Count - 1
                                ash = Nothing
                                dt = getDaytype(tempDate)

                                Select Case .officeOverride
                                    ' Travel ("Voy") uses "VD" on the first and last clipped day
                                    ' and "V" on the days between, whatever the day type. Example:
                                    ' four days give VD, V, V, VD, and a single day gives VD.
                                    ' Because of clipping, the plan's first or last day becomes
                                    ' "VD" even when the occurrence continues beyond it.
                                    Case "Voy"  'special case: voy
                                        If so = 0 Or so = specialOccurrenceDays - 1 Then
                                            ash = New clsAgentShift(.agentList(a), "Voy", "VD", sp.days.days(startDate + so - 1).validity)
                                        Else
                                            ash = New clsAgentShift(.agentList(a), "Voy", "V", sp.days.days(startDate + so - 1).validity)
                                        End If
                                    Case Else
                                        ' Other overrides use the configured office and shift on
                                        ' workdays and half free days. On weekends and free days
                                        ' the agent gets "-" in office "Mal" for a "con_mal"
                                        ' occurrence, and in "Con" otherwise.
                                        Select Case dt
                                            Case clsShiftPlanDay.dayTypeEnum.dayType_Workday, clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                                                ash = New clsAgentShift(.agentList(a), .officeOverride, .shiftOverride, sp.days.days(startDate + so - 1).validity)

                                            Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday, clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday

                                                If .soType = "con_mal" Then
                                                    ash = New clsAgentShift(.agentList(a), "Mal", "-", sp.days.days(startDate + so - 1).validity)
                                                Else
                                                    ash = New clsAgentShift(.agentList(a), "Con", "-", sp.days.days(startDate + so - 1).validity)
                                                End If

                                            Case Else
                                                MyLog.AddToLogFile("modFunctions: select case dt (weekdaytype) ended in Case Else")
                                        End Select

                                End Select

                                ash.specialOccurrenceLink = mySpecialOccurrences.specialOccurrences(s).name

                                'if this is the first day of the special occurrence, we write the comment of the special occurrence as a comment for the agent
                                If so = 0 Then ash.comment = mySpecialOccurrences.specialOccurrences(s).name

                                ' The agent's existing shifts are removed before the new one is
                                ' appended, so the agent keeps one shift that day and the redraw
                                ' below can take the last entry.
                                sp.days.days(startDate + so - 1).killAllShiftsForUser(ash.agentAbbr)
                                sp.days.days(startDate + so - 1).agentshifts.agentshifts.Add(ash)

                                agshlist = New List(Of clsAgentShift)
                                agshlist.Add(sp.days.days(startDate + so - 1).agentshifts.agentshifts(sp.days.days(startDate + so - 1).agentshifts.agentshifts.Count - 1))
                                displayShiftPlan_agentshift(frmShiftPlan.dgvShiftPlan, sp, agshlist, "", True)
                            Next
                        End If

                        tempDate = tempDate.AddDays(1)
                    Next
                End If

            End With
        Next

        For a As Integer = 0 To mysett.agents.agents.Count - 1
            calculateAgentHours(sp, a)
            displayShiftPlanAgentSoldes(sp, a, False)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Opens a file or folder with the program the desktop associates with it, as Process.Start does
    ''' on Windows. Mono on Linux opens no document itself ("Access denied"), so there the desktop's
    ''' opener xdg-open gets the full path.
    ''' </summary>
    Public Function startWithShell(ByVal fileName As String) As Process
        ' On Unix the full path is wrapped in double quotes so that a path containing spaces
        ' reaches xdg-open as one argument. The Process returned there is the xdg-open process.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Return Process.Start("xdg-open", """" & IO.Path.GetFullPath(fileName) & """")
        Return Process.Start(fileName)
    End Function

End Module
