' Holds one shift plan over a range of days: its type, name, the name of the plan before it,
' per-agent balances (soldes), the list of days with their agent shifts, and named comments. A
' plan is built empty for a month, read from an XML node, copied, or merged from a list of plans.
' saveAsXMLnode writes the same element and attribute names that loadfromXMLnode reads, so the two
' must change together. The lookup methods find agent shifts by day index. The meeting methods set
' attendance duties or rewards on those shifts from the global settings (mysett) and meeting list
' (myMeetings).
Imports System.Xml

Public Class clsShiftPlan

    ''' <summary>
    ''' Release (1) and Final (2) also serve as row indexes into shiftplanType_Str;
    ''' shiftPlanTypeName sends the negative Undef value to row 0.
    ''' </summary>
    Enum shiftPlanTypeEnum
        shiftplanType_Undef = -999
        shiftplanType_Release = 1
        shiftplanType_Final = 2
    End Enum

    ''' <summary>
    ''' Column 0 is the full name saved in the "type" attribute. loadfromXMLnode maps only "Release"
    ''' and "Final" back and reads anything else, "Project" included, as Undef, which takes row 0.
    ''' </summary>
    Public shiftplanType_Str(,) As String = {{"Project", "Pro"}, {"Release", "Rel"}, {"Final", "Fin"}}

    Private _hasError As Boolean
    Private _isHidden As Boolean = False '<ishidden> tag
    Private _isLocked As Boolean = False '<islocked> tag
    Private _name As String = ""
    Private _precedingPlanName As String = ""
    ''' <summary>
    ''' Written only through the validityStart setter, so it always ends up equal to validityStart;
    ''' toString formats it as the plan's month.
    ''' </summary>
    Private _validity As DateTime
    Private _validityStart As DateTime
    Private _validityEnd As DateTime
    Private _shiftPlanType As shiftPlanTypeEnum
    ''' <summary>
    ''' New plans get 1 from the month constructor; loaded plans take the value from the
    ''' &lt;version&gt; element, and any other plan keeps 0.
    ''' </summary>
    Private _version As Integer = 0 '<version> tag
    Private _soldes As clsUserSoldesList
    Private _days As clsShiftPlanDayList
    Private _comments As List(Of clsComment)
    ''' <summary>
    ''' Derived totals, filled by fillDatelist for new plans or by doPlanCalcualtions after loading;
    ''' both add to the current value rather than resetting it.
    ''' </summary>
    Private _workdays As Integer = 0
    Private _workhours As Integer = 0

    Public Property hasError As Boolean
        Set(value As Boolean)
            _hasError = value
        End Set
        Get
            hasError = _hasError
        End Get
    End Property

    Public Property isHidden As Boolean
        Set(value As Boolean)
            _isHidden = value
        End Set
        Get
            Return _isHidden
        End Get
    End Property

    Public Property isLocked As Boolean
        Set(value As Boolean)
            _isLocked = value
        End Set
        Get
            Return _isLocked
        End Get
    End Property

    Public Property name As String
        Set(value As String)
            _name = value
        End Set
        Get
            Return _name
        End Get
    End Property

    Public Property precedingPlanName As String
        Set(value As String)
            _precedingPlanName = value
        End Set
        Get
            Return _precedingPlanName
        End Get
    End Property

    Public ReadOnly Property validity As Date
        Get
            Return _validity
        End Get
    End Property

    Public Property validityStart As Date
        Set(value As Date)
            _validityStart = value
            ' Keeps the read-only validity in step with the start date; this setter is the only
            ' place besides the copy constructor that writes _validity.
            _validity = value
        End Set
        Get
            Return _validityStart
        End Get
    End Property

    Public Property validityEnd As Date
        Set(value As Date)
            _validityEnd = value
        End Set
        Get
            Return _validityEnd
        End Get
    End Property

    Public Property shiftPlanType As shiftPlanTypeEnum
        Get
            Return _shiftPlanType
        End Get
        Set(value As shiftPlanTypeEnum)
            _shiftPlanType = value
        End Set
    End Property

    ''' <summary>
    ''' The type's full name from shiftplanType_Str; Undef takes row 0, "Project".
    ''' </summary>
    Public ReadOnly Property shiftPlanTypeName As String
        Get
            ' Worked example: Undef (-999) is below zero and gives row 0, "Project"; Release gives
            ' row 1, "Release"; Final gives row 2, "Final".
            Return shiftplanType_Str(If(shiftPlanType < 0, 0, shiftPlanType), 0)
        End Get
    End Property

    Public Property version As Integer
        Set(value As Integer)
            _version = value
        End Set
        Get
            Return _version
        End Get
    End Property

    Public Property soldes As clsUserSoldesList
        Get
            Return _soldes
        End Get
        Set(value As clsUserSoldesList)
            _soldes = value
        End Set
    End Property

    Public Property days As clsShiftPlanDayList
        Get
            Return _days
        End Get
        Set(value As clsShiftPlanDayList)
            _days = value
        End Set
    End Property

    Public Property comments As List(Of clsComment)
        Get
            Return _comments
        End Get
        Set(value As List(Of clsComment))
            _comments = value
        End Set
    End Property

    Public Property workdays As Integer
        Get
            Return _workdays
        End Get
        Set(value As Integer)
            _workdays = value
        End Set
    End Property

    Public Property workhours As Integer
        Get
            Return _workhours
        End Get
        Set(value As Integer)
            _workhours = value
        End Set
    End Property

    Public Sub New()
        ' Every constructor chains here first, so soldes, days and comments are never Nothing
        ' before the other constructors fill or replace them.
        soldes = New clsUserSoldesList
        days = New clsShiftPlanDayList
        comments = New List(Of clsComment)
    End Sub

    'Constructor for new empty shift plans
    Public Sub New(indate As DateTime, newName As String, ByRef beforeShiftplan As clsShiftPlan)
        Me.New()
        version = 1
        name = newName
        ' Set the start before fillDatelist runs, because it walks from validityStart to
        ' validityEnd.
        validityStart = indate
        ' The end is the last calendar day of the start month. Example: a start on the 10th of a
        ' 30-day month gives an end on the 30th; the time part is midnight.
        validityEnd = New Date(indate.Year, indate.Month, DateTime.DaysInMonth(indate.Year, indate.Month))
        ' For that example, DateDiff is 20 days, so 21 day objects are created, one per day
        ' including both ends.
        fillDatelist()
        If IsNothing(beforeShiftplan) Then
            ' With no earlier plan, balances start from the agent list in the settings; otherwise
            ' they are carried over from the earlier plan's soldes.
            createNewAgentSoldes()
        Else
            precedingPlanName = beforeShiftplan.name
            ' The flag is True only when the plan starts in January; it is passed to the
            ' clsUserSoldesList constructor together with the earlier plan's balances.
            Dim addconge As Boolean = (validityStart.Month = 1)
            soldes = New clsUserSoldesList(beforeShiftplan.soldes, True, addconge)
        End If

    End Sub

    'Constructor from an XMLnode
    Public Sub New(node As XmlNode)
        Me.New()
        ' A failed load is logged, and the plan still exists with hasError set, so callers must
        ' check hasError rather than expect an exception.
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If

    End Sub

    'Copy constructor
    Public Sub New(anotherClass As clsShiftPlan)
        Me.New()
        hasError = anotherClass.hasError
        isHidden = anotherClass.isHidden
        isLocked = anotherClass.isLocked
        name = anotherClass.name
        precedingPlanName = anotherClass.precedingPlanName
        ' This assignment is overwritten by the validityStart setter on the next line, which sets
        ' _validity to the same start date.
        _validity = anotherClass.validity
        validityStart = anotherClass.validityStart
        validityEnd = anotherClass.validityEnd
        shiftPlanType = anotherClass.shiftPlanType
        version = anotherClass.version
        ' The two False flags differ from the month constructor's (True, January flag); balances,
        ' days and each comment are rebuilt through their own constructors rather than shared with
        ' the source plan.
        soldes = New clsUserSoldesList(anotherClass.soldes, False, False)
        days = New clsShiftPlanDayList(anotherClass.days)
        For i = 0 To anotherClass.comments.Count - 1
            comments.Add(New clsComment(anotherClass.comments(i)))
        Next
        workdays = anotherClass.workdays
        workhours = anotherClass.workhours

    End Sub

    'Constructor to create a 1 month shift plan from a list of shift plans.
    'Only modified shift plans must be included in the input list.
    Public Sub New(shiftPlanList As List(Of clsShiftPlan))
        ' The list must hold at least one plan; element 0 supplies name, type, start date,
        ' balances, workdays and workhours.
        Me.New(shiftPlanList(0)) 'First one is copied
        For i = 1 To shiftPlanList.Count - 1
            ' The days and comments of each later plan are appended in list order, so the input
            ' should be ordered by date for the day indexes to follow the calendar.
            days.days.AddRange(shiftPlanList(i).days.days)
            comments.AddRange(shiftPlanList(i).comments)

        Next
        ' The merged plan ends where the last plan in the list ends; its start stays that of the
        ' first plan.
        validityEnd = shiftPlanList(shiftPlanList.Count - 1).validityEnd
        ' Agents are listed for the last plan's period, and for each of them only the New amounts
        ' of three balance types (Conge, Cet, YearlyCet) are taken from the last plan; all other
        ' balance values stay as copied from the first plan.
        Dim sl As List(Of String) = modDisplay.createShiftPlanAgentStringList(shiftPlanList(shiftPlanList.Count - 1).validityStart, _
                                                                              shiftPlanList(shiftPlanList.Count - 1).validityEnd, False)
        For i = 0 To sl.Count - 1
            soldes.setSolde(sl(i), clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, shiftPlanList(shiftPlanList.Count - 1).soldes.getSolde(sl(i), clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New))
            soldes.setSolde(sl(i), clsSoldeDetail.SoldeType.SoldeType_Cet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, shiftPlanList(shiftPlanList.Count - 1).soldes.getSolde(sl(i), clsSoldeDetail.SoldeType.SoldeType_Cet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New))
            soldes.setSolde(sl(i), clsSoldeDetail.SoldeType.SoldeType_YearlyCet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, shiftPlanList(shiftPlanList.Count - 1).soldes.getSolde(sl(i), clsSoldeDetail.SoldeType.SoldeType_YearlyCet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New))
        Next

    End Sub

    Private Sub fillDatelist()
        Dim dt As DateTime = validityStart
        ' The loop bound is inclusive, giving one clsShiftPlanDay per day from validityStart
        ' through validityEnd.
        For i = 0 To DateDiff(DateInterval.Day, validityStart, validityEnd)
            Dim d As New clsShiftPlanDay(DateAdd(DateInterval.Day, i, dt))
            days.days.Add(d)
            ' Hours come from each day's own workhours, while doPlanCalcualtions derives them as 8
            ' per workday.
            workhours = workhours + d.workhours
            If d.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Workday Then workdays = workdays + 1

        Next

    End Sub


    Private Sub createNewAgentSoldes()
        Dim sd As New clsSoldeDetail
        For i = 0 To mysett.agents.agents.Count - 1
            Dim a = mysett.agents.agents(i)
            ' Only agents that are both active and shown on shift plans somewhere in the plan's
            ' period get a balance entry; both checks are always evaluated, since And does not
            ' short-circuit.
            If a.isAgentActive(validityStart, validityEnd) And a.isAgentShownOnShiftPlan(validityStart, validityEnd) Then
                soldes.usersoldes.Add(New clsUserSoldes(mysett.agents.agents(i).abbreviation))
                With soldes.usersoldes(soldes.usersoldes.Count - 1)
                    ' Each new agent gets one clsSoldeDetail per entry in soldetypeStr, built from
                    ' its index j, so the detail list follows the order of that string list.
                    For j = 0 To sd.soldetypeStr.Count - 1
                        .soldes.Add(New clsSoldeDetail(j))
                    Next
                End With
            End If
            a = Nothing
        Next

    End Sub

    Private Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            Dim i As Integer
            ' Unknown attributes are logged but do not stop the load; a missing "type" attribute
            ' leaves shiftPlanType at its default 0, which is neither Release nor Final.
            For i = 0 To node.Attributes.Count - 1
                Dim s As String = node.Attributes(i).Name
                Select Case s
                    Case "#comment"
                        'Ignore
                    Case "type"
                        Dim st As String = node.Attributes(i).InnerText
                        ' Only the exact strings "Release" and "Final" are recognised; "Project",
                        ' as written for Undef plans, reads back as Undef.
                        Select Case st
                            Case "Release"
                                Me.shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
                            Case "Final"
                                Me.shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                            Case Else
                                Me.shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef
                        End Select
                    Case "name"
                        Me.name = node.Attributes(i).InnerText
                    Case "precedingplanname"
                        Me.precedingPlanName = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsShiftPlan.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select

            Next

            For Each n As XmlNode In node.ChildNodes
                Select Case n.Name
                    ' Only the presence of the element matters; its content is ignored, matching
                    ' saveAsXMLnode, which writes an empty element only when the flag is True.
                    Case "ishidden"
                        Me.isHidden = True
                    Case "islocked"
                        Me.isLocked = True
                    Case "version"
                        ' CInt throws on text that is not a number; the Catch below then returns
                        ' False and the constructor sets hasError.
                        Me.version = CInt(n.InnerText)
                    Case "usersoldes"
                        ' These replace the empty lists made by New(); if the element is missing,
                        ' the plan keeps an empty list.
                        Me.soldes = New clsUserSoldesList(n)
                    Case "days"
                        Me.days = New clsShiftPlanDayList(n)
                    Case "comments"
                        For Each cn As XmlNode In n.ChildNodes
                            Select Case cn.Name
                                Case "comment"
                                    Dim nc As New clsComment(cn)
                                    ' Comments are re-added through addComment, so duplicate
                                    ' name/body pairs in the file collapse into one entry and only
                                    ' name and body are kept.
                                    If Not nc.hasError Then addComment(nc.name, nc.body)
                            End Select
                        Next
                    Case Else
                        ' Child nodes such as XML comments or text also land here; they are logged
                        ' and skipped.
                        MyLog.NewError("clsShiftPlan.loadfromXMLnode: Invalid node name found:" & n.Name)
                End Select

            Next

            ' Totals are rebuilt from the loaded days because they are not stored in the XML.
            doPlanCalcualtions()
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & _
                           ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shift_plan")
            ' Undef is written as "Project", which loadfromXMLnode reads back as Undef, so the
            ' type survives a save and reload.
            xmlWriter.WriteAttributeString("type", shiftPlanTypeName)
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteAttributeString("precedingplanname", precedingPlanName)
            If Me.isHidden Then
                xmlWriter.WriteStartElement("ishidden")
                xmlWriter.WriteEndElement()
            End If
            If Me.isLocked Then
                xmlWriter.WriteStartElement("islocked")
                xmlWriter.WriteEndElement()
            End If
            xmlWriter.WriteStartElement("version")
            xmlWriter.WriteString(version.ToString("0"))
            xmlWriter.WriteEndElement()
            soldes.saveAsXMLnode(xmlWriter)
            days.saveAsXMLnode(xmlWriter)
            ' The comments wrapper is always written, even when the list is empty, and its end tag
            ' must come before the closing shift_plan tag.
            xmlWriter.WriteStartElement("comments")
            For i = 0 To comments.Count - 1
                comments(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            ' Closes the shift_plan element opened at the top of this method.
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbCrLf & _
                           ex.Message & vbCrLf & _
                           ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveToFile(fileName As String) As Boolean
        Try
            Dim xmlWriter As New XmlTextWriter(fileName, System.Text.Encoding.UTF8)

            ' Passing True marks the XML declaration as standalone.
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.Indentation = 4

            ' MyClass calls this class's own saveAsXMLnode; its result is returned after the
            ' writer is closed, so a False here still leaves a closed file.
            Dim saved As Boolean = MyClass.saveAsXMLnode(xmlWriter)
            xmlWriter.Close()

            Return saved

        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbCrLf & _
                           "Parameter fileName = " & fileName & vbCrLf & _
                           ex.Message & vbCrLf & _
                           ex.StackTrace)

            Return False
        End Try
    End Function

    Public Function doPlanCalcualtions() As Boolean
        Try
            For i = 0 To days.days.Count - 1
                ' Counts only days whose type is Workday, adding to whatever workdays already
                ' holds.
                If days.days(i).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Workday Then workdays = workdays + 1
                ' workhours ends up as 8 per counted workday. Example: 21 workdays, starting from
                ' 0, gives 168 hours.
                workhours = workdays * 8
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: doPlanCalcualtions()" & vbCrLf & _
                           ex.Message & vbCrLf & _
                           ex.StackTrace)
            Return False
        End Try

    End Function

    Public Overrides Function toString() As String
        ' Shows the start month as MM.yyyy together with the type name.
        Return "Shift plan month: " & validity.ToString("MM.yyyy") & ", type: " & Me.shiftPlanTypeName
    End Function

    Public Function getCommentBody(commentName As String) As String
        For i = 0 To comments.Count - 1
            ' Returns the body of the first comment with that name; the empty string means no
            ' match.
            If comments(i).name = commentName Then Return comments(i).body
        Next
        Return ""
    End Function

    Public Function hasAgentShift(agentAbbr As String, dayIndex As Integer) As Boolean
        ' dayIndex must be a valid index into days.days; no range check is done here.
        For i = 0 To days.days(dayIndex).agentshifts.agentshifts.Count - 1
            If days.days(dayIndex).agentshifts.agentshifts(i).agentAbbr = agentAbbr Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Same search as hasAgentShift, but returns the first matching shift, or Nothing when the
    ''' agent has none that day.
    ''' </summary>
    Public Function getAgentShift(agentAbbr As String, dayIndex As Integer) As clsAgentShift
        For i = 0 To days.days(dayIndex).agentshifts.agentshifts.Count - 1
            If days.days(dayIndex).agentshifts.agentshifts(i).agentAbbr = agentAbbr Then Return days.days(dayIndex).agentshifts.agentshifts(i)
        Next
        Return Nothing

    End Function

    Public Function getDayIndex(inDate As DateTime) As Integer
        For i = 0 To days.days.Count - 1
            ' Equality includes the time of day, so inDate must carry the same time as the stored
            ' day (midnight for days from fillDatelist) or -1 is returned.
            If days.days(i).validity = inDate Then Return i
        Next
        Return -1
    End Function

    'Return a list of the shifts worked by an agent. Possibly set conditions on the shift type.
    Public Function getAgentShifts(agentIndex As Integer, _
                                   Optional addNoDurationShifts As Boolean = True, _
                                   Optional addNonOperationalShifts As Boolean = True, _
                                   Optional startDay As Integer = 0, _
                                   Optional endDay As Integer = 32) As List(Of clsAgentShift)
        Dim abbr As String
        ' An agentIndex of -1 becomes an empty abbreviation, which the string overload treats as
        ' matching every agent.
        If agentIndex = -1 Then 'Return all agents
            abbr = ""
        Else
            abbr = mysett.agents.agents(agentIndex).abbreviation
        End If
        Return getAgentShifts(abbr, addNoDurationShifts, addNonOperationalShifts, startDay, endDay)
    End Function

    Public Function getAgentShifts(abbr As String, _
                                   Optional addNoDurationShifts As Boolean = True, _
                                   Optional addNonOperationalShifts As Boolean = True, _
                                   Optional startDay As Integer = 0, _
                                   Optional endDay As Integer = 32) As List(Of clsAgentShift)
        Dim al As New List(Of clsAgentShift)
        ' The default endDay of 32 is above any month, so it is clipped to the last day index.
        ' Example: 30 days give a limit of 29; startDay is not clipped.
        Dim limitday As Integer = Math.Min(endDay, days.days.Count - 1)
        For i = startDay To limitday
            For j = 0 To days.days(i).agentshifts.agentshifts.Count - 1
                Dim toAdd As Boolean = False
                If abbr = "" Then
                    toAdd = True
                Else
                    toAdd = (days.days(i).agentshifts.agentshifts(j).agentAbbr = abbr)
                End If
                If toAdd Then
                    Dim inx As Integer = mysett.shifttypes.getShiftTypeIndex(days.days(i).agentshifts.agentshifts(j).shifttype)
                    ' Duration comes from getDuration(True) and is used only by the zero-duration
                    ' filter below.
                    Dim dur As Integer = days.days(i).agentshifts.agentshifts(j).getDuration(True)
                    Dim ofi As Integer = mysett.officetypes.getOfficeTypeIndex(days.days(i).agentshifts.agentshifts(j).officetype)
                    Dim isOperational As Boolean
                    ' An office type missing from the settings counts as non-operational, so such
                    ' shifts drop out whenever addNonOperationalShifts is False.
                    If ofi = -1 Then
                        isOperational = False
                    Else
                        isOperational = mysett.officetypes.officetype(ofi).isOperational
                    End If
                    ' Each filter can only clear toAdd; a shift is returned only if it matches the
                    ' agent and passes both enabled filters.
                    If addNoDurationShifts Then
                        'Do not exclude shifts with no duration
                    ElseIf dur = 0 Then
                        toAdd = False
                    End If
                    If addNonOperationalShifts Then
                        'Do not exclude non-operational shifts
                    ElseIf isOperational = False Then
                        toAdd = False
                    End If
                    If toAdd Then
                        al.Add(days.days(i).agentshifts.agentshifts(j))
                    End If
                End If
            Next
        Next

        Return al

    End Function

    Public Function getExplanationTitle() As String
        Select Case shiftPlanType
            Case shiftPlanTypeEnum.shiftplanType_Release
                Return "This is the official first relased shift plan"
            Case shiftPlanTypeEnum.shiftplanType_Final
                Return "This is a modifiable plan where all the changes are inserted"
            Case Else
                Return "This shift plan has no type. This should not happen"
        End Select

    End Function

    Public Sub deleteComment(commentName As String)
        Dim i As Integer = 0
        ' The index moves on only when nothing was removed, so adjacent comments with the same
        ' name are all deleted without skipping one.
        Do While i <= comments.Count - 1
            If comments(i).name = commentName Then
                comments.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop
    End Sub

    Public Function addComment(commentName As String, commentBody As String) As Integer
        Const existing = -1
        For i = 0 To comments.Count - 1
            ' A comment counts as existing only when both name and body match; the same name with
            ' a new body is added as a separate entry, and name lookups then return the first one.
            If comments(i).name = commentName And comments(i).body = commentBody Then
                Return i
            End If
        Next

        ' Builds a new clsComment from name and body, with False as its third argument.
        Dim c As New clsComment(commentName, commentBody, False)
        comments.Add(c)
        Return comments.Count - 1
    End Function

    Public Function addComment(newComment As clsComment) As Integer
        Const existing = -1
        For i As Integer = 0 To comments.Count - 1
            If comments(i).name = newComment.name And comments(i).body = newComment.body Then
                Return i
            End If
        Next
        ' Unlike the other overload, stores the passed object itself, so later changes to it show
        ' in this plan.
        comments.Add(newComment)
        Return comments.Count - 1
    End Function

    Public Function getCommentIndex(commentName As String) As Integer
        For i = 0 To comments.Count - 1
            ' Returns the first comment with that name, or -1 when none has it.
            If comments(i).name = commentName Then Return i
        Next
        Return -1

    End Function

    'Get the number of hours the agent is free after a shift
    Public Function getAgentRestHours(dayIndex As Integer, agentAbbr As String) As Integer
        ' An out-of-range day, no shift for the agent that day, or an unknown office type all give
        ' 0.
        If dayIndex < 0 Or dayIndex > days.days.Count - 1 Then
            Return 0
        End If
        With days.days(dayIndex).agentshifts
            For i = 0 To .agentshifts.Count - 1
                If .agentshifts(i).agentAbbr = agentAbbr Then
                    Dim officeTypeIndex As Integer = mysett.officetypes.getOfficeTypeIndex(.agentshifts(i).officetype)
                    If officeTypeIndex <> -1 Then
                        ' Only the agent's first shift with a known office type is used. A
                        ' non-working office or an isMal shift returns 24 hours.
                        If mysett.officetypes.officetype(officeTypeIndex).isWorkingOffice And Not .agentshifts(i).isMal Then
                            Dim d1, d2 As DateTime
                            d1 = .agentshifts(i).getAgentShiftEndTime
                            Dim agentShift As clsAgentShift = Me.getNextWorkingAgentShiftForAgent(dayIndex, agentAbbr)
                            If IsNothing(agentShift) Then
                                ' With no later working shift in this plan, rest runs to midnight
                                ' after validityEnd, the end of the plan's last day.
                                d2 = Me.validityEnd.AddDays(1)
                            Else
                                d2 = agentShift.getAgentShiftStartTime
                            End If
                            ' Whole hours from the shift end to the next start. Example: an end at
                            ' 22:00 and a next start at 06:00 the following day give 8.
                            Return DateDiff(DateInterval.Hour, d1, d2)
                        Else
                            'Office is not a working office, then the agent cannot start working that day
                            Return 24
                        End If
                    End If
                End If
            Next
        End With
        Return 0

    End Function

    Public Function getNextWorkingAgentShiftForAgent(dayIndex As Integer, agentAbbr As String) As clsAgentShift
        If dayIndex < 0 Or dayIndex > days.days.Count - 1 Then
            Return Nothing
        End If
        'Get next working agent shift
        For i = dayIndex + 1 To days.days.Count - 1
            With days.days(i).agentshifts
                For j = 0 To .agentshifts.Count - 1
                    If .agentshifts(j).agentAbbr = agentAbbr Then
                        Dim officeTypeIndex As Integer = mysett.officetypes.getOfficeTypeIndex(.agentshifts(j).officetype)
                        If officeTypeIndex <> -1 Then
                            If mysett.officetypes.officetype(officeTypeIndex).isWorkingOffice Then Return .agentshifts(j)
                        End If
                    End If
                Next
            End With

        Next
        Return Nothing

    End Function

    Public Sub setMeetingObligationsAndRewardsForAgentShift(meetingIndex As Integer, _
                                                            ash As clsAgentShift)
        With ash
            Dim agentIndex = mysett.agents.getAgentIndex(ash.agentAbbr)
            Dim mset As clsMeetingSettingsList.clsMeetingSettings = mysett.meetings.getMeetingSettings(myMeetings.meetings(meetingIndex).location)
            ' Release plans, and Final plans whose meeting is not yet closed, get planned duties.
            ' Final plans with a closed meeting, and Undef plans, take the Else branch, which
            ' records actual attendance.
            If shiftPlanType = shiftPlanTypeEnum.shiftplanType_Release Or _
     (shiftPlanType = shiftPlanTypeEnum.shiftplanType_Final And Not myMeetings.meetings(meetingIndex).isClosed) Then
                Dim wasOnNightShift As Boolean = hadAgentNightShift(DateAdd(DateInterval.Day, -1, ash.shiftDate), ash.agentAbbr) 'Ne veut pas aller au séminaire s'il fait un horaire de nuit la veille du séminaire
                ' Office type "Con" or "Mal" on the meeting day counts as leave.
                Dim wasOnLeave As Boolean = (ash.officetype = "Con") Or (ash.officetype = "Mal")
                Dim isDispensed As Boolean = mset.isAgentShiftDispensed(ash.officetype, ash.shifttype) 'Certains horaires ne sont pas tenus d'aller au séminaire
                Dim isrewarded = mset.isAgentShiftRewarded(ash.shifttype) 'Cet horaire donne-t-il droit à une rémunération (ELA, CSB)

                If myMeetings.meetings(meetingIndex).wasAgentInvited(ash.agentAbbr) Then
                    ' An invited agent must attend unless on night shift the day before, on leave,
                    ' marked isMal, or on a dispensed shift; agents not invited never have to
                    ' attend.
                    ash.agentHasToAttendMeeting = Not (wasOnNightShift Or wasOnLeave Or ash.isMal Or isDispensed)
                Else
                    ash.agentHasToAttendMeeting = False
                End If
                ash.getsMeetingIndication = ash.agentHasToAttendMeeting
            Else 'Shiftplan is final
                If myMeetings.meetings(meetingIndex).didAgentAttend(ash.agentAbbr) Then

                    ' Reward minutes equal the meeting's minutes and are set only for attended,
                    ' rewarded shifts; otherwise the field is left unchanged.
                    If mset.isAgentShiftRewarded(ash) Then
                        ash.agentMeetingRewardMinutes = myMeetings.meetings(meetingIndex).minutes
                    End If
                    ash.getsMeetingIndication = True
                Else
                    ash.getsMeetingIndication = False
                End If
            End If
        End With

    End Sub

    Public Sub setMeetingObligationsAndRewardsForEntireShiftplan()
        With days
            For j = 0 To .days.Count - 1
                With .days(j)


                    ' Each day is matched to a meeting by its date; -1 means no meeting that day,
                    ' and the day's shifts are left unchanged.
                    Dim meetingIndex As Integer = myMeetings.getMeetingIndex(.validity)
                    If meetingIndex <> -1 Then

                        For i = 0 To .agentshifts.agentshifts.Count - 1
                            ' Every agent shift on a meeting day is updated, invited or not, so
                            ' agents who were not invited get their flags cleared.
                            setMeetingObligationsAndRewardsForAgentShift(meetingIndex, .agentshifts.agentshifts(i))
                        Next
                    End If

                End With
            Next
        End With

    End Sub

End Class
