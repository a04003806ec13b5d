''' <summary>
''' Builds two text reports in tbOutput for checking automatic shift planning. The primes report
''' reads a start and end date and splits the agents into two groups with a work-period check on the
''' start date. It prints each agent's possible and real prime hours against the group total.
''' test_AgentPermutations reads one day, keeps the agents with no leave or special occurrence, and
''' builds one candidate list per daily requirement. It then counts the distinct agent assignments,
''' stepping offsets with modifyOffset and resolving each step with getAgentConstellation. Both
''' reports read the shared settings in mysett.
''' </summary>
Public Class frmAutoShiftPlan

    ''' <summary>
    ''' Only the primes report is started here, so changing this call changes which report fills
    ''' tbOutput.
    ''' </summary>
    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        test_AgentPrimesEqualizer()
    End Sub

    Private Sub test_AgentPermutations()
        Dim str As String = ""
        ' On a bad date the method returns before it writes anything to tbOutput.
        If Not IsDate(tbDateStart.Text) Then
            myMessage = New Shift_plan.frmMessage("e", "Invalid date format", "Invalid date format", Nothing)
            Return
        End If
        Dim dStart As Date = CDate(tbDateStart.Text)
        str &= (dStart.ToString("dd.MM.yyyy")) & vbNewLine
        'get available agent list for dayStart
        Dim availableAgents As New List(Of Integer)
        Dim i As Integer
        For i = 0 To mysett.agents.agents.Count - 1
            Dim isAgentInConge As Boolean = False
            Dim isAgentInSpecialOccurrence As Boolean = False
            ' A lookup index of -1 means there is no entry for that day. An agent with either a
            ' leave entry or a special occurrence is left out, and availableAgents holds indexes
            ' into mysett.agents.agents.
            isAgentInConge = myCongeList.conges.getUserCongeIndexForDay(mysett.agents.agents(i).abbreviation, dStart) <> -1
            isAgentInSpecialOccurrence = mySpecialOccurrences.getAgentSpecialOccurrenceIndex(mysett.agents.agents(i).abbreviation, dStart) <> -1

            If Not (isAgentInConge Or isAgentInSpecialOccurrence) Then
                availableAgents.Add(i)
            End If
        Next
        'show list of available agents
        str &= ("Available agents: " & getAgentAbbrFromIndexList(availableAgents, True)) & vbNewLine

        'get day type of test day
        Dim daytype As clsShiftPlanDay.dayTypeEnum = getDaytype(dStart)
        Dim strDayType As String = ""
        ' Maps the day type onto the key of the daily requirement set. Sunday and Freeday share
        ' "Sunday", Saturday uses "Workday", and any other type leaves the key empty.
        Select Case daytype
            Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday, clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                strDayType = "Sunday"
            Case clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                strDayType = "Freeday_half"
            Case clsShiftPlanDay.dayTypeEnum.dayType_Workday, clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                strDayType = "Workday"
            Case Else
        End Select
        str &= ("Day type: " & strDayType) & vbNewLine

        'iterate through requirements to detect used offices
        'and against agent pool compute agent linked list (FIFO at 0)
        Dim agntLinkedList As New List(Of List(Of Integer)) 'cycler of available agents by office requirements
        ' offset and offsetmax run parallel to agntLinkedList, with one entry per requirement.
        ' Together they act as the digits and limits of the counter that modifyOffset steps.
        Dim offset As New List(Of Integer) 'intex of agent used
        Dim offsetmax As New List(Of Integer) 'max index allowed
        'index of dayrequirements for day type
        Dim x As Integer
        ' When no requirement set matches (-1), the three lists stay empty. The loop below then
        ' runs once with an empty constellation, and the count stays 0.
        x = mysett.dailyrequirements.getDailyRequirementsIndex(strDayType)
        'offices or requirements of day
        If x <> -1 Then
            Dim reqs As clsDailyRequirements
            reqs = mysett.dailyrequirements.dailyrequirements(x)
            Dim ir As Integer 'index of requirement
            For ir = 0 To reqs.requirement.Count - 1
                Dim req As clsDailyRequirement
                req = reqs.requirement(ir)
                Dim officeList As New List(Of String) 'offices list for requirement ir
                Dim na As New List(Of Integer) 'agents that can work that requirement(all term of requirement)
                str &= "Requirement:" & vbNewLine
                For rof As Integer = 0 To req.requirementoption.Count - 1
                    str &= (req.requirementoption(rof).officetype & "; " & req.requirementoption(rof).shifttype & "  ")
                    If Not officeList.Contains(req.requirementoption(rof).officetype) Then
                        officeList.Add(req.requirementoption(rof).officetype)
                    End If
                Next
                For i = 0 To availableAgents.Count - 1
                    For j = 0 To officeList.Count - 1
                        ' Each agent is checked for the single day dStart against every office of
                        ' the requirement and is added at most once, so na is the union of agents
                        ' over all those offices.
                        If mysett.agents.agents(availableAgents(i)).isAgentInOffice(dStart, dStart, officeList(j)) _
                            AndAlso Not na.Contains(availableAgents(i)) Then
                            'fall limit to office in term
                            na.Add(availableAgents(i))
                        End If
                    Next
                Next
                agntLinkedList.Add(na)
                ' An empty candidate list gives -1, so every pass hits the missing-agent branch in
                ' getAgentConstellation and nothing is counted.
                offsetmax.Add(na.Count - 1)
                offset.Add(0)
                str &= vbNewLine
                str &= ("offices:" & getStringFromListOfString(officeList) & vbNewLine)
                str &= ("can be worked by:" & getAgentAbbrFromIndexList(na, True) & vbNewLine)
                req = Nothing
                str &= vbNewLine
            Next
            reqs = Nothing
        End If
        x = Nothing

        'iterate through all permutations
        Dim l As Long = 0
        Do
            'copy team list
            Dim al As New List(Of List(Of Integer))
            ' getAgentConstellation removes the chosen agents from the later lists, so each pass
            ' works on fresh copies. Without them, agntLinkedList would lose agents for every
            ' following pass.
            For i = 0 To agntLinkedList.Count - 1
                al.Add(New List(Of Integer)(agntLinkedList(i)))
            Next
            ' Example with two requirements that both list agents {1,2}: offsets {0,0} pick 1 then
            ' 2, and {1,0} pick 2 then 1. Offsets {0,1} and {1,1} point past the one agent left
            ' and give Nothing, so the count is 2.
            Dim agentList As List(Of Integer) = getAgentConstellation(al, offset)
            If Not IsNothing(agentList) AndAlso agentList.Count > 0 Then
                l += 1
            End If
        Loop Until modifyOffset(offset, offsetmax)
        str &= "Count: " & l
        tbOutput.Text = str
    End Sub

    ''' <summary>
    ''' Advances offset like an odometer. The last entry is the lowest digit and carries into the
    ''' entry before it. Example with offsetmax {1,2}: {0,2} becomes {1,0}, and {1,2} becomes {1,3},
    ''' then {2,0}, then True. An empty offset returns True at once. An entry whose offsetmax is -1
    ''' (empty list) overflows on every pass and always carries.
    ''' </summary>
    Private Function modifyOffset(ByRef offset As List(Of Integer), offsetmax As List(Of Integer)) As Boolean
        'increment lowest offset
        Dim i As Integer
        ' An empty offset means there are no requirements, so the caller's loop stops after its
        ' first pass.
        If offset.Count = 0 Then
            Return True
        End If
        offset(offset.Count - 1) += 1
        'cycle each offset; starting from low
        For i = offset.Count - 1 To 0 Step -1
            'does offset overflow offset
            If offset(i) > offsetmax(i) Then
                ' Overflow of the first entry means every combination has been visited, and that
                ' entry is left past its limit when True is returned.
                If i = 0 Then
                    Return True
                End If
                'reset current to 0 and increment next higher
                offset(i - 1) += 1
                offset(i) = 0
            End If
        Next
        Return False
    End Function

    Private Function getAgentConstellation(allAgentsLL As List(Of List(Of Integer)),
                                           offset As List(Of Integer)) As List(Of Integer)
        ' Walks the requirements in order. It takes the agent at offset(i) in list i and removes
        ' that agent from every later list, so no agent fills two requirements and later offsets
        ' index the shortened lists. An offset past the end of its list makes the whole result
        ' Nothing. The lists passed in are changed.
        getAgentConstellation = New List(Of Integer)
        Dim i, ag, j As Integer
        For i = 0 To allAgentsLL.Count - 1
            If offset(i) <= allAgentsLL(i).Count - 1 Then
                ag = allAgentsLL(i)(offset(i))
                getAgentConstellation.Add(ag)
                'cycle through following list
                For j = i + 1 To allAgentsLL.Count - 1
                    'remove
                    allAgentsLL(j).Remove(ag)
                Next
            Else
                'no agents available for requirement
                Return Nothing
            End If
        Next
    End Function

    Private Function getAgentAbbrFromIndexList(ByVal lst As List(Of Integer), Optional withIndex As Boolean = False) As String
        Dim str As String = ""
        If lst.Count = 0 Then
            str = ""
        End If
        If lst.Count < 1 Then
            Return str
        End If
        ' With withIndex set, agents at indexes 0 and 3 render as "AB(0), CD(3)", using each
        ' agent's abbreviation. An empty list gives an empty string.
        str = mysett.agents.agents(lst(0)).abbreviation
        If withIndex Then
            str &= "(" & lst(0) & ")"
        End If
        For i = 1 To lst.Count - 1
            str &= ", " & mysett.agents.agents(lst(i)).abbreviation
            If withIndex Then
                str &= "(" & lst(i) & ")"
            End If
        Next
        Return str
    End Function

    Private Sub test_AgentPrimesEqualizer()
        Dim str As String = ""
        ' And evaluates both checks, and either invalid date writes the message and stops.
        If Not (IsDate(tbDateStart.Text) And IsDate(tbDateEnd.Text)) Then
            str = "Invalid date format. Please recheckt the entries"
            tbOutput.Text = str
            Exit Sub
        End If
        Dim dSt As Date = CDate(tbDateStart.Text)
        Dim dEd As Date = CDate(tbDateEnd.Text)
        ' The period counts both ends, so 01.03 to 31.03 gives 30 + 1 = 31 days.
        Dim lPeriodDays As Long = DateDiff(DateInterval.Day, dSt, dEd) + 1
        Dim lToDoHours As Long = getToDoHours(dSt, dEd)
        str &= ("Start date: " & dSt.ToString("dd.MM.yyyy")) & vbNewLine
        str &= ("End date: " & dEd.ToString("dd.MM.yyyy")) & vbNewLine
        str &= ("Period lenght: " & lPeriodDays & " days.") & vbNewLine
        str &= ("To Do hours: " & lToDoHours & " hours.") & vbNewLine
        str &= "----------------------------------" & vbNewLine

        Dim agList As New List(Of Integer)
        Dim agListAutoShift As New List(Of Integer)
        Dim i As Integer
        ' Virtual and read-only agents are skipped. isDinClockAgent is checked only on the start
        ' date, so an agent whose work period changes inside the range stays in the group of the
        ' first day.
        For i = 0 To mysett.agents.agents.Count - 1
            With mysett.agents.agents(i)
                If Not (.isVirtualAgent Or .isReadOnlyAgent) Then
                    If .workPeriods.isDinClockAgent(dSt) Then
                        agListAutoShift.Add(i)
                    Else
                        agList.Add(i)
                    End If
                End If
            End With
        Next

        'get Prime class for period
        Dim allowedPrimes As clsPrimes = getNormalPrimesForPeriod(dSt, dEd)

        Dim primesNo As List(Of clsPrimes)
        ' The code reads these lists by agent position i in agList order. It uses the entry at
        ' agList.Count as the total for the whole group.
        primesNo = getNormalAgentPrimesForPeriod(agList, dSt, dEd)

        Dim primesReal As List(Of clsPrimes) = getRealPrimesForPeriod(agList, dSt, dEd, True)
        Dim primesRealFrom As List(Of clsPrimes) = getRealPrimesForPeriod(agListAutoShift, dSt, dEd, True)

        str &= ("Possbile primes for period: " & allowedPrimes.getHoursDetails) & vbNewLine
        For i = 0 To agList.Count - 1
            ' Ration possible / to do        
            Dim ratioPTD As Double = mysett.agents.agents(agList(i)).getToDoMinutes(dSt, dEd, True) / 60 / lToDoHours * 100
            Dim h1tsa As Double = primesNo(i).p1TSA_tot / 60
            Dim h1tdi As Double = primesNo(i).p1TDI_tot / 60
            Dim h1tnu As Double = primesNo(i).p1TNU_tot / 60
            Dim h1tfe As Double = primesNo(i).p1TFE_tot / 60
            ' Ratio  part
            Dim ratio1tsa As Double = primesNo(i).p1TSA_tot / primesNo(agList.Count).p1TSA_tot * 100
            Dim ratio1tdi As Double = primesNo(i).p1TDI_tot / primesNo(agList.Count).p1TDI_tot * 100
            Dim ratio1tnu As Double = primesNo(i).p1TNU_tot / primesNo(agList.Count).p1TNU_tot * 100
            Dim ratio1tfe As Double = primesNo(i).p1TFE_tot / primesNo(agList.Count).p1TFE_tot * 100
            str &= "Primes possible for agent: " & mysett.agents.agents(agList(i)).abbreviation & " (" & ratioPTD.ToString("0.00") & "%): " _
                & " 1TSA: " & h1tsa.ToString("0.00") & " (" & ratio1tsa.ToString("0.00") & "%)" _
                & " 1TDI: " & h1tdi.ToString("0.00") & " (" & ratio1tdi.ToString("0.00") & "%)" _
                & " 1TNU: " & h1tnu.ToString("0.00") & " (" & ratio1tnu.ToString("0.00") & "%)" _
                & " 1TFE: " & h1tfe.ToString("0.00") & " (" & ratio1tfe.ToString("0.00") & "%)" _
                & vbNewLine
        Next
        str &= vbNewLine
        ' The total entry is printed after the agent lines so the per-agent hours can be checked
        ' against it.
        str &= ("Primes possible for all agents: " & primesNo(agList.Count).getHoursDetails) & vbNewLine


        str &= vbNewLine
        str &= ("Real primes for all agents: " & primesReal(agList.Count).getHoursDetails) & vbNewLine
        str &= vbNewLine
        For i = 0 To agList.Count - 1
            ' Ration possible / to do        
            Dim ratioPTD As Double = mysett.agents.agents(agList(i)).getToDoMinutes(dSt, dEd, True) / 60 / lToDoHours * 100
            Dim h1tsa As Double = primesReal(i).p1TSA_tot / 60
            Dim h1tdi As Double = primesReal(i).p1TDI_tot / 60
            Dim h1tnu As Double = primesReal(i).p1TNU_tot / 60
            Dim h1tfe As Double = primesReal(i).p1TFE_tot / 60
            ' Ratio  part
            Dim ratio1tsa As Double = primesReal(i).p1TSA_tot / primesReal(agList.Count).p1TSA_tot * 100
            Dim ratio1tdi As Double = primesReal(i).p1TDI_tot / primesReal(agList.Count).p1TDI_tot * 100
            Dim ratio1tnu As Double = primesReal(i).p1TNU_tot / primesReal(agList.Count).p1TNU_tot * 100
            Dim ratio1tfe As Double = primesReal(i).p1TFE_tot / primesReal(agList.Count).p1TFE_tot * 100
            str &= "Real primes for agent: " & mysett.agents.agents(agList(i)).abbreviation & " (" & ratioPTD.ToString("0.00") & "%): " _
                & " 1TSA: " & h1tsa.ToString("0.00") & " (" & ratio1tsa.ToString("0.00") & "%)" _
                & " 1TDI: " & h1tdi.ToString("0.00") & " (" & ratio1tdi.ToString("0.00") & "%)" _
                & " 1TNU: " & h1tnu.ToString("0.00") & " (" & ratio1tnu.ToString("0.00") & "%)" _
                & " 1TFE: " & h1tfe.ToString("0.00") & " (" & ratio1tfe.ToString("0.00") & "%)" _
                & vbNewLine
        Next
        tbOutput.Text = str
    End Sub

End Class
