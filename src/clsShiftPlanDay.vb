' Models one day of a shift plan: its date, its kind of day, a daily requirements code, its
' working hours, the agent shifts planned for it and its warning supervisors. A day is built from
' a date, from a "day" XML element, or as a copy of another day, and saveAsXMLnode writes it back
' as the same element. Setting daytype always recomputes dailyRequirements_Code, so any code that
' is loaded or copied must be assigned after the day type. The lookup functions scan the agent
' shift list by agent abbreviation, in list order.
Option Explicit On
Option Strict On
Public Class clsShiftPlanDay

#Region "Properties"
    ''' <summary>
    ''' Saving indexes this array by the numeric value of dayTypeEnum, so its order must match the
    ''' enum: dayType_Workday (0) gives "Workday" and dayType_Undef (5) gives "???". loadfromXMLnode
    ''' reads "???" back as dayType_Undef through its Case Else branch.
    ''' </summary>
    Public dayType_Str() As String = {"Workday", "Saturday", "Sunday", "Freeday", "Freeday_half", "???"}

    Private _hasError As Boolean = False
    Public Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Private _validity As Date
    Public Property validity() As Date
        Get
            Return _validity
        End Get
        Set(ByVal value As Date)
            _validity = value
        End Set
    End Property

    Private _dayType As clsShiftPlanDay.dayTypeEnum
    Public Property daytype() As clsShiftPlanDay.dayTypeEnum
        Get
            Return _dayType
        End Get
        Set(ByVal value As clsShiftPlanDay.dayTypeEnum)
            _dayType = value
            ' Each assignment replaces the requirements code with the one derived from the new day
            ' type, overwriting any code set earlier.
            dailyRequirements_Code = getDailyRequirementCode(daytype)
        End Set
    End Property

    Private _dailyRequirements_Code As String
    Public Property dailyRequirements_Code() As String
        Get
            Return _dailyRequirements_Code
        End Get
        Set(ByVal value As String)
            _dailyRequirements_Code = value
        End Set
    End Property

    Private _workhours As Integer
    Public Property workhours() As Integer
        Get
            Return _workhours
        End Get
        Set(ByVal value As Integer)
            _workhours = value
        End Set
    End Property

    Private _agentshifts As clsAgentShiftList
    Public Property agentshifts() As clsAgentShiftList
        Get
            Return _agentshifts
        End Get
        Set(ByVal value As clsAgentShiftList)
            _agentshifts = value
        End Set
    End Property

    Private _warningsupervisors As clsWarningSupervisors
    Public Property warningsupervisors() As clsWarningSupervisors
        Get
            Return _warningsupervisors
        End Get
        Set(ByVal value As clsWarningSupervisors)
            _warningsupervisors = value
        End Set
    End Property

    Public Enum dayTypeEnum
        dayType_Workday = 0
        dayType_Saturday
        dayType_Sunday
        dayType_Freeday
        dayType_FreeDayHalf
        dayType_Undef
    End Enum

#End Region

#Region "Constructors"
    'constructor
    Public Sub New()

        ' Nothing converts to the enum's zero value, dayType_Workday, so the setter also fills
        ' dailyRequirements_Code for a workday.
        daytype = Nothing
        agentshifts = New clsAgentShiftList
        warningsupervisors = New clsWarningSupervisors

    End Sub

    'constructor
    Public Sub New(ByVal indate As Date)
        Me.New
        Me.validity = indate
        Me.daytype = getDaytype(indate)
        ' Only workdays get hours: dayType_Workday gives 8, and every other type, a half free day
        ' included, gives 0.
        If Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Workday Then
            Me.workhours = 8    'Anzahl Arbeitsstunden
        Else
            Me.workhours = 0
        End If

    End Sub


    'constructor
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New
        ' loadfromXMLnode returns False only when an exception is thrown; unknown attributes or
        ' child nodes are logged but still count as success.
        If Me.loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    'constructor
    Public Sub New(ByVal anotherClass As clsShiftPlanDay)
        Me.New

        Me.hasError = anotherClass.hasError
        Me.validity = anotherClass.validity
        ' The day type is copied before the requirements code because the daytype setter
        ' overwrites the code; in the reverse order the source's code would be lost.
        Me.daytype = anotherClass.daytype
        Me.dailyRequirements_Code = anotherClass.dailyRequirements_Code
        Me.workhours = anotherClass.workhours
        ' New list objects are constructed from the source's lists instead of assigning the
        ' source's references.
        Me.agentshifts = New clsAgentShiftList(anotherClass.agentshifts)
        Me.warningsupervisors = New clsWarningSupervisors(anotherClass.warningsupervisors)

    End Sub
#End Region


#Region "Functions"
    'loads the class from an xml-file
    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' Attributes are read in document order. saveAsXMLnode writes dr_code after daytype,
            ' so the loaded code survives; a file with dr_code before daytype would have it
            ' replaced by the code derived from the day type.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "date"
                        ' Written and read as dd.MM.yyyy, whatever the current culture.
                        Me.validity = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "daytype"
                        ' These names match dayType_Str; any other text, "???" included, becomes
                        ' dayType_Undef.
                        Select Case node.Attributes(i).InnerText
                            Case "Workday"
                                Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Workday
                            Case "Saturday"
                                Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                            Case "Sunday"
                                Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                            Case "Freeday"
                                Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                            Case "Freeday_half"
                                Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                            Case Else
                                Me.daytype = clsShiftPlanDay.dayTypeEnum.dayType_Undef
                        End Select
                    Case "dr_code"
                        Me.dailyRequirements_Code = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsShiftPlanDay.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            ' Child nodes are handled after all attributes, so validity from the date attribute is
            ' already set when the shift dates are assigned. Without a date attribute, the shifts
            ' get the default Date value.
            For Each subnode As Xml.XmlNode In node.ChildNodes
                Select Case subnode.Name

                    Case "agent_shifts"
                        Me.agentshifts = New clsAgentShiftList(subnode)

                        'set date for every agent...
                        For i As Integer = 0 To Me.agentshifts.agentshifts.Count - 1
                            Me.agentshifts.agentshifts.Item(i).shiftDate = validity
                        Next

                    Case "warningsupervisors"
                        Me.warningsupervisors = New clsWarningSupervisors(subnode)

                    Case Else
                        MyLog.NewError("clsShiftPlanDay.loadfromXMLnode: Invalid node name found:" & subnode.Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try

    End Function

    'saves the class to an xml-file
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' Writes one "day" element with date, daytype and dr_code attributes, then nests the
            ' agent shift and supervisor elements inside it, which is the layout loadfromXMLnode
            ' reads.
            xmlWriter.WriteStartElement("day") 'start element
            xmlWriter.WriteAttributeString("date", Me.validity.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("daytype", dayType_Str(CInt(Me.daytype)))
            xmlWriter.WriteAttributeString("dr_code", Me.dailyRequirements_Code)

            Me.agentshifts.saveAsXMLnode(xmlWriter)
            Me.warningsupervisors.saveAsXMLnode(xmlWriter)

            xmlWriter.WriteEndElement() 'end element

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes every shift whose agentAbbr equals userAbbr. The index advances only past a kept
    ''' entry, so after RemoveAt the next shift slides into slot i and is checked too. For example,
    ''' shifts A, B, B, C with userAbbr B are removed at index 1 twice, leaving A, C. Returns True
    ''' even when nothing matched, and False only if an exception occurs.
    ''' </summary>
    Public Function killAllShiftsForUser(ByVal userAbbr As String) As Boolean
        Dim i As Integer = 0

        Try
            ' The Do body runs before its condition is tested, so without this check Item(0) would
            ' be read on an empty list.
            If Me.agentshifts.agentshifts.Count > 0 Then
                Do
                    If Me.agentshifts.agentshifts.Item(i).agentAbbr = userAbbr Then
                        Me.agentshifts.agentshifts.RemoveAt(i)
                    Else
                        i += 1
                    End If
                Loop While (i <= Me.agentshifts.agentshifts.Count - 1)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first shift in list order for the agent, or Nothing when there is none;
    ''' getUserShifts returns all of them.
    ''' </summary>
    Public Function getUserShift(ByVal userAbbr As String) As clsAgentShift
        For i As Integer = 0 To Me.agentshifts.agentshifts.Count - 1
            If Me.agentshifts.agentshifts.Item(i).agentAbbr = userAbbr Then
                Return Me.agentshifts.agentshifts.Item(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a new list holding the matching shift objects themselves, in list order; when no
    ''' shift matches it is empty, not Nothing.
    ''' </summary>
    Public Function getUserShifts(ByVal userAbbr As String) As List(Of clsAgentShift)
        Dim out As New List(Of clsAgentShift)

        For i As Integer = 0 To Me.agentshifts.agentshifts.Count - 1
            If Me.agentshifts.agentshifts.Item(i).agentAbbr = userAbbr Then
                out.Add(Me.agentshifts.agentshifts.Item(i))
            End If
        Next
        Return out
    End Function

    Public Function getUserShiftCount(ByVal userAbbr As String) As Integer
        Dim result As Integer = 0
        For i As Integer = 0 To Me.agentshifts.agentshifts.Count - 1
            If Me.agentshifts.agentshifts.Item(i).agentAbbr = userAbbr Then
                result += 1
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Only Freeday and Sunday count as free; Saturday, a half free day and dayType_Undef return
    ''' False.
    ''' </summary>
    Public Function isFreeday() As Boolean
        Return Me.daytype = dayTypeEnum.dayType_Freeday _
            Or Me.daytype = dayTypeEnum.dayType_Sunday
    End Function

    Public Overrides Function ToString() As String
        Return "Shift plan day: " & Me.validity.ToString("dd.MM.yyyy")
    End Function
#End Region

End Class
