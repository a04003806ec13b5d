''' <summary>
''' Object containing list of agent shifts for a single day.
''' </summary>
Public Class clsAgentShiftList

#Region "properties"
    Public Property hasError As Boolean = False
    ''' <summary>
    ''' One day of shifts, with at most one entry per agent looked up by the search methods.
    ''' </summary>
    Public Property agentshifts As List(Of clsAgentShift)
#End Region

    Public Sub New()
        Me.agentshifts = New List(Of clsAgentShift)
    End Sub

    Public Sub New(ByVal node As System.Xml.XmlNode)
        'initialize class
        MyClass.New()

        'load from xml node
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    'copy constructor
    Public Sub New(ByVal anotherClass As clsAgentShiftList)
        'initialize this class
        MyClass.New()

        'add values
        Me.hasError = anotherClass.hasError
        ' Each shift is copied, so edits to the copy leave the source list untouched. anotherClass
        ' must not be Nothing.
        Dim i As Integer
        For i = 0 To anotherClass.agentshifts.Count - 1
            Me.agentshifts.Add(New clsAgentShift(anotherClass.agentshifts(i)))
        Next
    End Sub

    ''' <summary>
    ''' Save this class to xml file using xml writer, which is opened in higher level class.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As System.Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("agent_shifts")
            Dim i As Integer
            For i = 0 To agentshifts.Count - 1
                ' "Mee" shifts are never written, so they are gone after a save and reload.
                If agentshifts(i).officetype <> "Mee" Then
                    'if shift is planned to be killed, convert to free
                    If agentshifts(i).toBeKilled = True Then
                        agentshifts(i).officetype = "Fre"
                        agentshifts(i).shifttype = "-"
                        agentshifts(i).toBeKilled = False
                        agentshifts(i).specialOccurrenceLink = ""
                    End If
                    agentshifts(i).saveAsXMLnode(xmlWriter)
                End If
            Next

            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load this class from and xml file using node of the higher level class.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As System.Xml.XmlNode) As Boolean
        Try
            Dim nodelist As System.Xml.XmlNodeList
            nodelist = node.ChildNodes

            'loop all nodes in list
            For Each n As System.Xml.XmlNode In nodelist
                'got <agentshift/>
                If n.Name = "agent_shift" Then
                    Dim s As New clsAgentShift(n)
                    ' A shift that failed to load is dropped and hasError is set, but loading goes
                    ' on and still returns True.
                    If s.hasError = True Then
                        Me.hasError = True
                    Else
                        ' For these three agents, "Obs" becomes "Obs_B" on load. The next save
                        ' writes "Obs_B" back to the file.
                        If s.agentAbbr = "XAA" Or s.agentAbbr = "XBB" Or s.agentAbbr = "XCC" Then
                            If s.officetype = "Obs" Then
                                s.officetype = "Obs_B"
                            End If
                        End If

                        Me.agentshifts.Add(s)
                    End If
                Else
                    MyLog.NewError("clsAgentShiftList.loadfromXMLnode: Invalid node name found:" & n.Name)
                End If
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Sub addAgentShiftList(ByVal new_agentShiftlist As clsAgentShiftList)
        'add list of shifts to existing shift list
        Me.agentshifts.AddRange(new_agentShiftlist.agentshifts)
    End Sub

    ''' <summary>
    ''' Add agent shifts from startDate to endDate from all sub shift plans.
    ''' </summary>
    ''' <param name="startDate">Start date.</param>
    ''' <param name="endDate">End date. Date is included in the interval.</param>
    ''' <param name="agentIndex">Index of agent in agent list to read shifts for.</param>
    Public Sub addAgentShiftList(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal agentIndex As Integer, _
                                 Optional ByVal shiftplantype As clsShiftPlan.shiftPlanTypeEnum = _
                                 clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, _
                                 Optional ByVal addNoDurationShifts As Boolean = True, Optional ByVal addProjectShifts As Boolean = True)
        'read agent shifts from every shift plan from startDate to end date
        Dim spIndex1 As Integer = -1
        Dim spIndex2 As Integer = -1

        Dim spIndex1_0 As Integer = -1
        Dim spIndex2_0 As Integer = -1

        'get interval
        Dim days As Integer = DateDiff(DateInterval.Day, startDate, endDate)

        Dim i As Integer
        Dim dt As DateTime
        Dim dayindex As Integer
        Dim dayindex_end As Integer
        For i = 0 To days
            dt = DateAdd(DateInterval.Day, i, startDate)

            setSpIndices(dt, spIndex1, spIndex2, shiftplantype) 'setup indices if valid sub shift plan found
            If spIndex1 <> -1 And spIndex2 <> -1 Then
                ' Each sub plan is read only once for a run of consecutive days. The whole clipped
                ' range is fetched on the first day that maps to it, and the days after that are
                ' skipped.
                If spIndex1 <> spIndex1_0 Or spIndex2 <> spIndex2_0 Then

                    'prevents adding the same shifts, if there are specialties for one agent
                    spIndex1_0 = spIndex1
                    spIndex2_0 = spIndex2

                    With myShiftPlans(spIndex1).shiftplans.shiftPlans(spIndex2)
                        'if coming days and days of current shift plan are different, skip current shift plan
                        If endDate < .validityStart Or startDate > .validityEnd Then
                            ' The remembered indices are already updated, so the following days in
                            ' this plan are skipped as well.
                            Continue For
                        End If
                        If startDate < .validityStart Then
                            dayindex = 0
                        Else
                            dayindex = .getDayIndex(startDate)
                        End If
                        If endDate > .validityEnd Then
                            dayindex_end = .days.days.Count - 1
                        Else
                            dayindex_end = .getDayIndex(endDate)
                        End If
                        agentshifts.AddRange(.getAgentShifts(agentIndex, addNoDurationShifts, addProjectShifts, dayindex, dayindex_end))
                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first shift of the agent, or Nothing if the agent has none.
    ''' </summary>
    Public Function getAgentShift(ByVal agentAbbr As String) As clsAgentShift
        Dim i As Integer
        For i = 0 To agentshifts.Count - 1
            If agentshifts(i).agentAbbr = agentAbbr Then
                Return agentshifts(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the index of agent in agent shifts list.
    ''' </summary>
    ''' <param name="agentAbbr">Abbreviation of an agent.</param>
    ''' <returns>Returns -1 if agent was not found.</returns>
    Public Function getAgentShiftIndex(ByVal agentAbbr As String) As Integer
        Dim i As Integer
        For i = 0 To agentshifts.Count - 1
            If agentshifts(i).agentAbbr = agentAbbr Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Counts the number of shifts with starting hour before souer day or ending on next day.
    ''' </summary>
    Public Function getNightShiftCount() As Integer
        Dim count As Integer = 0
        For i = 0 To Me.agentshifts.Count - 1
            ' Shifts flagged isMal are never counted. A shift counts if it starts before
            ' nightMinutesEnd or ends after nightMinutesStart, and a shift matching both still
            ' counts once.
            If agentshifts(i).isMal = False AndAlso _
                (agentshifts(i).getStartMin < nightMinutesEnd Or agentshifts(i).getEndMin > nightMinutesStart) Then
                count += 1
            End If
        Next

        Return count
    End Function

    Public Overrides Function ToString() As String
        Return "Agent shifts count: " & Me.agentshifts.Count
    End Function

End Class
