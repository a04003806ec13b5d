''' <summary>
''' Describes one shift type by name, abbreviation, and a start and end given in minutes, and keeps
''' duration as end minus start. startMin and endMin start at -1, and each setter recomputes
''' duration only once both are set, so the order of assignment while loading or copying does not
''' matter. The XML constructor reads the element through loadfromXMLnode and, on success, sets
''' duration again from the loaded values; saveAsXMLnode writes the same shape back. isShiftPossible
''' checks the shift's hours against an availability list indexed by hour, and getHourMinutes
''' formats durations for ToString.
''' </summary>
Public Class clsShiftType
    Public Property hasError As Boolean = False
    Public Property name As String 'for example Morning, Evening, Afternoon
    Public Property abbreviation As String
    Public Property tag As String

    Private _startMin As Integer = -1
    Public Property startMin As Integer
        Get
            Return _startMin
        End Get
        Set(value As Integer)
            _startMin = value
            setDuration()
        End Set
    End Property

    Private _endMin As Integer = -1
    Public Property endMin As Integer
        Get
            Return _endMin
        End Get
        Set(value As Integer)
            _endMin = value
            setDuration()
        End Set
    End Property

    ''' <summary>
    ''' Can also be set directly; the startMin and endMin setters overwrite it whenever both values
    ''' are set.
    ''' </summary>
    Public Property duration As Integer
    Public Property isPasDeWish As Boolean = False
    Public Property isHiddenInShiftSelector As Boolean = False

    Public Sub New() 'default constructor
    End Sub

    Public Sub New(node As Xml.XmlNode) 'constructor from xml node
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        Else
            duration = endMin - startMin
        End If
    End Sub

    Public Sub New(anotherClass As clsShiftType) 'constructor to make a copy
        Me.New()
        hasError = anotherClass.hasError
        name = anotherClass.name
        abbreviation = anotherClass.abbreviation
        tag = anotherClass.tag
        startMin = anotherClass.startMin
        endMin = anotherClass.endMin
        ' Assigning startMin and endMin above already recomputed duration; copying it afterwards
        ' keeps the source's value even if that value was set directly.
        duration = anotherClass.duration
        isPasDeWish = anotherClass.isPasDeWish
        isHiddenInShiftSelector = anotherClass.isHiddenInShiftSelector
    End Sub

    Private Sub setDuration()
        ' Example: startMin 480 and endMin 960 give a duration of 480; while either value is still
        ' -1, the previous duration is left unchanged.
        If startMin <> -1 And endMin <> -1 Then
            duration = endMin - startMin
        End If
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shifttype")
            ' tag and duration are not written; duration is rebuilt from start_min and end_min on
            ' load, and tag stays Nothing after a load.
            xmlWriter.WriteAttributeString("name", name)

            xmlWriter.WriteStartElement("abbreviation")
            xmlWriter.WriteString(abbreviation)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("start_min")
            xmlWriter.WriteString(startMin.ToString("0"))
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("end_min")
            xmlWriter.WriteString(endMin.ToString("0"))
            xmlWriter.WriteEndElement()

            ' The two flags are written as empty marker elements only when True; loading treats a
            ' marker's presence as True, and its absence leaves the False default.
            If isPasDeWish = True Then
                xmlWriter.WriteStartElement("ispasdewish")
                xmlWriter.WriteEndElement()
            End If

            If isHiddenInShiftSelector = True Then
                xmlWriter.WriteStartElement("ishiddeninshiftselector")
                xmlWriter.WriteEndElement()
            End If

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        ' Load from xml node
        Try
            For iattrib As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(iattrib).Name
                    Case "name"
                        name = node.Attributes(iattrib).InnerText
                    Case Else
                        MyLog.NewError("clsShiftType.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(iattrib).Name)
                End Select
            Next

            For Each curxmlnode As Xml.XmlNode In node.ChildNodes
                Select Case curxmlnode.Name
                    Case "abbreviation"
                        abbreviation = curxmlnode.InnerText
                    Case "start_min"
                        ' CInt throws on text that is not a number; the catch then returns False
                        ' and the XML constructor sets hasError, while fields read before that
                        ' point are kept.
                        startMin = CInt(curxmlnode.InnerText)
                    Case "end_min"
                        endMin = CInt(curxmlnode.InnerText)
                    Case "ispasdewish"
                        isPasDeWish = True
                    Case "ishiddeninshiftselector"
                        isHiddenInShiftSelector = True
                    Case Else
                        MyLog.NewError("clsShiftType.loadfromXMLnode: Invalid node name found:" & curxmlnode.Name)
                End Select
            Next

            'if everything went fine:
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & "Parameter node = " & Left(node.ToString, 35) & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function getHourMinutes(durationMinutes As Integer) As String
        ' Integer division splits the minutes into hours and a two-digit remainder: 450 gives "7h
        ' 30min" and 480 gives "8h 00min".
        Return (durationMinutes \ 60).ToString("0") & "h " & (durationMinutes Mod 60).ToString("00") & "min"
    End Function

    Public Function isShiftPossible(in_Availabilities As List(Of Boolean)) As Boolean
        'check if the predefined shift can be assigned to the available hours
        'with one start minute, for example, 8 o'clock to 16 o'clock
        Dim firsthour As Integer = startMin \ 60
        ' Every hour the shift touches must be True in in_Availabilities, which needs an entry for
        ' each of those hours; endMin - 1 keeps a shift that ends exactly on the hour from
        ' claiming the next hour, so 480 to 960 checks hours 8 through 15, while 510 to 1000
        ' checks 8 through 16, and the last hour is capped at 23.
        Dim lasthour As Integer = CInt(Math.Min(23, (endMin - 1) \ 60))
        ' When the last hour comes out below the first, as for 1320 to 120, the loop does not run
        ' and True is returned.
        For hour As Integer = firsthour To lasthour
            If in_Availabilities(hour) = False Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return "Shift type: " & name & ", duration: " & getHourMinutes(duration)
    End Function

End Class
