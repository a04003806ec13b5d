''' <summary>
''' Holds one agent's planned shift for one day: the agent abbreviation, office type, shift type, a
''' set of flags, a comment and meeting reward data. An instance is built empty, from explicit
''' values, from an XML agent_shift element, or as a copy of another instance. saveAsXMLnode and
''' loadfromXMLnode round-trip the element, but shiftDate, the meeting fields and toBeKilled are not
''' part of it, so after loading, the caller must set the date. The timing methods look the shift
''' type up in mysett.shifttypes and turn its minutes into a duration, start and end, with fallback
''' values when the type is unknown.
''' </summary>
Public Class clsAgentShift

#Region "properties"
    ''' <summary>
    ''' Error flag.
    ''' </summary>
    Public Property hasError As Boolean = False
    ''' <summary>
    ''' Base for getAgentShiftStartTime and getAgentShiftEndTime, which add minutes to this value,
    ''' so any time-of-day part already in it moves both results.
    ''' </summary>
    Public Property shiftDate As Date
    Public Property agentAbbr As String = ""
    Public Property officetype As String = ""
    Public Property shifttype As String = ""
    Public Property comment As String = ""
    Public Property unknownShift As String = ""
    Public Property isAttention As Boolean = False
    Public Property isMal As Boolean = False
    Public Property isWish As Boolean = False
    Public Property isTrainee As Boolean = False
    Public Property isStandby As Boolean = False
    Public Property isTeleTravail As Boolean = False
    Public Property isBureau As Boolean = False
    ''' <summary>
    ''' Returns false for malade, conge, forsed off, speciality training, standby and such shifts.
    ''' </summary>
    Public ReadOnly Property isDinClockShift As Boolean
        Get
            ' Only the isMal and isTeleTravail flags, the office types Mal, Con, Fre, Spe and Voy,
            ' and shift type STB give False; the isStandby flag is not checked here.
            If isMal = True Or officetype = "Mal" Or isTeleTravail = True Or officetype = "Con" Or _
            officetype = "Fre" Or officetype = "Spe" Or shifttype = "STB" Or officetype = "Voy" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reward meeting, occurrences, only for a single shift.
    ''' </summary>
    Public Property agentHasToAttendMeeting As Boolean = False
    ''' <summary>
    ''' Neither this nor the two meeting fields below is written by saveAsXMLnode; they survive only
    ''' through the copy constructor.
    ''' </summary>
    Public Property agentMeetingRewardMinutes As Integer = 0
    ''' <summary>
    ''' Indication set according to agentHasToAttendMeeting. Is used to update agentHasToAttendMeeting value when meetings are written.
    ''' </summary>
    Public Property getsMeetingIndication As Boolean = False
    ''' <summary>
    ''' Abbreviation link tio special occurrence.
    ''' </summary>
    Public Property specialOccurrenceLink As String = ""
#End Region

    ''' <summary>
    ''' Leaves every property at its initializer; the other constructors call it first through
    ''' MyClass.New.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal newagentAbbr As String, ByVal newOfficeType As String, ByVal newShiftType As String, ByVal newShiftDate As Date)
        Me.shiftDate = newShiftDate
        Me.agentAbbr = newagentAbbr
        Me.officetype = newOfficeType
        Me.shifttype = newShiftType

        'all other properties are initialized by initialising the class.
        Me.agentHasToAttendMeeting = False
        ' These resets give the same values as the property initializers, so this instance starts
        ' with no meeting.
        Me.agentMeetingRewardMinutes = 0
    End Sub

    ''' <summary>
    ''' On failure the error is logged and hasError is set, but attributes read before the exception
    ''' stay in place; shiftDate is never filled from the node.
    ''' </summary>
    Public Sub New(ByVal node As System.Xml.XmlNode)
        'initialize the class
        MyClass.New()

        'load from xml file
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    'copy constructor
    Public Sub New(ByVal anotherClass As clsAgentShift)
        'initialize this class
        MyClass.New()

        'update with target class values
        If Not IsNothing(anotherClass) Then
            ' Every property is copied, including hasError and toBeKilled; a Nothing argument
            ' leaves a default instance rather than throwing.
            Me.hasError = anotherClass.hasError
            Me.shiftDate = anotherClass.shiftDate
            Me.agentAbbr = anotherClass.agentAbbr
            Me.officetype = anotherClass.officetype
            Me.shifttype = anotherClass.shifttype
            Me.comment = anotherClass.comment
            Me.unknownShift = anotherClass.unknownShift
            Me.isAttention = anotherClass.isAttention
            Me.isMal = anotherClass.isMal
            Me.isWish = anotherClass.isWish
            Me.isTrainee = anotherClass.isTrainee
            Me.isStandby = anotherClass.isStandby
            Me.isTeleTravail = anotherClass.isTeleTravail
            Me.isBureau = anotherClass.isBureau
            Me.agentHasToAttendMeeting = anotherClass.agentHasToAttendMeeting
            Me.agentMeetingRewardMinutes = anotherClass.agentMeetingRewardMinutes
            Me.getsMeetingIndication = anotherClass.getsMeetingIndication
            Me.specialOccurrenceLink = anotherClass.specialOccurrenceLink
            Me.toBeKilled = anotherClass.toBeKilled
        End If
    End Sub

    ''' <summary>
    ''' Save this class as a node to the xml writer.
    ''' Returns false on error.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As System.Xml.XmlTextWriter) As Boolean

        Try
            ' agent, officetype and shifttype are always written, even when empty, so these three
            ' attributes appear on every saved element.
            xmlWriter.WriteStartElement("agent_shift")
            xmlWriter.WriteAttributeString("agent", agentAbbr)
            xmlWriter.WriteAttributeString("officetype", officetype)
            xmlWriter.WriteAttributeString("shifttype", shifttype)

            'the strings below are optional, so I won't write them if they are defaults to keep file smaller
            If Me.unknownShift <> "" Then xmlWriter.WriteAttributeString("unknown", unknownShift)
            ' Optional attributes appear only for non-default values, and each flag is written as
            ' "1"; for example, isMal False writes no mal attribute, and the loader then leaves
            ' isMal at False.
            If Me.specialOccurrenceLink <> "" Then xmlWriter.WriteAttributeString("specialOccurrenceLink", specialOccurrenceLink)
            If Me.isMal = True Then xmlWriter.WriteAttributeString("mal", "1")
            If Me.isWish = True Then xmlWriter.WriteAttributeString("wish", "1")
            If Me.isTrainee = True Then xmlWriter.WriteAttributeString("trainee", "1")
            If Me.isStandby = True Then xmlWriter.WriteAttributeString("standby", "1")
            If Me.isTeleTravail = True Then xmlWriter.WriteAttributeString("teletravail", "1")
            If Me.isBureau = True Then xmlWriter.WriteAttributeString("bureau", "1")
            If Me.isAttention = True Then xmlWriter.WriteAttributeString("attention", "1")
            If Me.comment <> "" Then xmlWriter.WriteAttributeString("comment", Me.comment)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load this class from the xml node.
    ''' </summary>
    ''' <param name="node">XML node of class.</param>
    Public Function loadfromXMLnode(ByVal node As System.Xml.XmlNode) As Boolean
        Try
            Dim i As Integer
            ' Flags are set by the presence of their attribute alone, whatever its value. Unknown
            ' attribute names are logged but do not fail the load. Only an exception, such as a
            ' Nothing node, returns False.
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "agent"
                        Me.agentAbbr = node.Attributes(i).InnerText
                    Case "officetype"
                        Me.officetype = node.Attributes(i).InnerText
                    Case "shifttype"
                        Me.shifttype = node.Attributes(i).InnerText
                    Case "unknown"
                        Me.unknownShift = node.Attributes(i).InnerText
                    Case "specialOccurrenceLink"
                        Me.specialOccurrenceLink = node.Attributes(i).InnerText
                    Case "mal"
                        Me.isMal = True
                    Case "wish"
                        Me.isWish = True
                    Case "trainee"
                        Me.isTrainee = True
                    Case "standby"
                        Me.isStandby = True
                    Case "teletravail"
                        Me.isTeleTravail = True
                    Case "bureau"
                        Me.isBureau = True
                    Case "attention"
                        Me.isAttention = True
                    Case "comment"
                        Me.comment = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsAgentShift.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function shiftForLog() As String
        ' Short identity line for logs; unlike ToString, it leaves out the meeting data.
        Return Me.shiftDate.ToString("dd.MM.yyyy") & ", " & "Agent: " & Me.agentAbbr & ", " & _
            "Office: " & Me.officetype & ", " & "Shift: " & Me.shifttype
    End Function

    ''' <summary>
    ''' For office type Con, shift type "-" gives 0; otherwise the result is getToDoHours for the
    ''' date times 60 when countConge is True, and 0 when it is False. Other office types use the
    ''' settings duration, plus 15 for Obs A+ shifts from the cutoff date on; for example, a 480
    ''' becomes 495.
    ''' </summary>
    Public Function getDuration(Optional ByVal countConge As Boolean = True) As Integer

        If officetype = "Con" Then
            If shifttype = "-" Then
                Return 0
            End If

            If countConge = True Then
                Return getToDoHours(shiftDate) * 60
            Else
                Return 0
            End If

        End If

        Dim shiftTypeIndex As Integer
        shiftTypeIndex = mysett.shifttypes.getShiftTypeIndex(Me.shifttype)
        ' A shift type unknown to the settings lasts 0 minutes.
        If shiftTypeIndex = -1 Then Return 0

        ' The same 15-minute extension is applied in getEndMin, so the duration and the end minute
        ' stay consistent for these shifts.
        If shiftDate >= New Date(2023, 7, 1) And officetype = "Obs" And shifttype = "A+" Then
            Return mysett.shifttypes.shifttype(shiftTypeIndex).duration + 15
        Else
            Return mysett.shifttypes.shifttype(shiftTypeIndex).duration
        End If
    End Function

    ''' <summary>
    ''' Builds one VEVENT block line by line through addLine; each line ends with vbNewLine.
    ''' </summary>
    Public Function geticsString() As String

        Dim outStr = ""
        addLine(outStr, "BEGIN:VEVENT")
        addLine(outStr, "CREATED:" & DateTime.Now.ToString("yyyyMMdd") & "T" & DateTime.UtcNow.ToString("HHmmss") & "Z")
        addLine(outStr, "PRODID:Shift Plan, shift test")
        addLine(outStr, "DTEND;TZID=America/Toronto:20170515T110000")
        addLine(outStr, "END:VEVENT")

        Return outStr
    End Function

    ''' <summary>
    ''' str1 is ByRef, so the caller's string grows with each call.
    ''' </summary>
    Private Sub addLine(ByRef str1 As String, ByVal addText As String)
        str1 += addText & vbNewLine
    End Sub

    ''' <summary>
    ''' The result is shiftDate plus the shift type's start minutes; for example, startMin 420 gives
    ''' 07:00 on shiftDate. An unknown shift type returns shiftDate unchanged.
    ''' </summary>
    Public Function getAgentShiftStartTime() As DateTime
        Dim stTime As DateTime = shiftDate
        Dim shiftTypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(Me.shifttype)
        If shiftTypeIndex = -1 Then
            Return stTime
        End If

        stTime = stTime.AddMinutes(mysett.shifttypes.shifttype(shiftTypeIndex).startMin)
        Return stTime
    End Function
    ''' <summary>
    ''' -1 marks an unknown shift type, so callers must check for it before using the value as a
    ''' minute of the day.
    ''' </summary>
    Public Function getStartMin() As Integer
        Dim shiftTypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(Me.shifttype)
        If shiftTypeIndex = -1 Then
            Return -1
        End If
        Return mysett.shifttypes.shifttype(shiftTypeIndex).startMin
    End Function
    Public Function getEndMin() As Integer
        Dim shiftTypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(Me.shifttype)
        If shiftTypeIndex = -1 Then
            Return -1
        End If

        ' Matches the extra 15 minutes in getDuration for Obs A+ shifts from the cutoff date.
        If Me.shiftDate >= New Date(2023, 7, 1) And Me.officetype = "Obs" And Me.shifttype = "A+" Then
            Return mysett.shifttypes.shifttype(shiftTypeIndex).endMin + 15
        Else
            Return mysett.shifttypes.shifttype(shiftTypeIndex).endMin
        End If
    End Function
    ''' <summary>
    ''' The lookup here only decides the fallback; getEndMin repeats it and applies the Obs A+
    ''' extension.
    ''' </summary>
    Public Function getAgentShiftEndTime() As DateTime
        Dim endTime As DateTime = shiftDate
        Dim shiftTypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(Me.shifttype)
        If shiftTypeIndex = -1 Then
            Return endTime
        End If

        ' AddMinutes rolls over midnight; for example, an end minute of 1500 gives 01:00 on the
        ' following day.
        endTime = endTime.AddMinutes(getEndMin())
        Return endTime
    End Function

    ''' <summary>
    ''' Compares only agent, date, office type and shift type; flags, comment and meeting data are
    ''' ignored. A Nothing argument throws on the first comparison.
    ''' </summary>
    Public Function isEqualToSimple(ByVal queryAs As clsAgentShift) As Boolean
        If Me.agentAbbr <> queryAs.agentAbbr Then Return False
        If Me.shiftDate <> queryAs.shiftDate Then Return False
        If Me.officetype <> queryAs.officetype Then Return False
        If Me.shifttype <> queryAs.shifttype Then Return False

        Return True
    End Function

    Public Overrides Function ToString() As String
        Return shiftDate.ToString("dd.MM.yyyy") & ", " & "agent: " & Me.agentAbbr & ", " & _
            "office: " & Me.officetype & ", " & "shift: " & Me.shifttype & _
            ", has to attend meeting: " & Me.agentHasToAttendMeeting & " meeting reward: " & Me.agentMeetingRewardMinutes
    End Function

    ''' <summary>
    ''' Not saved by saveAsXMLnode here; clsAgentShiftList.saveAsXMLnode turns a shift with this
    ''' flag into office type Fre with shift type "-", clears the flag and the special occurrence
    ''' link, then saves it.
    ''' </summary>
    Public Property toBeKilled As Boolean = False
End Class
