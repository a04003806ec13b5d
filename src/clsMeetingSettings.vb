' Reads and writes a list of meeting settings as XML: a "meetings" element holding "meeting"
' elements, each with a "name" attribute and two child lists, "dispensed_shifts" and
' "rewarded_shifts". Loading goes top-down, with each parent building its children through their
' XmlNode constructors, which call loadfromXMLnode and set hasError when it returns False; the
' parent then drops children flagged with hasError. Saving walks the same tree, each object
' writing its own element to one XmlTextWriter that the caller owns and has opened. Copy
' constructors rebuild the whole tree with new child objects. Lookups match meetings by location
' and shifts by their type strings.
Imports System.Xml

Public Class clsMeetingSettingsList

    ''' <summary>
    ''' One office type and shift type pair, stored as a "dispensed_shift" element with two
    ''' attributes; isAgentShiftDispensed needs both strings to match.
    ''' </summary>
    Public Class clsMeetingsDispensedShift
        ''' <summary>
        ''' Set only by the XmlNode constructor when loading fails, and carried over by the copy
        ''' constructor; parents use it to skip this object.
        ''' </summary>
        Public Property hasError As Boolean = False

        Public Property officetype As String = ""
        Public Property shifttype As String = ""

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fields keep their "" defaults for any attribute the node lacks, so a node with no
        ''' attributes still loads without error.
        ''' </summary>
        Public Sub New(ByVal node As XmlNode)
            Me.New()
            If loadfromXMLnode(node) = False Then
                MyLog.NewError("Error reading from xml node.")
                hasError = True
            End If
        End Sub

        ''' <summary>
        ''' Strings are immutable, so the copy shares no changeable state with the source.
        ''' </summary>
        Public Sub New(ByVal anotherClass As clsMeetingsDispensedShift)
            Me.New()
            Me.hasError = anotherClass.hasError

            officetype = anotherClass.officetype
            shifttype = anotherClass.shifttype

        End Sub

        Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
            Try
                xmlWriter.WriteStartElement("dispensed_shift")
                xmlWriter.WriteAttributeString("officetype", officetype)
                xmlWriter.WriteAttributeString("shifttype", shifttype)
                xmlWriter.WriteEndElement()
                Return True

            Catch ex As Exception
                MyLog.NewError("Function: clsMeetingList.clsMeetingsDispensedShift.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Only attributes are read; child nodes are ignored. Unknown attribute names are logged
        ''' but do not make the result False, so only an exception marks the shift as failed.
        ''' </summary>
        Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
            Try
                For Each attrib As XmlAttribute In node.Attributes
                    Select Case attrib.Name
                        Case "#comment"

                        Case "officetype"
                            officetype = attrib.InnerText
                        Case "shifttype"
                            shifttype = attrib.InnerText
                        Case Else
                            MyLog.NewError("clsMeetingList.clsMeetingsDispensedShift.loadfromXMLnode: Invalid attribute name found:" & attrib.InnerText)
                    End Select
                Next

                Return True
            Catch ex As Exception
                MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        Public Overrides Function ToString() As String
            Return "Dispensed: Office: " & officetype & ", Shift: " & shifttype
        End Function
    End Class

    ''' <summary>
    ''' A shift type with an integer reward, stored as a "rewarded_shift" element whose reward goes
    ''' in the "rewardhours" attribute.
    ''' </summary>
    Public Class clsMeetingsRewardedShift

        Public Property hasError As Boolean = False

        Public Property shifttype As String = ""
        Public Property reward As Integer = 0

        Public Sub New()

        End Sub

        Public Sub New(ByVal node As XmlNode)
            Me.New()
            If loadfromXMLnode(node) = False Then
                MyLog.NewError("Error reading from xml node.")
                hasError = True
            End If
        End Sub

        Public Sub New(ByVal anotherClass As clsMeetingsRewardedShift)
            Me.New()
            Me.hasError = anotherClass.hasError

            shifttype = anotherClass.shifttype
            reward = anotherClass.reward

        End Sub

        Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
            Try
                xmlWriter.WriteStartElement("rewarded_shift")
                xmlWriter.WriteAttributeString("shifttype", shifttype)
                ' The integer is written as plain decimal text, which loadfromXMLnode turns back
                ' with CInt.
                xmlWriter.WriteAttributeString("rewardhours", CStr(reward))
                xmlWriter.WriteEndElement()
                Return True

            Catch ex As Exception
                MyLog.NewError("Function: clsMeetingList.clsMeetingsRewardedShift.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
            Try
                For Each attrib As XmlAttribute In node.Attributes
                    Select Case attrib.Name
                        Case "#comment"

                        Case "shifttype"
                            shifttype = attrib.InnerText
                        Case "rewardhours"
                            ' Non-numeric text such as "abc" makes CInt throw; the Catch below
                            ' returns False, the XmlNode constructor sets hasError, and
                            ' clsMeetingSettings then drops this shift.
                            reward = CInt(attrib.InnerText)
                        Case Else
                            MyLog.NewError("clsMeetingList.clsMeetingsRewardedShift.loadfromXMLnode: Invalid attribute name found:" & attrib.InnerText)
                    End Select
                Next
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsMeetingList.clsMeetingsRewardedShift.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        Public Overrides Function ToString() As String
            Return "Rewrarded: Shift: " & shifttype & ", reward: " & reward & " minutes"
        End Function
    End Class

    ''' <summary>
    ''' Settings for one meeting: its location, saved as the "name" attribute, plus which shifts are
    ''' dispensed and which are rewarded.
    ''' </summary>
    Public Class clsMeetingSettings

        Public Property hasError As Boolean = False

        'Sagsnummer
        Public Property location As String = ""

        'Hvilke vagter kan man have i dette møde
        Public Property dispensedshifts As List(Of clsMeetingsDispensedShift)

        'Hvilke vagter får man i forbindelse med dette møde.
        Public Property rewardedshifts As List(Of clsMeetingsRewardedShift)

        ''' <summary>
        ''' Both lists are created here, and every other constructor calls this one first, so the
        ''' lists are not Nothing after construction.
        ''' </summary>
        Public Sub New()
            dispensedshifts = New List(Of clsMeetingsDispensedShift)
            rewardedshifts = New List(Of clsMeetingsRewardedShift)
        End Sub

        Public Sub New(ByVal node As XmlNode)
            Me.New()
            If loadfromXMLnode(node) = False Then
                MyLog.NewError("Error reading from xml node.")
                hasError = True
            End If
        End Sub

        ''' <summary>
        ''' Deep copy: each shift is rebuilt through its own copy constructor, so editing a shift in
        ''' the copy leaves the source unchanged.
        ''' </summary>
        Public Sub New(ByVal anotherClass As clsMeetingSettings)
            Me.New()
            Me.hasError = anotherClass.hasError
            Me.location = anotherClass.location
            For i = 0 To anotherClass.dispensedshifts.Count - 1
                dispensedshifts.Add(New clsMeetingsDispensedShift(anotherClass.dispensedshifts(i)))
            Next
            For i = 0 To anotherClass.rewardedshifts.Count - 1
                rewardedshifts.Add(New clsMeetingsRewardedShift(anotherClass.rewardedshifts(i)))
            Next
        End Sub

        ''' <summary>
        ''' Both container elements are always written, even when a list is empty, so a reload finds
        ''' the same structure. The Boolean results of the child saves are not checked here.
        ''' </summary>
        Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
            Try
                xmlWriter.WriteStartElement("meeting")
                xmlWriter.WriteAttributeString("name", location)

                'dispensed shifts. No knowledge of if it is needed or given.
                xmlWriter.WriteStartElement("dispensed_shifts")
                For i = 0 To dispensedshifts.Count - 1
                    dispensedshifts(i).saveAsXMLnode(xmlWriter)
                Next
                xmlWriter.WriteEndElement() 'dispensed_shifts

                'rewarded shifts
                xmlWriter.WriteStartElement("rewarded_shifts")
                For i = 0 To rewardedshifts.Count - 1
                    rewardedshifts(i).saveAsXMLnode(xmlWriter)
                Next
                xmlWriter.WriteEndElement() 'rewarded_shifts

                xmlWriter.WriteEndElement() 'meeting
                Return True

            Catch ex As Exception
                MyLog.NewError("Function: clsMeetingList.clsMeeting.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Loaded shifts are appended to the existing lists, so calling this twice on the same
        ''' object doubles the entries. A shift whose own load failed is skipped without failing the
        ''' meeting, and unknown names are logged only.
        ''' </summary>
        Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
            Try
                'attributes
                For Each attrib As XmlAttribute In node.Attributes
                    Select Case attrib.Name
                        Case "name"
                            location = attrib.InnerText
                        Case Else
                            MyLog.NewError("clsMeetingList.clsMeeting.loadfromXMLnode: Invalid attribute name found:" & attrib.InnerText)
                    End Select
                Next

                'Nodes
                For Each stuf In node.ChildNodes
                    ' ChildNodes is a non-generic XmlNodeList, so each item comes out as Object
                    ' and is cast to XmlNode here.
                    Dim n As XmlNode = stuf
                    Select Case n.Name
                        Case "#comment"

                        Case "dispensed_shifts"
                            'Loop through the list of dispensed shifts
                            For Each shiftnode In n.ChildNodes
                                Dim n2 As XmlNode = shiftnode
                                Select Case n2.Name
                                    Case "#comment"

                                    Case "dispensed_shift"
                                        ' The constructor logs its own failure, so a dropped shift
                                        ' leaves only a log entry.
                                        Dim dispensedshift As New clsMeetingsDispensedShift(n2)
                                        If dispensedshift.hasError = False Then
                                            dispensedshifts.Add(dispensedshift)
                                        End If
                                    Case Else
                                        MyLog.NewError("clsMeetingList.clsMeeting.loadfromXMLnode: Invalid node name found:" & n2.InnerText)
                                End Select
                            Next

                        Case "rewarded_shifts"
                            'Loop through the list of rewarded shifts
                            For Each shiftnode In n.ChildNodes
                                Dim n2 As XmlNode = shiftnode
                                Select Case n2.Name
                                    Case "#comment"

                                    Case "rewarded_shift"
                                        ' Same pattern as the dispensed list: a shift whose
                                        ' rewardhours fails CInt is left out of rewardedshifts.
                                        Dim rewardedshift As New clsMeetingsRewardedShift(n2)
                                        If rewardedshift.hasError = False Then
                                            rewardedshifts.Add(rewardedshift)
                                        End If
                                    Case Else
                                        MyLog.NewError("clsMeetingList.clsMeeting.loadfromXMLnode: Invalid node name found:" & n2.InnerText)
                                End Select
                            Next

                        Case Else
                            MyLog.NewError("clsMeetingList.clsMeeting.loadfromXMLnode: Invalid node name found:" & n.InnerText)
                    End Select
                Next
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Matches on shift type alone, ignoring office type. It returns at the first hit and gives
        ''' False for an empty list.
        ''' </summary>
        Public Function isAgentShiftRewarded(ByVal agentshift As clsAgentShift) As Boolean
            For i = 0 To rewardedshifts.Count - 1
                If rewardedshifts(i).shifttype = agentshift.shifttype Then _
                    Return True
            Next
            Return False
        End Function

        Public Function isAgentShiftRewarded(ByVal shifttype As String) As Boolean
            For i = 0 To rewardedshifts.Count - 1
                If rewardedshifts(i).shifttype = shifttype Then _
                    Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Both office type and shift type must be equal. For example, an entry ("A", "Night")
        ''' matches an agent shift of ("A", "Night") but not ("B", "Night").
        ''' </summary>
        Public Function isAgentShiftDispensed(ByVal agentshift As clsAgentShift) As Boolean
            For i = 0 To dispensedshifts.Count - 1
                If dispensedshifts(i).officetype = agentshift.officetype And
                   dispensedshifts(i).shifttype = agentshift.shifttype Then _
                    Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' String form of the check above, for callers that do not have a clsAgentShift.
        ''' </summary>
        Public Function isAgentShiftDispensed(ByVal officetype As String, ByVal shifttype As String) As Boolean
            For i = 0 To dispensedshifts.Count - 1
                If dispensedshifts(i).officetype = officetype And
                   dispensedshifts(i).shifttype = shifttype Then _
                    Return True
            Next
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return "Meeting: " & location & ": dispensed shifts: " & dispensedshifts.Count & ", rewarded shifts: " & rewardedshifts.Count
        End Function
    End Class

    ''' <summary>
    ''' Set when a meeting fails to load or when loadfromXMLnode fails in the XmlNode constructor.
    ''' </summary>
    Public Property hasError As Boolean = False
    Public Property meetings As List(Of clsMeetingSettings)

    Public Sub New()
        meetings = New List(Of clsMeetingSettings)
    End Sub

    ''' <summary>
    ''' A failed file load is only logged here; hasError changes only if loadfromXMLfile set it
    ''' while reading the meetings node.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Me.New()
        If loadfromXMLfile(fileName) = False Then
            MyLog.NewError("Error reading from agent file: " & fileName)
        End If
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherClass As clsMeetingSettingsList)
        Me.New()
        Me.hasError = anotherClass.hasError
        For i = 0 To anotherClass.meetings.Count - 1
            meetings.Add(New clsMeetingSettings(anotherClass.meetings.Item(i)))
        Next

    End Sub

    ''' <summary>
    ''' Writes the "meetings" element with an explanatory XML comment first, then each meeting in
    ''' list order, which is the order loadfromXMLnode reads them back.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("meetings")
            xmlWriter.WriteComment("The complete list of all meetings")

            For i = 0 To meetings.Count - 1
                meetings(i).saveAsXMLnode(xmlWriter)
            Next

            xmlWriter.WriteEndElement() 'meetings
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when opening, parsing or reading throws, for example on a missing file or
    ''' malformed XML. A "meetings" element that fails to load sets hasError and still returns True.
    ''' </summary>
    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim xdoc = New XmlDocument
            ' With no resolver, the document does not fetch external resources referenced by the
            ' file while loading.
            xdoc.XmlResolver = Nothing
            Using fs As System.IO.FileStream = _
                New System.IO.FileStream(fileName,
                                         System.IO.FileMode.Open, System.IO.FileAccess.Read)
            xdoc.Load(fs)
            ' On an XmlDocument, "*" selects the root element, so only a root named "meetings" is
            ' loaded; any other root leaves the list empty without an error.
            For Each n As XmlNode In xdoc.SelectNodes("*")
                If n.Name = "meetings" Then
                    If Not loadfromXMLnode(n) Then hasError = True
                End If
            Next
            fs.Close()
            fs.Dispose()
            End Using
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.loadfromXMLfile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like the meeting loader, this appends, so meetings already in the list are kept. A meeting
    ''' flagged with hasError marks the whole list but is left out. Other names, including text
    ''' nodes, are logged and skipped.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            For Each stuf In node.ChildNodes
                Dim n As XmlNode = stuf
                Select Case n.Name

                    Case "#comment"

                    Case "meeting"
                        Dim meeting As New clsMeetingSettings(n)
                        If meeting.hasError = True Then
                            hasError = True
                        Else
                            meetings.Add(meeting)
                        End If

                    Case Else
                        MyLog.NewError("clsMeetingList.loadfromXMLnode: Invalid node name found:" & n.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first meeting with this exact location. It gives -9999 for an empty
    ''' name and -1 when nothing matches; with locations "A" and "B", asking for "B" gives 1.
    ''' </summary>
    Public Function getMeetingIndex(ByVal meetingLocation As String) As Integer
        If meetingLocation = "" Then _
            Return -9999

        For i = 0 To meetings.Count - 1
            If meetings(i).location = meetingLocation Then _
                Return i
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Both negative codes from getMeetingIndex map to Nothing, so callers must check for Nothing.
    ''' A found meeting is the stored object itself, so changing it changes this list.
    ''' </summary>
    Public Function getMeetingSettings(ByVal meetingName As String) As clsMeetingSettings
        Dim meetingindex As Integer = getMeetingIndex(meetingName)
        Select Case meetingindex
            Case -9999
                Return Nothing
            Case -1
                Return Nothing
            Case Else
                Return meetings(meetingindex)
        End Select

    End Function

    ''' <summary>
    ''' Only the meeting count is shown, for example "Meetings: 3".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "Meetings: " & meetings.Count
    End Function
End Class
