''' <summary>
''' Works out a year's public holidays and other notable days, and classifies any date for the shift
''' plans. Fixed holidays are built from month and day, while the movable ones are day offsets from
''' an Easter Sunday computed from the year; getFreeDay joins both, and the classification and
''' listing methods call it. getDaytype turns a date into a day type, getFreeDaytype_Str and
''' getOtherDay_Str give a display label, and getCongeCCDates lists holidays that fall on a weekend.
''' setSpIndices and the getCC_CongeDays overloads read the shared myShiftPlans and CC_Conge lists.
''' </summary>
Module modDateTime
    ' the correct type of day is defined by that function
    'the general function, should be used to determine the type of day (selectstate in form main)
    ' to make efficient easy, it should also be possible by obtaining the index of selected day to return the type fo that day
    ' make it dependable of the year however...


    Public Enum FreeDayEnum
        ''' <summary>
        ''' Member order matters: getFreeDaytype_Str loops over the values 0 to 16 and uses each one
        ''' as an index into FreeDayStr, so a new member must be added at the same position in both.
        ''' </summary>
        FREEDAY_NeiYoer
        FREEDAY_Fuesend
        FREEDAY_FuesMeindeg
        FREEDAY_Ouschteren
        FREEDAY_OuschterMeindeg
        FREEDAY_1tenMee
        FREEDAY_EuropeDay
        FREEDAY_NationalFeierdaag
        FREEDAY_MariaHimmelfahrt
        FREEDAY_AllerHelligen
        FREEDAY_Päischten
        FREEDAY_PäischtMeindeg
        FREEDAY_PäischtDensdeg
        FREEDAY_ChristiHimmelfahrt
        FREEDAY_HellegOwend
        FREEDAY_Chreschtdaag
        FREEDAY_StiewesDaag
    End Enum
    ''' <summary>
    ''' One French label per FreeDayEnum member, in the same order (17 entries for 17 members).
    ''' </summary>
    Public FreeDayStr() As String = {"Nouvel An", "Carnaval", "L. de Carnaval", "Pâcques", "Lundi de Pâques",
                                     "Fête du travail", "Jour de l'Europe", "Fête Nationale", _
                                     "Assomption", "Toussaint", "Pentecôte", "L. de pentecôte", _
                                     "M. de pentecôte", "Ascension", "Veillé de noël", "Noël", _
                                     "St. Etienne"}

    ''' <summary>
    ''' Reads a date in the day.month.year form that the program writes, whatever the culture. Any
    ''' other text is read with CDate, which follows the current culture.
    ''' </summary>
    Public Function parseDate(ByVal text As String) As Date
        Dim d As Date
        ' The "d" and "M" patterns take one or two digits, so 5.3.2024 and 05.03.2024 both give 5
        ' March. The year must have four digits, so 5.3.24 goes on to CDate, which throws if the
        ' current culture cannot read the text either.
        If Date.TryParseExact(text, "d.M.yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
            Return d
        End If
        Return CDate(text)
    End Function

    ''' <summary>
    ''' Fixed-date holidays return from the first Select before Easter is computed. Only the movable
    ''' ones pay for the Easter calculation.
    ''' </summary>
    Public Function getFreeDay(ByVal freeDayType As FreeDayEnum, ByVal inyear As Integer) As Date

        Select Case freeDayType
            Case FreeDayEnum.FREEDAY_NeiYoer
                getFreeDay = New Date(inyear, 1, 1)
                Exit Function
            Case FreeDayEnum.FREEDAY_1tenMee
                getFreeDay = New Date(inyear, 5, 1)
                Exit Function
            Case FreeDayEnum.FREEDAY_EuropeDay
                getFreeDay = New Date(inyear, 5, 9)
                Exit Function
            Case FreeDayEnum.FREEDAY_NationalFeierdaag
                getFreeDay = New Date(inyear, 6, 23)
                Exit Function
            Case FreeDayEnum.FREEDAY_MariaHimmelfahrt
                getFreeDay = New Date(inyear, 8, 15)
                Exit Function
            Case FreeDayEnum.FREEDAY_AllerHelligen
                getFreeDay = New Date(inyear, 11, 1)
                Exit Function
            Case FreeDayEnum.FREEDAY_HellegOwend
                getFreeDay = New Date(inyear, 12, 24)
                Exit Function
            Case FreeDayEnum.FREEDAY_Chreschtdaag
                getFreeDay = New Date(inyear, 12, 25)
                Exit Function
            Case FreeDayEnum.FREEDAY_StiewesDaag
                getFreeDay = New Date(inyear, 12, 26)
                Exit Function
        End Select

        '############################################################
        'The rest of the days requires Easter
        'and thus the precomputation of this day:
        Dim easterDate As Date = getFreeDay_Ousteren(inyear)

        '############################
        '############################
        'Following are relative days:

        Select Case freeDayType
            ' All offsets are in days from Easter Sunday. -49 and -48 give the Sunday and Monday
            ' seven weeks before, +39 the Thursday, and +49, +50 and +51 the Sunday, Monday and
            ' Tuesday seven weeks after. For 2024 (Easter 31 March), +39 gives 9 May.
            Case FreeDayEnum.FREEDAY_Ouschteren
                getFreeDay = easterDate
            Case FreeDayEnum.FREEDAY_OuschterMeindeg
                getFreeDay = DateAdd(DateInterval.Day, 1, easterDate)
            Case FreeDayEnum.FREEDAY_ChristiHimmelfahrt
                getFreeDay = DateAdd(DateInterval.Day, 39, easterDate)
            Case FreeDayEnum.FREEDAY_Fuesend
                getFreeDay = DateAdd(DateInterval.Day, -49, easterDate)
            Case FreeDayEnum.FREEDAY_FuesMeindeg
                getFreeDay = DateAdd(DateInterval.Day, -48, easterDate)
            Case FreeDayEnum.FREEDAY_Päischten
                getFreeDay = DateAdd(DateInterval.Day, 49, easterDate)
            Case FreeDayEnum.FREEDAY_PäischtMeindeg
                getFreeDay = DateAdd(DateInterval.Day, 50, easterDate)
            Case FreeDayEnum.FREEDAY_PäischtDensdeg
                getFreeDay = DateAdd(DateInterval.Day, 51, easterDate)
            ' Only reached for a value outside the enum. Nothing gives the default Date, which
            ' equals no real holiday in the callers' comparisons.
            Case Else
                getFreeDay = Nothing
        End Select
    End Function
    ''' <summary>
    ''' Checks run in a fixed order and the first match wins. The birthday test compares only month
    ''' and day, so it hits every year. It runs only when loginIndex is not -1, and it reads that
    ''' agent from mysett.
    ''' </summary>
    Public Function getOtherDay_Str(ByVal indate As Date) As String

        If indate = modDateTime.getMothersDay(indate.Year) Then
            Return "Fête des mères"
        ElseIf indate = modDateTime.getFathersDay(indate.Year) Then
            Return "Fête des pères"
        ElseIf indate.Month = 12 And indate.Day = 6 Then
            Return "St. Nicolas"
        ElseIf indate = modDateTime.getValentinesDays(indate.Year) Then
            Return "St. Valentin"
        Else
            If loginIndex <> -1 Then
                If mysett.agents.agents(loginIndex).dateOfBirth.Month = indate.Month And mysett.agents.agents(loginIndex).dateOfBirth.Day = indate.Day Then
                    Return "Anniversaire"
                End If
            End If
            Return ""
        End If
       
    End Function
    Public Function getFreeDaytype_Str(ByVal indate As Date) As String

        Dim freeDaystr As String = ""
        ' The integer i is passed as a FreeDayEnum. Every movable holiday recomputes Easter on
        ' each call. The loop does not stop on a match, so when two holidays share a date the
        ' later index wins. In 2024 Europe Day and Ascension both fall on 9 May, and the result is
        ' "Ascension".
        For i = 0 To 16
            If indate = modDateTime.getFreeDay(i, indate.Year) Then
                freeDaystr = modDateTime.FreeDayStr(i)
            End If
        Next
        Return freeDaystr
    End Function
    ''' <summary>
    ''' Finds Easter Sunday from the remainders of the year modulo 19, 4 and 7. The Sonntag value
    ''' counts days from 1 March, so values above 31 run into April.
    ''' </summary>
    Public Function getFreeDay_Ousteren(inyear As Integer) As Date
        Dim Sonntag As Integer, tagm As Integer
        Dim tagj As Integer, a As Integer, b As Integer, c As Integer, d As Integer, e As Integer, m As Integer, n As Integer

        'select start numbers m,n within the  given year range
        Select Case inyear
            Case 1700 To 1799
                m = 23
                n = 3
            Case 1800 To 1899
                m = 23
                n = 4
            Case 1900 To 2099
                m = 24
                n = 5
            Case 2100 To 2199
                m = 24
                n = 6
        End Select

        'Schritt 1
        a = inyear Mod 19
        c = inyear Mod 4
        d = inyear Mod 7

        'Schritt 2
        e = (19 * a + m) Mod 30
        b = (2 * c + 4 * d + 6 * e + n) Mod 7

        Sonntag = (22 + e + b)

        'Schritt 3
        If Sonntag > 31 Then
            'April (tagm)
            tagm = (Sonntag - 31)
            ' Two special cases pull the date back one week: April 26 always becomes April 19, and
            ' April 25 becomes April 18 only when e=28 and a>10.
            If tagm = 26 Then tagm = 19
            If e = 28 And a > 10 And tagm = 25 Then tagm = 18
            getFreeDay_Ousteren = New Date(inyear, 4, tagm)
        Else
            'März (tagm)
            tagm = Sonntag
            getFreeDay_Ousteren = New Date(inyear, 3, tagm)
        End If
    End Function

    Public Function getDaytype(ByVal indate As Date) As clsShiftPlanDay.dayTypeEnum
        ' Drops the time of day so that the comparisons against the midnight dates from getFreeDay
        ' can match.
        indate = indate.Date
        ' Sunday is tested before any holiday, so a holiday that falls on a Sunday is reported as
        ' a Sunday.
        If indate.DayOfWeek = DayOfWeek.Sunday Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Sunday
        End If
        Dim test As Date = getFreeDay(FreeDayEnum.FREEDAY_NeiYoer, indate.Year)
        ' Full holidays are tested first and the two half days after them. The Sunday and Monday
        ' seven weeks before Easter are not tested, so they get their plain weekday type.
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_NeiYoer, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If

        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_Ouschteren, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_OuschterMeindeg, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_1tenMee, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_EuropeDay, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_ChristiHimmelfahrt, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_Päischten, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_PäischtMeindeg, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_MariaHimmelfahrt, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_NationalFeierdaag, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_AllerHelligen, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_Chreschtdaag, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_StiewesDaag, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_Freeday
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_PäischtDensdeg, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
        End If
        If indate = modDateTime.getFreeDay(FreeDayEnum.FREEDAY_HellegOwend, indate.Year) Then
            Return clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
        End If
        ' After all holiday tests fail, Monday to Friday map to a workday and Saturday to its own
        ' type.
        Select Case indate.DayOfWeek()
            Case System.DayOfWeek.Monday, System.DayOfWeek.Tuesday, System.DayOfWeek.Wednesday, System.DayOfWeek.Thursday, System.DayOfWeek.Friday
                Return clsShiftPlanDay.dayTypeEnum.dayType_Workday
            Case System.DayOfWeek.Saturday
                Return clsShiftPlanDay.dayTypeEnum.dayType_Saturday
            Case System.DayOfWeek.Sunday
                Return clsShiftPlanDay.dayTypeEnum.dayType_Sunday
            Case Else
                Return clsShiftPlanDay.dayTypeEnum.dayType_Workday
        End Select
       
    End Function

    Public Function getValentinesDays(ByVal queryYear As Integer) As Date
        Return New Date(queryYear, 2, 14)
    End Function
    ''' <summary>
    ''' Steps forward from 1 June one day at a time and stops just after the second Sunday, then
    ''' steps back one day. For 2024 the Sundays are 2 and 9 June, so the result is 9 June.
    ''' </summary>
    Public Function getMothersDay(ByVal queryYear As Integer) As Date
        Dim cnt As Integer = 0
        Dim querydate As Date = New Date(queryYear, 6, 1)
        While cnt <> 2
            If querydate.DayOfWeek = System.DayOfWeek.Sunday Then
                cnt = cnt + 1
            End If
            querydate = querydate.AddDays(1)
        End While
        Return querydate.AddDays(-1)
    End Function
    ''' <summary>
    ''' Same stepping as getMothersDay, but it stops at the first Sunday from 1 October. For 2024
    ''' the result is 6 October.
    ''' </summary>
    Public Function getFathersDay(ByVal queryYear As Integer) As Date
        Dim cnt As Integer = 0
        Dim querydate As Date = New Date(queryYear, 10, 1)
        While cnt <> 1
            If querydate.DayOfWeek = System.DayOfWeek.Sunday Then
                cnt = cnt + 1
            End If
            querydate = querydate.AddDays(1)
        End While
        Return querydate.AddDays(-1)
    End Function

    ''' <summary>
    ''' Both ByRef outputs start at -1 and stay -1 when nothing matches. Callers must check for -1
    ''' before indexing.
    ''' </summary>
    Public Sub setSpIndices(ByVal inDate As Date, ByRef comspIndex As Integer, ByRef spIndex As Integer, Optional shiftPlanType As clsShiftPlan.shiftPlanTypeEnum = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef)
        comspIndex = -1
        spIndex = -1
        '1. find in which complete shift plan the inDate is
        For ii = 0 To myShiftPlans.Count - 1
            If inDate >= myShiftPlans.Item(ii).validityStart And inDate <= myShiftPlans.Item(ii).validityEnd Then
                'the current index matches the inDate
                comspIndex = ii
            End If
        Next


        '2.find the index of the ruling shiftplan
        Dim highestSPindex As Integer = -1
        If comspIndex <> -1 Then
            With myShiftPlans.Item(comspIndex)
                For ii = 0 To .shiftplans.shiftPlans.Count - 1
                    'find the shiftplan only if shiftPlanType is undefined
                    If shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef Then
                        If .shiftplans.shiftPlans(ii).shiftPlanType > highestSPindex Then
                            spIndex = ii
                            highestSPindex = .shiftplans.shiftPlans(ii).shiftPlanType
                        End If
                    Else
                        If .shiftplans.shiftPlans(ii).shiftPlanType = shiftPlanType Then
                            spIndex = ii
                        End If
                    End If

                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Collects ten of the holidays, leaving out Easter Sunday and Monday, the Sunday and Tuesday
    ''' seven weeks after Easter, and 24 December. It keeps those that fall on a weekend.
    ''' </summary>
    Public Function getCongeCCDates(ByVal inYear As Integer) As List(Of Date)
        '    Sunday = 1
        '    Saturday = 7
        '    Monday = 2
        '    Tuesday = 3
        '    Wednesday = 4
        '    Thursday = 5
        '    Friday = 6
        Dim congeDates As New List(Of Date)
        Dim dates As New List(Of Date)
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_NeiYoer, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_1tenMee, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_EuropeDay, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_NationalFeierdaag, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_MariaHimmelfahrt, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_AllerHelligen, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_PäischtMeindeg, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_ChristiHimmelfahrt, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_Chreschtdaag, inYear))
        dates.Add(getFreeDay(FreeDayEnum.FREEDAY_StiewesDaag, inYear))
        For i = 0 To dates.Count - 1
            ' Weekday uses its default first day, so 1 is Sunday and 7 is Saturday. Ascension (a
            ' Thursday) and the Monday seven weeks after Easter can never pass. For 2024 only 23
            ' June qualifies.
            If Weekday(dates(i)) = 1 Or Weekday(dates(i)) = 7 Then
                congeDates.Add(dates(i))
            End If
        Next
        Return congeDates
    End Function
    Public Function getCC_CongeDays(ByVal yea As Integer) As Integer
        ' Counts every entry in CC_Conge, whatever their years.
        Return CC_Conge.Count
    End Function
    ''' <summary>
    ''' Counts the CC_Conge dates in the given year and month. cnt starts at 0, so an empty list or
    ''' no match returns 0.
    ''' </summary>
    Public Function getCC_CongeDays(ByVal yea As Integer, ByVal mon As Integer) As Integer
        Dim cnt As Integer
        For c = 0 To CC_Conge.Count - 1
            With CC_Conge.Item(c)
                If CC_Conge.Item(c).Year = yea And CC_Conge.Item(c).Month = mon Then
                    cnt += 1
                End If
            End With
        Next
        Return cnt
    End Function
End Module
