''' <summary>
''' Holds one agent's identity, manager and assessor flags, dated working periods and competence
''' assessments, plus a block of integer and text working fields that outside code fills during
''' balance calculations. Instances come from the XML constructor and go back out through
''' saveAsXMLnode, which writes the same element names the loader reads. Most date queries pick the
''' working period covering a date by comparing it with each period's periodDate and the next one's,
''' so they rely on workPeriods.workingPeriod being sorted by ascending date. Shift lookups combine
''' the covering period's offices with the global office and shift type settings in mysett.
''' </summary>
Public Class clsAgent
    Inherits Object

    ''' <summary>
    ''' Set only by the XML constructor when loading throws, and carried over by the copy
    ''' constructor; the fields read before the failure keep their values.
    ''' </summary>
    Public Property hasError As Boolean = False
    Public Property isVirtualAgent As Boolean = False
    Public Property isReadOnlyAgent As Boolean = False
    Public Property name As String
    Public Property foreName As String
    Public Property abbreviation As String
    Public Property abbreviationShort As String
    Public Property abbreviationCTIE As String
    ''' <summary>
    ''' Read as the birth year by getCongeDays; if no date element loads, it stays at the Date
    ''' default, whose year 1 puts every agent in the oldest age band.
    ''' </summary>
    Public Property dateOfBirth As Date
    Public Property agentlikeSettings As clsAgentLikeSettingsList
    ''' <summary>
    ''' Filled from non-empty visiblerow elements on load and written back one element per entry in
    ''' list order.
    ''' </summary>
    Public Property agentVisibileRows As List(Of String)
    Public Property competenceAssessments As List(Of clsCompetenceAssessment)
    ''' <summary>
    ''' Each role flag is persisted only as an empty element written when True, so an absent element
    ''' loads as False.
    ''' </summary>
    Public Property isExtraSoldeManager As Boolean = False
    Public Property isCongeManager As Boolean = False
    Public Property isSettingsManager As Boolean = False
    Public Property isShiftplanManager As Boolean = False
    Public Property isMeetingManager As Boolean = False
    Public Property isCompetenceAssessor As Boolean = False
    ''' <summary>
    ''' Nearly every query below indexes this list by position and compares neighbouring periodDate
    ''' values, so entries must stay in ascending date order.
    ''' </summary>
    Public Property workPeriods As clsWorkingPeriodList
    ''' <summary>
    ''' Not written by saveAsXMLnode, not read by the loader and not cleared by setTempValuesToZero;
    ''' only the copy constructor carries it.
    ''' </summary>
    Public Property plan_isActive As Boolean = False
    Public Property isCongeCounted As Boolean = False

    ''' <summary>
    ''' Working fields for outside calculation code: none is saved to XML or copied by the copy
    ''' constructor, so a new or copied agent starts with them at 0 or empty, and
    ''' setTempValuesToZero clears most of them between runs.
    ''' </summary>
    Public Property _read_oldCet_Minutes As Integer = 0
    Public Property _read_oldConge_Hours As Integer = 0
    Public Property _read_oldYearlyCet_Minutes As Integer = 0
    Public Property _read_extra_accepted_Minutes As Integer = 0
    Public Property _read_extra_pending_Minutes As Integer = 0
    Public Property _read_extraConge_Hours As Integer = 0
    Public Property _read_CC_Conge_Hours As Integer = 0

    ''' <summary>
    ''' Display values: the suffix of each name gives its unit, minutes or hours, and
    ''' setTempValuesToZero resets all of them.
    ''' </summary>
    Public Property _disp_onlyShifts_Minutes As Integer = 0
    Public Property _disp_congeTotal_Hours As Integer = 0
    Public Property _disp_congeC_Hours As Integer = 0
    Public Property _disp_congeCA_Hours As Integer = 0
    Public Property _disp_extra_Minutes As Integer = 0
    Public Property _disp_total_Minutes As Integer = 0
    Public Property _disp_todo_Minutes As Integer = 0
    Public Property _disp_sickCongeHours As Integer = 0
    Public Property _disp_newWage_Minutes As Integer = 0
    Public Property _congepolitique_Percent As Integer = 0
    Public Property _disp_congepolitique_Minutes As Integer = 0

    ''' <summary>
    ''' Intermediate and save values for the same calculation; _read_standby_Text and
    ''' _disp_meeting_Tooltip are the only string fields and reset to an empty string rather than 0.
    ''' </summary>
    Public Property _calc_meeting_Minutes As Integer = 0
    Public Property _calc_standby_Minutes As Integer = 0
    Public Property _read_standby_Text As String = ""
    Public Property _disp_meeting_Tooltip As String = ""
    Public Property _calc_congeloss_Hours As Integer = 0
    Public Property _calc_CongeCC_Hours As Integer = 0
    Public Property _calc_CongeCS_Hours As Integer = 0
    Public Property _calc_CongeCP_Hours As Integer = 0
    Public Property _calc_CongeCET_Hours As Integer = 0
    Public Property _calc_CongeCpol_Hours As Integer = 0
    Public Property _calc_mal_Minutes As Integer = 0
    Public Property _calc_MalWoShift_Minutes As Integer = 0
    Public Property _calc_CongeToCET_Minutes As Integer = 0
    Public Property _disp_ShiftCount_Amount As Integer = 0
    Public Property _disp_DeltaWage_Minutes As Integer = 0
    Public Property _save_newCet_Minutes As Integer = 0
    Public Property _save_newConge_hours As Integer = 0
    Public Property _save_newYearlyCet_Minutes As Integer = 0
    Public Property _calc_standbyCET As Integer = 0



    Public ReadOnly Property emailAddress As String
        Get
            Dim _email As String = Me.foreName & "." & Me.name
            ' Replace swaps every occurrence, so inner spaces in compound names also vanish
            ' instead of becoming dots.
            _email = Replace(_email, " ", "")
            _email = Replace(_email, "è", "e")
            _email = Replace(_email, "é", "e")
            _email = Replace(_email, "ë", "e")
            ' Uppercase forms are mapped before LCase runs, so they end up lowercase in the
            ' address like the others.
            _email = Replace(_email, "Ć", "C")
            _email = Replace(_email, "ć", "c")
            _email = Replace(_email, "Š", "S")
            _email = Replace(_email, "š", "s")
            _email = Replace(_email, "ö", "oe")

            ' Other accented letters fall through unchanged into the lowercased address.
            Return LCase(_email & "@staff.example")
        End Get
    End Property


#Region "Constructors"
    ''' <summary>
    ''' default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Every collection is created here and each other constructor calls Me.New() first, so the
        ' XML loader and queries can Add to and iterate these lists without null checks.
        Me.agentVisibileRows = New List(Of String)
        Me.competenceAssessments = New List(Of clsCompetenceAssessment)
        Me.agentlikeSettings = New clsAgentLikeSettingsList
        Me.workPeriods = New clsWorkingPeriodList
    End Sub
    ''' <summary>
    ''' Sets only the two name parts and the abbreviation; abbreviationShort, abbreviationCTIE and
    ''' dateOfBirth keep their defaults and workPeriods starts empty.
    ''' </summary>
    Public Sub New(ByVal newName As String, ByVal newForeName As String, ByVal newAbbreviation As String, ByVal newHoursPerWeek As Integer)
        Me.New()
        Me.name = newName
        Me.foreName = newForeName
        Me.abbreviation = newAbbreviation
    End Sub
    ''' <summary>
    ''' load from XML node
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        ' The loader returns False only when an exception escapes it, so hasError marks a partly
        ' read agent; unknown elements and bad dates are just logged and do not set it.
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub
    ''' <summary>
    ''' copy constructor
    ''' </summary>
    ''' <param name="anotherClass"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal anotherClass As clsAgent)
        Me.New()
        ' Copies identity, flags and collections but none of the underscore working fields, so the
        ' copy starts with all of them at 0 or empty.
        Me.hasError = anotherClass.hasError
        Me.isVirtualAgent = anotherClass.isVirtualAgent
        Me.isReadOnlyAgent = anotherClass.isReadOnlyAgent
        Me.name = anotherClass.name
        Me.foreName = anotherClass.foreName
        Me.abbreviation = anotherClass.abbreviation
        Me.abbreviationShort = anotherClass.abbreviationShort
        Me.abbreviationCTIE = anotherClass.abbreviationCTIE
        Me.dateOfBirth = anotherClass.dateOfBirth
        ' The settings and working period lists are rebuilt through their own copy constructors
        ' and the visible rows through a new List, so adding to or removing from these lists on
        ' the copy leaves the source's lists alone.
        Me.agentlikeSettings = New clsAgentLikeSettingsList(anotherClass.agentlikeSettings)
        Me.agentVisibileRows = New List(Of String)(anotherClass.agentVisibileRows)
        For i As Integer = 0 To anotherClass.competenceAssessments.Count - 1
            ' Each assessment is rebuilt from its source through the clsCompetenceAssessment copy
            ' constructor rather than having the same reference added.
            Me.competenceAssessments.Add(New clsCompetenceAssessment(anotherClass.competenceAssessments(i)))
        Next
        Me.isExtraSoldeManager = anotherClass.isExtraSoldeManager
        Me.isCongeManager = anotherClass.isCongeManager
        Me.isSettingsManager = anotherClass.isSettingsManager
        Me.isShiftplanManager = anotherClass.isShiftplanManager
        Me.isMeetingManager = anotherClass.isMeetingManager
        Me.isCompetenceAssessor = anotherClass.isCompetenceAssessor
        Me.workPeriods = New clsWorkingPeriodList(anotherClass.workPeriods)
        Me.plan_isActive = anotherClass.plan_isActive
        Me.isCongeCounted = anotherClass.isCongeCounted
    End Sub
#End Region

#Region "XML handler"
    ''' <summary>
    ''' save this class to xml
    ''' </summary>
    ''' <param name="xmlWriter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' Writes one agent element with name and forename as attributes and the rest as child
            ' elements in the order that follows; the loader matches children by name, so that
            ' order is not required for reading back.
            xmlWriter.WriteStartElement("agent")
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteAttributeString("forename", foreName)

            xmlWriter.WriteStartElement("abbreviation")
            xmlWriter.WriteString(abbreviation)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("abbreviation_short")
            xmlWriter.WriteString(abbreviationShort)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("abbreviation_ctie")
            xmlWriter.WriteString(abbreviationCTIE)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("dateofbirth")
            ' Written as dd.MM.yyyy. On load the text is parsed in that form first, then with
            ' IsDate/CDate under the current culture.
            xmlWriter.WriteString(dateOfBirth.ToString("dd.MM.yyyy"))
            xmlWriter.WriteEndElement()

            ' Nested lists write their own elements; on reading, loadfromXMLnode passes the
            ' matching child node to the clsAgentLikeSettingsList and clsWorkingPeriodList
            ' constructors.
            agentlikeSettings.saveAsXMLnode(xmlWriter)

            xmlWriter.WriteStartElement("visiblerows")
            ' The wrapper element is written even for an empty list, and the loader handles an
            ' empty visiblerows element.
            If agentVisibileRows.Count > 0 Then
                For i As Integer = 0 To agentVisibileRows.Count - 1
                    xmlWriter.WriteStartElement("visiblerow")
                    xmlWriter.WriteString(agentVisibileRows(i))
                    xmlWriter.WriteEndElement()
                Next
            End If
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("competenceassessments")
            If competenceAssessments.Count > 0 Then
                For i As Integer = 0 To competenceAssessments.Count - 1
                    competenceAssessments(i).saveAsXMLnode(xmlWriter)
                Next
            End If
            xmlWriter.WriteEndElement()

            Me.workPeriods.saveAsXMLnode(xmlWriter)

            ' Only True flags produce an element; their empty content is never read back, because
            ' the loader sets the flag from the element name alone.
            If isExtraSoldeManager Then
                xmlWriter.WriteStartElement("isextrasoldemanager")
                xmlWriter.WriteEndElement()
            End If

            If isCongeManager Then
                xmlWriter.WriteStartElement("iscongemanager")
                xmlWriter.WriteEndElement()
            End If

            If isShiftplanManager Then
                xmlWriter.WriteStartElement("isshiftplanmanager")
                xmlWriter.WriteEndElement()
            End If

            If isSettingsManager Then
                xmlWriter.WriteStartElement("issettingsmanager")
                xmlWriter.WriteEndElement()
            End If

            If isMeetingManager Then
                xmlWriter.WriteStartElement("ismeetingmanager")
                xmlWriter.WriteEndElement()
            End If

            If isCompetenceAssessor Then
                xmlWriter.WriteStartElement("iscompetenceassessor")
                xmlWriter.WriteEndElement()
            End If

            If isVirtualAgent Then
                xmlWriter.WriteStartElement("isvirtualagent")
                xmlWriter.WriteEndElement()
            End If

            If isReadOnlyAgent Then
                xmlWriter.WriteStartElement("isreadonly")
                xmlWriter.WriteEndElement()
            End If

            If isCongeCounted Then
                xmlWriter.WriteStartElement("congecounted")
                xmlWriter.WriteEndElement()
            End If

            ' Closes the agent element opened at the start; if an exception skips it, the writer
            ' is left inside an open element and the caller only sees False.
            xmlWriter.WriteEndElement()

            Return True
        Catch e As Exception
            ' Errors are logged with message and stack trace, not rethrown, so callers must check
            ' the Boolean result.
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & e.Message & vbNewLine & e.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' load from an xmlnode
    ''' </summary>
    ''' <param name="node"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Dim i As Integer
        Try

            'read attributes
            For i = 0 To node.Attributes.Count - 1
                ' Only name and forename are recognised; any other attribute is logged and skipped
                ' without failing the load.
                Select Case node.Attributes(i).Name
                    Case "name"
                        Me.name = node.Attributes(i).InnerText
                    Case "forename"
                        Me.foreName = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsAgent.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            'loop inside agent's childnodes
            For Each ch_node As Xml.XmlNode In node.ChildNodes
                ' Each child element is dispatched by its name; elements can come in any order,
                ' and repeated flag or text elements just overwrite the earlier value.
                Select Case ch_node.Name
                    ' Accepted and ignored so older files load without an invalid-node error.
                    Case "yearlyconge" ' do nothing, not anymore needed
                    Case "abbreviation"
                        Me.abbreviation = ch_node.InnerText
                    Case "abbreviation_short"
                        Me.abbreviationShort = ch_node.InnerText
                    Case "abbreviation_ctie"
                        Me.abbreviationCTIE = ch_node.InnerText
                    Case "dateofbirth"
                        Dim _dob As Date
                        ' The exact dd.MM.yyyy form written by saveAsXMLnode is tried first with
                        ' the invariant culture; only text in another form reaches the
                        ' culture-dependent IsDate and CDate fallback.
                        If Date.TryParseExact(ch_node.InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, _dob) Then
                            Me.dateOfBirth = _dob
                        ElseIf IsDate(ch_node.InnerText) Then
                            Me.dateOfBirth = CDate(ch_node.InnerText)
                        Else
                            ' On an unparsable date the error is only logged, dateOfBirth keeps
                            ' its previous value and the load still returns True.
                            MyLog.NewError("clsAgent.loadfromXMLnode: Invalid date indication found:" & ch_node.InnerText)
                        End If
                    Case "agentlikesettings"
                        ' Replaces the empty list from the default constructor; if the element
                        ' appears twice, the last one wins.
                        Me.agentlikeSettings = New clsAgentLikeSettingsList(ch_node)


                    Case "visiblerows"
                        ' Rows are appended to the existing list, so a second visiblerows element
                        ' adds to the first instead of replacing it; empty rows and other child
                        ' names are dropped.
                        For Each grand_node As Xml.XmlNode In ch_node.ChildNodes
                            If grand_node.Name = "visiblerow" Then
                                If grand_node.InnerText <> "" Then
                                    Me.agentVisibileRows.Add(grand_node.InnerText)
                                End If
                            End If
                        Next
                    Case "competenceassessments"
                        For Each grand_node As Xml.XmlNode In ch_node.ChildNodes
                            If grand_node.Name = "competenceassessment" Then
                                ' Assessments whose constructor reports hasError are skipped, so a
                                ' bad entry shrinks the list instead of failing the agent.
                                Dim _competence As New clsCompetenceAssessment(grand_node)
                                If Not _competence.hasError Then
                                    competenceAssessments.Add(_competence)
                                End If
                            End If
                        Next
                    Case "workPeriods"
                        ' Replaces the whole list, so only the last workPeriods element counts.
                        Me.workPeriods = New clsWorkingPeriodList(ch_node)

                    Case "isextrasoldemanager"
                        ' Presence alone sets these flags; because none of them is ever set False
                        ' here, loading into a fresh instance relies on the False defaults.
                        Me.isExtraSoldeManager = True
                    Case "iscongemanager"
                        Me.isCongeManager = True

                    Case "issettingsmanager"
                        Me.isSettingsManager = True
                    Case "isshiftplanmanager"
                        Me.isShiftplanManager = True
                    Case "ismeetingmanager"
                        Me.isMeetingManager = True
                    Case "iscompetenceassessor"
                        Me.isCompetenceAssessor = True
                    Case "isvirtualagent"
                        isVirtualAgent = True
                    Case "isreadonly"
                        isReadOnlyAgent = True
                    Case "congecounted"
                        Me.isCongeCounted = True

                    ' Accepted and ignored like yearlyconge, so it is not logged as invalid.
                    Case "preferences"

                    Case Else
                        ' Unknown elements are logged but do not change the return value.
                        MyLog.NewError("clsAgent.loadfromXMLnode: Invalid node name found:" & ch_node.Name)

                End Select
            Next

            ' True means no exception, not that every element was recognised.
            Return True
        Catch e As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & e.Message & vbNewLine & e.StackTrace)
            Return False
        End Try
    End Function
#End Region ' /XML

#Region "calculateAgentConges"
    ''' <summary>
    ''' calculates the agent's days of - Conge Legal
    ''' They depend on age
    ''' </summary>
    ''' <returns>           nr of days
    ''' </returns>
    Public Function getCongeDays(ByVal inYear As Integer) As Integer
        Dim _lastYear As New Date(inYear, 12, 31, 23, 59, 59)
        ' DateDiff with DateInterval.Year counts calendar year boundaries, so the age is simply
        ' inYear minus the birth year and the day and month of birth do not matter; for a birth
        ' year Y, inYear Y+49 gives 32 days, Y+50 to Y+54 give 34 and Y+55 or more give 36.
        Dim _age As Long = DateDiff(DateInterval.Year, dateOfBirth, _lastYear)
        If _age < 50 Then
            Return 32
        ElseIf _age >= 50 And _age <= 54 Then
            Return 34
        Else
            Return 36
        End If
    End Function
#End Region

#Region "workingdurations"
    ''' <summary>
    ''' sums up the number of days the agent is active between two given dates
    ''' </summary>
    ''' <param name="startDate">    the starting date
    ''' </param>
    ''' <param name="endDate">      the end date
    ''' </param>
    ''' <returns>               the total number of active days
    ''' </returns>
    ''' <remarks></remarks>
    Public Function getActiveWorkingDays(ByVal startDate As Date, ByVal endDate As Date) As Long
        Dim output As Long = 0

        Dim currStartDate As Date = startDate
        ' Shortcut for a single Start period dated at least a minute before startDate: the agent
        ' counts as active for the whole range, so the result is the inclusive day count, e.g. day
        ' 1 to day 30 gives 30.
        If Me.workPeriods.workingPeriod.Count = 1 Then
            If areDatesChrono(Me.workPeriods.workingPeriod(0).periodDate, startDate) Then
                If Me.workPeriods.workingPeriod(0).periodType = clsWorkingPeriod.WorkingPeriodTypeEnum.Working_Period_Start Then
                    Return DateDiff(DateInterval.Day, startDate, endDate) + 1

                End If

            End If

        End If

        ' Walks the transitions in list order, keeping currStartDate as the start of the open
        ' stretch and isActive as whether that stretch is active; transitions at or before the
        ' current start only set isActive from their type.
        Dim isActive As Boolean = False
        For i As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            Dim wp As clsWorkingPeriod = Me.workPeriods.workingPeriod(i)
            'get the next working period transition

            If areDatesChrono(currStartDate, wp.periodDate) Then
                ' Transitions strictly inside the range move the stretch start; a Start begins a
                ' stretch and an End adds the days from currStartDate up to the End date,
                ' excluding the End day itself.
                If areDatesChrono(wp.periodDate, endDate) Then
                    Select Case wp.periodType
                        Case clsWorkingPeriod.WorkingPeriodTypeEnum.Working_Period_Start
                            currStartDate = wp.periodDate
                            isActive = True
                        ' E.g. range day 1 to day 30 with periods Start on day 10 and End on day
                        ' 20: the Start moves the stretch start to day 10 and the End adds
                        ' DateDiff from day 10 to day 20, 10 days, so the result is 10; the End
                        ' adds its span whether or not isActive was set.
                        Case clsWorkingPeriod.WorkingPeriodTypeEnum.Working_Period_End
                            'add period to output and then start new
                            Dim wpLength As Long = DateDiff(DateInterval.Day, currStartDate, wp.periodDate)
                            output += wpLength
                            currStartDate = wp.periodDate
                            isActive = False
                    End Select
                Else
                    ' The first transition at or after endDate closes any active stretch
                    ' inclusively at endDate and clears isActive, so later transitions past
                    ' endDate add nothing more.
                    If isActive Then
                        output += DateDiff(DateInterval.Day, currStartDate, endDate) + 1
                    End If
                    isActive = False
                End If
            Else
                ' A transition no later than the stretch start only decides whether the agent was
                ' already active at that start; currStartDate stays put.
                isActive = (wp.periodType = clsWorkingPeriod.WorkingPeriodTypeEnum.Working_Period_Start)
            End If
        Next
        ' An open stretch with no later transition runs to endDate, counted inclusively.
        If isActive Then
            output += DateDiff(DateInterval.Day, currStartDate, endDate) + 1
        End If

        Return output
    End Function

    ''' <summary>
    ''' checks if the first date is earlier than the second date
    ''' </summary>
    ''' <param name="date1">    date to check
    ''' </param>
    ''' <param name="date2">    reference date
    ''' </param>
    ''' <returns>           true if date1 is earlier than date2
    ''' </returns>
    '''<remarks></remarks>
    Private Function areDatesChrono(ByVal date1 As Date, ByVal date2 As Date) As Boolean
        ' Compares at minute resolution and needs a strictly positive difference, so equal
        ' timestamps or ones less than a minute apart count as not chronological.
        Return DateDiff(DateInterval.Minute, date1, date2) > 0
    End Function
#End Region

#Region "TraineeQuery"
    Public Function isAgentTrainee(ByVal inDate As Date) As Boolean
        ' Scans backwards from the last period to the latest one dated on or before inDate;
        ' AndAlso stops the index from going below 0, and an empty list or a date before every
        ' period returns False.
        Dim index As Integer = Me.workPeriods.workingPeriod.Count
        Do
            index -= 1
        Loop While index >= 0 AndAlso Me.workPeriods.workingPeriod(index).periodDate > inDate
        If index < 0 Then
            Return False
        Else
            Return Me.workPeriods.workingPeriod(index).isTrainee
        End If
    End Function
#End Region

#Region "HoursQuery"
    ''' <summary>
    ''' checks if the agents is active on a given date
    ''' </summary>
    ''' <param name="inDate">   the query date
    ''' </param>
    ''' <returns>           true if active
    ''' </returns>
    ''' <remarks></remarks>
    Public Function isAgentActive(ByVal inDate As Date) As Boolean
        ' Same backward scan as isAgentTrainee; the agent is active when the covering period has
        ' more than 0 hours per week.
        Dim index As Integer = Me.workPeriods.workingPeriod.Count
        Do
            index -= 1
        Loop While index >= 0 AndAlso Me.workPeriods.workingPeriod(index).periodDate > inDate
        If index < 0 Then
            Return False
        Else
            Return Me.workPeriods.workingPeriod(index).hoursPerWeek > 0
        End If
    End Function
    ''' <summary>
    ''' checks if the agents is active on a given period
    ''' </summary>
    ''' <param name="startDate">    period start date
    ''' </param>
    ''' <param name="endDate">      period end date
    ''' </param>
    ''' <returns>               true if active
    ''' </returns>
    ''' <remarks></remarks>
    Public Function isAgentActive(ByVal startDate As Date, ByVal endDate As Date) As Boolean
        ' Takes the period covering startDate and answers from its hours per week, with the same
        ' backward scan as the single-date overload.
        Dim index As Integer = Me.workPeriods.workingPeriod.Count
        Do
            index -= 1
        Loop While index >= 0 AndAlso Me.workPeriods.workingPeriod(index).periodDate > startDate
        If index < 0 Then
            Return False
        Else
            Return Me.workPeriods.workingPeriod(index).hoursPerWeek > 0
        End If
    End Function
    ''' <summary>
    ''' returns the hours per week of the agents at a given date
    ''' </summary>
    ''' <param name="inDate">   query date</param>
    ''' <returns>nr of hours per week</returns>
    ''' <remarks></remarks>
    Public Function getAgentHoursPerWeek(ByVal inDate As Date) As Integer
        ' Returns the covering period's hours per week, or 0 when inDate is before every period or
        ' the list is empty.
        Dim index As Integer = Me.workPeriods.workingPeriod.Count
        Do
            index -= 1
        Loop While index >= 0 AndAlso Me.workPeriods.workingPeriod(index).periodDate > inDate
        If index < 0 Then
            Return 0
        Else
            If Me.workPeriods.workingPeriod(index).isTrainee Then
                Return Me.workPeriods.workingPeriod(index).hoursPerWeek
            Else
                Return Me.workPeriods.workingPeriod(index).hoursPerWeek
            End If
        End If
    End Function
    ''' <summary>
    ''' returns the conge politique percentage of the agent at a given date
    ''' </summary>
    ''' <param name="inDate">   query date</param>
    ''' <returns>conge politique in percent</returns>
    ''' <remarks></remarks>
    Public Function getAgentCongePolitique(ByVal inDate As Date) As Integer
        ' Returns the covering period's congePolitique value as stored, or 0 before the first
        ' period.
        Dim index As Integer = Me.workPeriods.workingPeriod.Count
        Do
            index -= 1
        Loop While index >= 0 AndAlso Me.workPeriods.workingPeriod(index).periodDate > inDate
        If index < 0 Then
            Return 0
        Else
            Return Me.workPeriods.workingPeriod(index).congePolitique
        End If
    End Function
    ''' <summary>
    ''' calculates the number min conge that the agent needs to make
    ''' </summary>
    ''' <param name="queryStart">
    ''' </param>
    ''' <param name="queryEnd">
    ''' </param>
    '''<remarks></remarks>
    Public Function getToDoMinutes(ByVal queryStart As Date, ByVal queryEnd As Date, Optional ByVal deductCongePolitique As Boolean = False) As Integer
        ' Sums, over each working period, the overlap of the query range with that period's date
        ' span, scales it through getToDoHours, multiplies by the period's hours per week and 1.5
        ' and, when asked, by the share left after conge politique; e.g. 40 hours per week with 25
        ' percent deducted adds 40 × 1.5 × 0.75 = 45 per unit from getToDoHours.
        Dim output As Integer = 0
        If Me.workPeriods.workingPeriod.Count = 0 Then
            Return 0
        End If

        For wpIndex As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            Dim wpStart As Date = Me.workPeriods.workingPeriod(wpIndex).periodDate
            Dim wpEnd As Date = Nothing
            Dim wpActiveHours As Integer = Me.workPeriods.workingPeriod(wpIndex).hoursPerWeek
            Dim congePolitique As Double
            If deductCongePolitique Then
                ' The division is floating point, so 20 percent gives a factor of 0.8; without
                ' deduction the factor is 1.
                congePolitique = (100 - Me.workPeriods.workingPeriod(wpIndex).congePolitique) / 100
            Else
                congePolitique = 1
            End If


            If wpIndex = Me.workPeriods.workingPeriod.Count - 1 Then
                ' The last period is treated as open-ended up to a fixed far-future date.
                wpEnd = New Date(2099, 12, 31)
            Else
                ' A period ends the day before the next one starts, so spans meet without
                ' overlapping when the list is in date order.
                wpEnd = Me.workPeriods.workingPeriod(wpIndex + 1).periodDate.AddDays(-1)
            End If

            ' A query starting after this period, or ending before it, falls through both branches
            ' below and adds nothing for this period.
            Dim startBeforePeriod As Boolean = queryStart < wpStart
            Dim startInPeriod As Boolean = queryStart >= wpStart And queryStart <= wpEnd
            Dim startAfterPeriod As Boolean = queryStart > wpEnd

            Dim endBeforePeriod As Boolean = queryEnd < wpStart
            ' The end tests split at wpEnd itself: an end exactly on wpEnd counts as after the
            ' period, which then uses wpEnd as the cut-off, giving the same span as the in-period
            ' branch would.
            Dim endInPeriod As Boolean = queryEnd >= wpStart And queryEnd < wpEnd
            Dim endAfterPeriod As Boolean = queryEnd >= wpEnd


            If startBeforePeriod Then
                If endInPeriod Then
                    ' CInt rounds each period's share separately, so the total can differ slightly
                    ' from rounding a single sum over all periods.
                    output += CInt(getToDoHours(wpStart, queryEnd) * wpActiveHours * 1.5 * congePolitique)
                ElseIf endAfterPeriod Then
                    output += CInt(getToDoHours(wpStart, wpEnd) * wpActiveHours * 1.5 * congePolitique)
                End If
            ElseIf startInPeriod Then
                If endInPeriod Then
                    output += CInt(getToDoHours(queryStart, queryEnd) * wpActiveHours * 1.5 * congePolitique)
                ElseIf endAfterPeriod Then
                    output += CInt(getToDoHours(queryStart, wpEnd) * wpActiveHours * 1.5 * congePolitique)
                End If
            End If


        Next

        Return output
    End Function
#End Region

#Region "shifts"
    Private Function getAgentWorkingPeriodIndex(queryDate As Date) As Integer
        ' Returns -1 for an empty list or a date before the first period, which
        ' getAgentShiftsForDay uses to return no shifts.
        If Me.workPeriods.workingPeriod.Count = 0 OrElse queryDate < Me.workPeriods.workingPeriod(0).periodDate Then
            Return -1
        End If
        ' Tests each period against its span up to the day before the next period starts; the last
        ' period is handled after the loop because it has no successor.
        For iWP As Integer = 0 To Me.workPeriods.workingPeriod.Count - 2
            If isdayInPeriod(queryDate, Me.workPeriods.workingPeriod(iWP).periodDate, Me.workPeriods.workingPeriod(iWP + 1).periodDate.AddDays(-1)) Then
                Return iWP
            End If
        Next

        ' The last period covers every date from its start on.
        If queryDate >= Me.workPeriods.workingPeriod(Me.workPeriods.workingPeriod.Count - 1).periodDate Then
            Return Me.workPeriods.workingPeriod.Count - 1
        End If
        ' Reached only if no span matched, and it then reports the first period.
        Return 0
    End Function
    Public Function getAgentShiftsForDay(ByVal queryDate As Date, Optional ByVal removeUnused As Boolean = False) As List(Of clsAgentShift)
        Dim shiftList As New List(Of clsAgentShift)

        ' Collects the possible shifts for a day from the covering working period: for each office
        ' listed there, the matching office type in mysett supplies shift type names, and each one
        ' that passes the checks becomes a clsAgentShift for this agent, office and date.
        Dim iWP As Integer = getAgentWorkingPeriodIndex(queryDate)

        If iWP <> -1 Then
            For i As Integer = 0 To Me.workPeriods.workingPeriod(iWP).possibleOfficeTypes.possibleOffices.Count - 1
                Dim tempOfficeTypeName As String = Me.workPeriods.workingPeriod(iWP).possibleOfficeTypes.possibleOffices(i).officeAbbr
                ' Offices or shift types not found in mysett return -1 and are skipped, so stale
                ' names in a working period just yield fewer shifts.
                Dim iMyOffType As Integer = mysett.officetypes.getOfficeTypeIndex(tempOfficeTypeName)

                If iMyOffType <> -1 Then
                    Dim tempOffType As clsOfficeType = mysett.officetypes.officetype(iMyOffType)
                    For t As Integer = 0 To tempOffType.possibleShiftTypes.possibleShiftTypes.Count - 1
                        Dim iShiftType As Integer = mysett.shifttypes.getShiftTypeIndex(tempOffType.possibleShiftTypes.possibleShiftTypes(t).name) ' set the setting indexes
                        If iShiftType <> -1 Then
                            ' Only shift types flagged isPasDeWish and allowed on queryDate by the
                            ' office's shift entry are offered.
                            If mysett.shifttypes.shifttype(iShiftType).isPasDeWish Then
                                If tempOffType.possibleShiftTypes.possibleShiftTypes(t).isDatePossible(queryDate) Then
                                    ' With removeUnused, shift types marked hidden in the shift
                                    ' selector are dropped; otherwise they are included. A shift
                                    ' type offered by two offices appears once per office.
                                    If removeUnused Then
                                        If Not mysett.shifttypes.shifttype(iShiftType).isHiddenInShiftSelector Then
                                            shiftList.Add(New clsAgentShift(Me.abbreviation, tempOfficeTypeName, tempOffType.possibleShiftTypes.possibleShiftTypes(t).name, queryDate))
                                        End If
                                    Else
                                        shiftList.Add(New clsAgentShift(Me.abbreviation, tempOfficeTypeName, tempOffType.possibleShiftTypes.possibleShiftTypes(t).name, queryDate))
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If

        Return shiftList
    End Function
#End Region

    Public Function getAgetLastHoursPerWeek() As Integer
        ' Scans backwards for the most recent Start period regardless of any date and returns its
        ' hours per week, or 0 when the list has no Start entry.
        Dim index As Integer = Me.workPeriods.workingPeriod.Count
        Do
            index -= 1
        Loop While index >= 0 AndAlso Me.workPeriods.workingPeriod(index).periodType <> clsWorkingPeriod.WorkingPeriodTypeEnum.Working_Period_Start
        If index < 0 Then
            Return 0
        Else
            Return Me.workPeriods.workingPeriod(index).hoursPerWeek
        End If
    End Function

    Public Function isAgentInOffice(ByVal startDate As Date, ByVal endDate As Date, ByVal oTypeName As String) As Boolean

        ' Only periods with hours per week above 0 and covering startDate are checked; that means
        ' startDate is on or after the period's date and before the next period's date, or the
        ' period is the last one.
        For iWP As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            Dim active As Boolean = False
            Dim workPeriod As clsWorkingPeriod = Me.workPeriods.workingPeriod(iWP)
            If workPeriod.hoursPerWeek > 0 Then

                If startDate >= workPeriod.periodDate Then
                    If iWP = Me.workPeriods.workingPeriod.Count - 1 Then
                        active = True
                    ElseIf startDate < Me.workPeriods.workingPeriod(iWP + 1).periodDate Then
                        active = True
                    End If
                End If
                If active Then

                    ' Office abbreviations are compared with plain string equality, and the first
                    ' match returns True at once.
                    For i As Integer = 0 To workPeriod.possibleOfficeTypes.possibleOffices.Count - 1
                        If workPeriod.possibleOfficeTypes.possibleOffices(i).officeAbbr = oTypeName Then
                            Return True
                        End If
                    Next
                End If
            End If

        Next
        Return False
    End Function


    Public Function isAgentShownOnShiftPlan(ByVal startDate As Date, ByVal endDate As Date) As Boolean
        Dim itsJustAIsAgentActive As Boolean = False
        ' Uses the same covering test on startDate as isAgentInOffice and returns that period's
        ' isShownOnShiftPlan; periods with 0 hours per week never count.
        For iWP As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            Dim itsJustAIsAgentActive2 As Boolean = False
            Dim workPeriod As clsWorkingPeriod = Me.workPeriods.workingPeriod(iWP)
            If workPeriod.hoursPerWeek > 0 Then

                If startDate >= workPeriod.periodDate Then
                    If iWP = Me.workPeriods.workingPeriod.Count - 1 Then
                        itsJustAIsAgentActive2 = True
                    ElseIf startDate < Me.workPeriods.workingPeriod(iWP + 1).periodDate Then
                        itsJustAIsAgentActive2 = True
                    End If
                End If
                If itsJustAIsAgentActive2 Then
                    If workPeriod.isShownOnShiftPlan Then
                        itsJustAIsAgentActive = True
                    End If
                End If
            End If

        Next
        Return itsJustAIsAgentActive
    End Function

    Public Function hasAgentHoraireMobile(ByVal queryDate As Date) As Boolean
        Dim itsJustAIsAgentActive As Boolean = False
        ' Same covering test applied to queryDate; True only when the covering period has more
        ' than 0 hours per week and hasHoraireMobile set.
        For iWP As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            Dim itsJustAIsAgentActive2 As Boolean = False
            Dim workPeriod As clsWorkingPeriod = Me.workPeriods.workingPeriod(iWP)
            If workPeriod.hoursPerWeek > 0 Then

                If queryDate >= workPeriod.periodDate Then
                    If iWP = Me.workPeriods.workingPeriod.Count - 1 Then
                        itsJustAIsAgentActive2 = True
                    ElseIf queryDate < Me.workPeriods.workingPeriod(iWP + 1).periodDate Then
                        itsJustAIsAgentActive2 = True
                    End If
                End If
                If itsJustAIsAgentActive2 Then
                    If workPeriod.hasHoraireMobile Then
                        itsJustAIsAgentActive = True
                    End If
                End If
            End If

        Next
        Return itsJustAIsAgentActive
    End Function


    Public Function getWorkingPeriod(ByVal inday As Date) As clsWorkingPeriod
        ' Returns the period whose span holds inday, with the last period open-ended; an empty
        ' list or a date before the first period returns Nothing, so callers must check for it.
        For i As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            If i = Me.workPeriods.workingPeriod.Count - 1 Then
                If inday >= Me.workPeriods.workingPeriod(i).periodDate Then
                    Return Me.workPeriods.workingPeriod(i)
                End If
            ElseIf inday >= Me.workPeriods.workingPeriod(i).periodDate And inday < Me.workPeriods.workingPeriod(i + 1).periodDate Then
                Return Me.workPeriods.workingPeriod(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as getWorkingPeriod, but returns 0 when nothing covers inday, so a date before
    ''' the first period and a date in the first period give the same result.
    ''' </summary>
    Public Function getWorkingPeriodIndex(ByVal inday As Date) As Integer
        For i As Integer = 0 To Me.workPeriods.workingPeriod.Count - 1
            If i = Me.workPeriods.workingPeriod.Count - 1 Then
                If inday >= Me.workPeriods.workingPeriod(i).periodDate Then
                    Return i
                End If
            ElseIf inday >= Me.workPeriods.workingPeriod(i).periodDate And inday < Me.workPeriods.workingPeriod(i + 1).periodDate Then
                Return i
            End If
        Next
        Return 0
    End Function

    Public Function getCaExpiries() As List(Of Long)
        Dim expiryDates As New List(Of Long)
        For iCa As Integer = 0 To Me.competenceAssessments.Count - 1

            ' Each assessment's office name is looked up in the global office types to get its
            ' validity in months.
            Dim iOffice As Integer = mysett.officetypes.getOfficeTypeIndex(Me.competenceAssessments(iCa).office)

            ' An office no longer in the settings has no validity, so the assessment expires on
            ' its valid date.
            Dim expiryDate As Date = Me.competenceAssessments(iCa).validDate.AddMonths(If(iOffice = -1, 0, mysett.officetypes.officetype(iOffice).caValidity))
            ' Days from today to expiry, negative once expired; e.g. a validDate 100 days ago with
            ' a 12 month validity gives about 265, varying with month lengths. Entries keep the
            ' order of competenceAssessments.
            Dim expiryInXDays As Long = DateDiff(DateInterval.Day, Date.Today, expiryDate)
            expiryDates.Add(expiryInXDays)
        Next
        Return expiryDates
    End Function

    Public Overrides Function ToString() As String
        ' Uses the surname-first form from getFullName.
        Return "Agent: " & getFullName()
    End Function

    Public Function getFullName() As String
        ' Surname first with a single space; getFullName_forefirst gives the reverse order.
        Return Me.name & " " & Me.foreName
    End Function
    Public Function getFullName_forefirst() As String
        Return Me.foreName & " " & Me.name
    End Function

    ''' <summary>
    ''' Clears the working fields before a new calculation so values from a previous agent run do
    ''' not add up; _read_oldYearlyCet_Minutes and _save_newYearlyCet_Minutes are not reset here and
    ''' keep their last values.
    ''' </summary>
    Public Sub setTempValuesToZero()
        'ist reading
        _read_oldCet_Minutes = 0
        _read_oldConge_Hours = 0
        _read_extra_accepted_Minutes = 0
        _read_extra_pending_Minutes = 0
        _read_extraConge_Hours = 0
        _read_CC_Conge_Hours = 0

        _disp_onlyShifts_Minutes = 0
        _disp_congeTotal_Hours = 0
        _disp_congeC_Hours = 0
        _disp_congeCA_Hours = 0

        'soll calculations
        _calc_CongeCC_Hours = 0
        _calc_CongeCS_Hours = 0
        _calc_CongeCP_Hours = 0
        _calc_CongeCET_Hours = 0
        _calc_CongeCpol_Hours = 0
        _disp_sickCongeHours = 0
        _calc_congeloss_Hours = 0
        'soll displays
        _disp_extra_Minutes = 0
        _calc_meeting_Minutes = 0
        _read_standby_Text = "" ' store the actual standbytype factor
        _calc_standby_Minutes = 0
        _disp_meeting_Tooltip = ""
        _disp_total_Minutes = 0
        _disp_todo_Minutes = 0
        _disp_newWage_Minutes = 0
        _calc_MalWoShift_Minutes = 0
        _calc_mal_Minutes = 0
        _calc_CongeToCET_Minutes = 0
        _disp_congepolitique_Minutes = 0
        _disp_ShiftCount_Amount = 0 ' display nr of shifts
        _congepolitique_Percent = 0
        _calc_meeting_Minutes = 0
        _disp_DeltaWage_Minutes = 0
        _calc_standbyCET = 0

        'save field
        _save_newCet_Minutes = 0
        ' The save fields are cleared last so a run that stops early leaves 0 rather than the
        ' previous result.
        _save_newConge_hours = 0

    End Sub

End Class
