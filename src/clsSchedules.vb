''' <summary>
''' Keeps an agent's employment history as dated working periods, plus that agent's shift wishes,
''' and writes both to XML and reads them back. Each clsWorkingPeriod marks a date where terms
''' begin: weekly hours, trainee and flexible-hours flags, a supervisor warning and the allowed
''' office types. clsWorkingPeriodList answers date queries by treating each entry as running until
''' the day before the next one starts, with the last entry open-ended. The XML-node constructors
''' call the private loaders and record a failure in hasError. Each saveAsXMLnode writes matching
''' elements onto a writer that the caller owns.
''' </summary>
Public Class clsWorkingPeriod
    Public Enum WorkingPeriodTypeEnum
        Working_Period_Start
        Working_Period_End
    End Enum
    ''' <summary>
    ''' Set when loading from XML fails. The copy constructor carries it over, and the list loader
    ''' leaves out any period that has it set.
    ''' </summary>
    Public Property hasError As Boolean = False
    Public Property periodDate As Date
    Public Property periodType As WorkingPeriodTypeEnum
    Public Property hoursPerWeek As Integer
    Public Property congePolitique As Integer = 0
    Public Property isTrainee As Boolean
    Public Property hasHoraireMobile As Boolean = False
    Public Property isShownOnShiftPlan As Boolean = True
    Public Property isWarningSupervisor As Boolean = False
    ''' <summary>
    ''' Never Nothing after any constructor, because the parameterless one creates an empty list and
    ''' the others chain to it. isWorkingInOffice calls into it without a check.
    ''' </summary>
    Public Property possibleOfficeTypes As clsPossibleOfficeTypeList
    Sub New()
        possibleOfficeTypes = New clsPossibleOfficeTypeList
    End Sub
    ''' <summary>
    ''' Chains to New() first, so possibleOfficeTypes exists even when the node has no
    ''' possibleofficetypes child. A failed load leaves any properties already read in place and
    ''' sets hasError instead of throwing.
    ''' </summary>
    Sub New(node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(anotherclass As clsWorkingPeriod)
        ' Scalars are assigned directly. The office types go into a new list built from the source
        ' list, so the copy holds its own list object.
        Me.New()
        hasError = anotherclass.hasError
        periodDate = anotherclass.periodDate
        periodType = anotherclass.periodType
        hoursPerWeek = anotherclass.hoursPerWeek
        congePolitique = anotherclass.congePolitique
        isTrainee = anotherclass.isTrainee
        hasHoraireMobile = anotherclass.hasHoraireMobile
        isShownOnShiftPlan = anotherclass.isShownOnShiftPlan
        isWarningSupervisor = anotherclass.isWarningSupervisor
        possibleOfficeTypes = New clsPossibleOfficeTypeList(anotherclass.possibleOfficeTypes)
    End Sub
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("workPeriod")
            ' Only one of start or end is written, chosen by periodType, and the loader sets
            ' periodType from whichever attribute it finds, so the kind is kept. For example,
            ' Working_Period_End on 1 March 2021 becomes end="01.03.2021".
            Select Case periodType
                Case WorkingPeriodTypeEnum.Working_Period_Start
                    xmlWriter.WriteAttributeString("start", periodDate.ToString("dd.MM.yyyy"))
                Case WorkingPeriodTypeEnum.Working_Period_End
                    xmlWriter.WriteAttributeString("end", periodDate.ToString("dd.MM.yyyy"))
            End Select
            ' Integers and Booleans are turned into text by VB implicit conversion, so the flags
            ' come out as "True" or "False", which is the exact text the loader compares against.
            xmlWriter.WriteAttributeString("hours_per_week", hoursPerWeek)
            xmlWriter.WriteAttributeString("congepolitique", congePolitique)
            xmlWriter.WriteAttributeString("isTrainee", isTrainee)
            xmlWriter.WriteAttributeString("hashorairemobile", hasHoraireMobile)
            xmlWriter.WriteAttributeString("isshownonshiftplan", isShownOnShiftPlan)
            xmlWriter.WriteAttributeString("iswarningsupervisor", isWarningSupervisor)
            ' The office-type element is nested inside workPeriod before it is closed, which is
            ' where the loader's child-node scan looks for it.
            possibleOfficeTypes.saveAsXMLnode(xmlWriter)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWorkingPeriod.saveAsXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    Private Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Dim childnode As Xml.XmlNode
        Try
            ' Attributes are handled in document order. If both start and end appear, the later
            ' one sets both periodType and periodDate. Unknown attributes are logged and skipped
            ' and do not fail the load.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "start"
                        periodType = WorkingPeriodTypeEnum.Working_Period_Start
                        ' Parsed with the same dd.MM.yyyy pattern that saving writes, independent
                        ' of the current culture. A text that cannot be converted throws and the
                        ' whole load fails.
                        periodDate = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Case "end"
                        periodType = WorkingPeriodTypeEnum.Working_Period_End
                        periodDate = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Case "hours_per_week"
                        ' Implicit String-to-Integer conversion: non-numeric text throws, and the
                        ' whole load returns False. congepolitique is read the same way.
                        hoursPerWeek = node.Attributes(i).InnerText
                    Case "isTrainee"
                        ' Only the exact text "True" gives True; "true", "1" or any other text
                        ' gives False.
                        isTrainee = node.Attributes(i).InnerText = "True"
                    ' Both attribute names set the same flag. Saving always writes
                    ' hashorairemobile, so an input using isdinclock comes back out under that
                    ' name.
                    Case "isdinclock", "hashorairemobile"
                        hasHoraireMobile = node.Attributes(i).InnerText = "True"
                    Case "congepolitique"
                        congePolitique = node.Attributes(i).InnerText
                    Case "isshownonshiftplan"
                        isShownOnShiftPlan = node.Attributes(i).InnerText = "True"
                    Case "iswarningsupervisor"
                        isWarningSupervisor = node.Attributes(i).InnerText = "True"
                    Case Else
                        MyLog.NewError("clsWorkingPeriod.loadfromXMLnode: Invalid attribute name found:" & _
                                       node.Attributes(i).Name)
                End Select
            Next
            For Each childnode In node.ChildNodes
                Select Case childnode.Name
                    ' XML comment children are skipped without logging.
                    Case "#comment"
                    Case "possibleofficetypes"
                        ' If a second possibleofficetypes child appears, it replaces the list read
                        ' from the first.
                        possibleOfficeTypes = New clsPossibleOfficeTypeList(childnode)
                    Case Else
                        MyLog.NewError("clsWorkingPeriod.loadfromXMLnode: Invalid node name found:" & _
                                       childnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWorkingPeriod.loadfromXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' There is no separator after the kind, so the result looks like "startDate =…". The date uses
    ''' the current culture's default format, not the dd.MM.yyyy used in XML.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String = ""
        Select Case periodType
            Case WorkingPeriodTypeEnum.Working_Period_Start
                result &= "start"
            Case WorkingPeriodTypeEnum.Working_Period_End
                result &= "end"
        End Select
        result &= "Date =" & periodDate & ", Hours per week: " & hoursPerWeek
        Return result
    End Function
End Class
''' <summary>
''' Holds one agent's periods in list order. Each by-date query walks the list and derives every
''' period's end from the next entry's start.
''' </summary>
Public Class clsWorkingPeriodList
    Public Property hasError As Boolean = False
    ''' <summary>
    ''' The queries below read this list as if it were in ascending date order. Nothing here sorts
    ''' it, so the order of the XML or of the callers decides which period covers a given day.
    ''' </summary>
    Public Property workingPeriod As List(Of clsWorkingPeriod)
    Sub New()
        workingPeriod = New List(Of clsWorkingPeriod)
    End Sub
    Sub New(node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' Each period is copied through its own copy constructor, so the two lists share no
    ''' clsWorkingPeriod objects.
    ''' </summary>
    Sub New(anotherClass As clsWorkingPeriodList)
        Me.New()
        hasError = anotherClass.hasError
        For i As Integer = 0 To anotherClass.workingPeriod.Count - 1
            workingPeriod.Add(New clsWorkingPeriod(anotherClass.workingPeriod(i)))
        Next
    End Sub
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' An empty list still writes an empty workPeriods element.
            xmlWriter.WriteStartElement("workPeriods")
            For i As Integer = 0 To workingPeriod.Count - 1
                workingPeriod(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Public, and it appends without clearing, so calling it on a list that already has periods
    ''' adds the node's periods after them. A period that fails to load is left out and sets
    ''' hasError, but the loop goes on and the function still returns True.
    ''' </summary>
    Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Dim childnode As Xml.XmlNode
        Dim temp_workingPeriod As clsWorkingPeriod
        Try
            For Each childnode In node.ChildNodes
                Select Case childnode.Name
                    Case "#comment"
                        'don't do anything
                    Case "workPeriod"
                        temp_workingPeriod = New clsWorkingPeriod(childnode)
                        If temp_workingPeriod.hasError Then
                            hasError = True
                        Else
                            workingPeriod.Add(temp_workingPeriod)
                        End If
                    Case Else
                        MyLog.NewError("temp_workingPeriod.loadfromXMLnode: Invalid node name found:" & childnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    'Check if an agent is a supervisor:
    Function isWarningSupervisor(ByVal queryStart As Date, ByVal queryEnd As Date) As Boolean
        ' Returns True at the first flagged period that overlaps queryStart..queryEnd. Overlapping
        ' periods without the flag don't end the scan, so a flag later in the range is still
        ' found. An empty list gives False.
        Dim result As Boolean = True
        Dim periodEnd As Date
        Dim periodStart As Date
        For i = 0 To workingPeriod.Count - 1
            periodStart = workingPeriod(i).periodDate
            periodEnd = Nothing
            ' Periods are read in list order as if sorted by start date; each one runs until the
            ' day before the next one starts. The last period has no successor, so here it is
            ' treated as open-ended up to a far date, while the single-day overload caps it one
            ' year ahead.
            If i = workingPeriod.Count - 1 Then
                periodEnd = New Date(2099, 12, 31)
            Else
                periodEnd = DateAdd(DateInterval.Day, -1, workingPeriod(i + 1).periodDate)
            End If
            If doPeriodsInterfere(queryStart, queryEnd, periodStart, periodEnd) Then
                If workingPeriod(i).isWarningSupervisor Then
                    'the agent is a supervisor in this period, yes, handle this period with special care...
                    ' e.g. don't assign a shift outside of normal work time.
                    ' most likely behaviour will be to not fill the slot, unless one is really short on superviors
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    'Check if an agent is a supervisor:
    Function isWarningSupervisor(ByVal queryDay As Date) As Boolean
        ' The same scan for a single day through isdayInPeriod. The last period's end is taken
        ' from the clock at call time, so the same query can answer differently on different days.
        Dim result As Boolean = True
        Dim periodEnd As Date
        Dim periodStart As Date
        For i = 0 To workingPeriod.Count - 1
            periodStart = workingPeriod(i).periodDate
            periodEnd = Nothing
            If i = workingPeriod.Count - 1 Then
                periodEnd = DateAdd(DateInterval.Year, 1, Date.Now)
            Else
                periodEnd = DateAdd(DateInterval.Day, -1, workingPeriod(i + 1).periodDate)
            End If
            If isdayInPeriod(queryDay, periodStart, periodEnd) Then
                If workingPeriod(i).isWarningSupervisor Then
                    'the agent is a supervisor in this period, yes, handle this period with special care...
                    ' e.g. don't assign a shift outside of normal work time.
                    ' most likely behaviour will be to not fill the slot, unless one is really short on superviors
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Unlike the supervisor checks, this stops at the first period whose span holds queryDay and
    ''' returns that period's office answer, even when the answer is False. If no period covers the
    ''' day, as with an empty list or a day before the first start, the result is False.
    ''' </summary>
    Function isWorkingInOffice(ByVal queryDay As Date, ByVal queryOfficeAbbr As String) As Boolean
        Dim result As Boolean = True
        Dim periodEnd As Date
        Dim periodStart As Date
        For i = 0 To workingPeriod.Count - 1
            periodStart = workingPeriod(i).periodDate
            periodEnd = Nothing
            If i = workingPeriod.Count - 1 Then
                periodEnd = New Date(2099, 12, 31)
            Else
                ' Like getWorkingPeriodIndex, the end here is the day before the next period's
                ' start date, so the new period answers for its own start day.
                periodEnd = DateAdd(DateInterval.Day, -1, workingPeriod(i + 1).periodDate)
            End If
            If isdayInPeriod(queryDay, periodStart, periodEnd) Then
                Return workingPeriod(i).possibleOfficeTypes.isOfficePossible(queryOfficeAbbr)
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns hasHoraireMobile of the first period covering queryDay, and False when no period
    ''' covers it.
    ''' </summary>
    Function isDinClockAgent(ByVal queryDay As Date) As Boolean
        Dim result As Boolean = True
        Dim periodEnd As Date
        Dim periodStart As Date
        For i = 0 To workingPeriod.Count - 1
            periodStart = workingPeriod(i).periodDate
            periodEnd = Nothing
            If i = workingPeriod.Count - 1 Then
                periodEnd = New Date(2099, 12, 31)
            Else
                periodEnd = DateAdd(DateInterval.Day, -1, workingPeriod(i + 1).periodDate)
            End If
            If isdayInPeriod(queryDay, periodStart, periodEnd) Then
                Return workingPeriod(i).hasHoraireMobile
            End If
        Next
        Return False
    End Function
    'Get the index of the working period that contains inDate
    'returns -1 if no working period contains inDate
    Function getWorkingPeriodIndex(ByVal inDate As Date) As Integer
        ' The loop tests every period except the last against its bounded span, and the last one
        ' is then tested with no end at all. With a single period starting 01.01.2020 the loop
        ' does not run, so 15.08.2020 gives 0 and 31.12.2019 gives -1.
        If workingPeriod.Count = 0 Then Return -1
        For i = 0 To workingPeriod.Count - 2
            If isdayInPeriod(inDate, workingPeriod(i).periodDate, workingPeriod(i + 1).periodDate.AddDays(-1)) Then
                Return i
            End If
        Next
        If inDate >= workingPeriod(workingPeriod.Count - 1).periodDate Then
            Return workingPeriod.Count - 1
        End If
        Return -1
    End Function
    Public Overrides Function ToString() As String
        Return "Total working periods: " & workingPeriod.Count.ToString
    End Function
End Class
Public Class clsWorkingWishList
    Public Property hasError As Boolean
    ''' <summary>
    ''' Wishes of all agents sit in one flat list, and the kill helpers filter it by agent, by year
    ''' or by both.
    ''' </summary>
    Public Property agentshifts As List(Of clsAgentShift)
    Sub New()
        agentshifts = New List(Of clsAgentShift)
    End Sub
    Sub New(node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' Each wish is copied through the clsAgentShift copy constructor into this list.
    ''' </summary>
    Sub New(anotherclass As clsWorkingWishList)
        Me.New()
        hasError = anotherclass.hasError
        For i As Integer = 0 To anotherclass.agentshifts.Count - 1
            agentshifts.Add(New clsAgentShift(anotherclass.agentshifts(i)))
        Next
    End Sub
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' Each wish becomes a workingwish element with date, agent, office and shift
            ' attributes, the same four names the loader reads.
            xmlWriter.WriteStartElement("workingwishes")
            For i = 0 To agentshifts.Count - 1
                xmlWriter.WriteStartElement("workingwish")
                xmlWriter.WriteAttributeString("date", agentshifts(i).shiftDate.ToString("dd.MM.yyyy"))
                xmlWriter.WriteAttributeString("agent", agentshifts(i).agentAbbr)
                xmlWriter.WriteAttributeString("office", agentshifts(i).officetype)
                xmlWriter.WriteAttributeString("shift", agentshifts(i).shifttype)
                xmlWriter.WriteEndElement()
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWorkingWishList.saveAsXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    Private Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Dim childnode As Xml.XmlNode
        Dim temp_agentshift As clsAgentShift
        Try
            ' Resets the list so that only this node's wishes remain. A date that cannot be parsed
            ' throws and ends the load, keeping only the wishes added before it.
            agentshifts = New List(Of clsAgentShift)
            For Each childnode In node.ChildNodes
                Select Case childnode.Name
                    Case "workingwish"
                        temp_agentshift = New clsAgentShift
                        ' A missing attribute keeps the default from the new clsAgentShift, and
                        ' the wish is added regardless.
                        For i As Integer = 0 To childnode.Attributes.Count - 1
                            Select Case childnode.Attributes(i).Name
                                Case "date"
                                    temp_agentshift.shiftDate = Date.ParseExact(childnode.Attributes(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                                Case "agent"
                                    temp_agentshift.agentAbbr = childnode.Attributes(i).InnerText
                                Case "office"
                                    temp_agentshift.officetype = childnode.Attributes(i).InnerText
                                Case "shift"
                                    temp_agentshift.shifttype = childnode.Attributes(i).InnerText
                                Case Else
                                    MyLog.NewError("clsWorkingWishList.loadfromXMLnode: Invalid attribute name found:" &
                                                   childnode.Attributes(i).Name)
                            End Select
                        Next
                        agentshifts.Add(temp_agentshift)
                    Case Else
                        MyLog.NewError("clsWorkingWishList.loadfromXMLnode: Invalid node name found:" & childnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWorkingWishList.loadfromXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Starts at 3000 so that any real year lowers it, and an empty list returns 3000 unchanged.
    ''' For example, wishes in 2021, 2019 and 2020 give 2019.
    ''' </summary>
    Private Function getStartYear() As Integer
        Dim result As Integer = 3000
        For i = 0 To agentshifts.Count - 1
            Dim aDate As Date = agentshifts(i).shiftDate
            If aDate.Year < result Then
                result = agentshifts(i).shiftDate.Year
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Starts at 0, so an empty list returns 0. Otherwise it returns the largest year among the
    ''' wish dates.
    ''' </summary>
    Private Function getEndYear() As Integer
        Dim result As Integer = 0
        For i = 0 To agentshifts.Count - 1
            Dim aDate As Date = agentshifts(i).shiftDate
            If aDate.Year > result Then
                result = agentshifts(i).shiftDate.Year
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' i moves forward only when the current entry is kept, because RemoveAt shifts the next entry
    ''' into position i. Example: agents A, B, A with A removed. Removing at 0 leaves B, A; B is
    ''' kept and i becomes 1; that A is removed, leaving B; now i = 1 exceeds Count - 1 = 0 and the
    ''' loop ends. The early return keeps the first pass from indexing an empty list.
    ''' </summary>
    Private Sub killAgent(ByVal agentAbbr As String)
        If agentshifts.Count = 0 Then Return
        Dim i As Integer = 0
        Do
            With agentshifts(i)
                If .agentAbbr = agentAbbr Then
                    agentshifts.RemoveAt(i)
                Else
                    i = i + 1
                End If
            End With
        Loop Until i > agentshifts.Count - 1
    End Sub
    ''' <summary>
    ''' The same remove-in-place scan, matching on the year of each wish date.
    ''' </summary>
    Private Sub killYear(ByVal inYear As Integer)
        If agentshifts.Count = 0 Then Return
        Dim i As Integer = 0
        Do
            With agentshifts(i)
                If .shiftDate.Year = inYear Then
                    agentshifts.RemoveAt(i)
                Else
                    i = i + 1
                End If
            End With
        Loop Until i > agentshifts.Count - 1
    End Sub
    ''' <summary>
    ''' Removes only entries whose agent and year both match.
    ''' </summary>
    Private Sub killAgentYear(ByVal agentAbbr As String, ByVal inYear As Integer)
        If agentshifts.Count = 0 Then Return
        Dim i As Integer = 0
        Do
            With agentshifts(i)
                If .agentAbbr = agentAbbr And .shiftDate.Year = inYear Then
                    agentshifts.RemoveAt(i)
                Else
                    i = i + 1
                End If
            End With
        Loop Until i > agentshifts.Count - 1
    End Sub
    ''' <summary>
    ''' Only the agent of the first entry has its old wishes removed, and then every incoming entry
    ''' is copied in. The input is therefore expected to hold one agent's wishes. An empty input
    ''' changes nothing.
    ''' </summary>
    Public Sub addAgentWishes(ByVal inAgenstshifts As List(Of clsAgentShift))
        If inAgenstshifts.Count > 0 Then
            killAgent(inAgenstshifts(0).agentAbbr) 'kill all entries for this agent
            For i As Integer = 0 To inAgenstshifts.Count - 1
                agentshifts.Add(New clsAgentShift(inAgenstshifts(i)))
            Next
        End If
    End Sub
    Public Overrides Function ToString() As String
        Dim result As String = ""
        result &= "List agentshits: " & agentshifts.Count & "; "
        Return result
    End Function
End Class
