Option Strict On
Imports System.Xml

''' <summary>
''' One meeting with its date, name, location, length and per-agent invitation and attendance
''' records; it is read from and written to a meeting element, and clsMeetingList keeps these
''' objects in date order.
''' </summary>
Public Class clsMeeting
    Public Property hasError As Boolean
    Public Property location As String
    Public Property meetingdate As Date
    Public Property meetingname As String
    ''' <summary>
    ''' Filled in document order from meetingagent children on load; the lookups below use the first
    ''' agent whose name matches.
    ''' </summary>
    Public Property meetingagents As List(Of clsMeetingAgent)
    Public Property minutes As Integer
    Public Property isClosed As Boolean = False
    ''' <summary>
    ''' Neither hasError nor killed is written by saveAsXMLnode, so after a save and reload killed
    ''' is False.
    ''' </summary>
    Public Property killed As Boolean = False

    Public Sub New()
        ' The other constructors chain here first, so loading and copying can add agents to a list
        ' that already exists.
        meetingagents = New List(Of clsMeetingAgent)

    End Sub

    Public Sub New(ByVal node As XmlNode)
        ' New by xml node
        Me.New
        ' A failed parse keeps whatever fields were read before the exception and only marks the
        ' object with hasError, which clsMeetingList uses to leave it out.
        If Not Me.loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsMeeting)
        ' Copy new class
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.location = anotherclass.location
        Me.meetingdate = anotherclass.meetingdate
        Me.meetingname = anotherclass.meetingname
        ' Agents are deep-copied through clsMeetingAgent's copy constructor, so changing an agent
        ' on the copy leaves the original's agents untouched.
        For i = 0 To anotherclass.meetingagents.Count - 1
            Me.meetingagents.Add(New clsMeetingAgent(anotherclass.meetingagents(i)))
        Next
        Me.minutes = anotherclass.minutes
        Me.isClosed = anotherclass.isClosed
        Me.killed = anotherclass.killed
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("meeting")
            ' Only the day is stored, e.g. 5 March 2024 becomes "05.03.2024"; any time of day is
            ' dropped, so a reloaded meeting has a midnight date.
            xmlWriter.WriteAttributeString("meetingdate", Me.meetingdate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("location", Me.location)
            ' The name is stored under the attribute meetingtype, which loadfromXMLnode maps back
            ' to meetingname.
            xmlWriter.WriteAttributeString("meetingtype", Me.meetingname)
            xmlWriter.WriteAttributeString("minutes", Me.minutes.ToString("0"))
            ' Flags are written as "1" or "0", and "1" is the only text the loader reads back as
            ' True.
            xmlWriter.WriteAttributeString("isclosed", CStr(IIf(Me.isClosed, "1", "0")))
            Dim i As Integer
            For i = 0 To meetingagents.Count - 1
                meetingagents.Item(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsMeeting.saveAsXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean

        Try
            Dim i As Integer
            ' Attributes may come in any order; unknown ones are logged but do not fail the load,
            ' and missing ones keep their defaults.
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes.Item(i).Name
                    Case "location"
                        Me.location = node.Attributes.Item(i).InnerText
                    Case "meetingtype"
                        Me.meetingname = node.Attributes.Item(i).InnerText
                    Case "meetingdate"
                        ' The text must match the save format exactly; "5.3.2024" or an empty
                        ' value throws, which ends the load with False and makes the constructor
                        ' set hasError.
                        Me.meetingdate = Date.ParseExact(node.Attributes.Item(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Case "minutes"
                        ' A non-numeric value throws here, with the same result.
                        Me.minutes = CInt(node.Attributes.Item(i).InnerText)
                    Case "isclosed"
                        ' Any text other than "1", including "true", yields False.
                        Me.isClosed = node.Attributes.Item(i).InnerText = "1"
                    Case Else
                        MyLog.NewError("clsMeeting.loadfromXMLnode: Invalid attribute name found:" + node.Attributes.Item(i).Name)
                End Select
            Next

            For Each xn As XmlNode In node.ChildNodes
                ' multiple nodes
                Select Case xn.Name
                    Case "meetingagent"
                        ' agent node
                        Dim agent As New clsMeetingAgent(xn)
                        ' An agent whose own load failed is dropped silently, while the meeting
                        ' itself still counts as loaded.
                        If Not agent.hasError Then meetingagents.Add(agent)
                    Case Else
                        MyLog.NewError("clsAgent.loadfromXMLnode: Invalid node name found:" + xn.Name)
                        ' Invalid entry
                End Select
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function getParticipatingAgentsList() As List(Of String)
        Dim result As New List(Of String)
        For i As Integer = 0 To meetingagents.Count - 1
            ' Only agents marked as attending are returned, in list order; invited but absent
            ' agents are left out.
            If meetingagents.Item(i).attended Then
                result.Add(meetingagents.Item(i).name)
            End If
        Next
        Return result
    End Function

    Public Function didAgentAttend(ByVal queryAgentAbbr As String) As Boolean
        ' An unknown name returns False, the same answer as for an agent listed as not attending.
        For i As Integer = 0 To meetingagents.Count - 1
            If meetingagents.Item(i).name = queryAgentAbbr Then
                Return meetingagents.Item(i).attended
            End If
        Next
        Return False
    End Function

    Public Function wasAgentInvited(ByVal queryAgentAbbr As String) As Boolean
        For i As Integer = 0 To meetingagents.Count - 1
            If meetingagents.Item(i).name = queryAgentAbbr Then
                Return meetingagents.Item(i).invited
            End If
        Next
        Return False
    End Function

    Public Function getListString() As String
        ' Gives the same "dd.MM.yyyy: name" text that clsMeetingList.getMeetingsList builds, e.g.
        ' "05.03.2024: Board".
        Return Me.meetingdate.ToString("dd.MM.yyyy") & ": " & Me.meetingname
    End Function

    Public Overrides Function ToString() As String

        Dim returnstring As String = ""

        returnstring = returnstring & "hasError = " & CStr(Me.hasError) & "; "
        returnstring = returnstring & "location = " & Me.location & "; "
        returnstring = returnstring & "meetingdate = " & CStr(Me.meetingdate) & "; "
        returnstring = returnstring & "List meetingagents: " & CStr(Me.meetingagents.Count) & "; "
        returnstring = returnstring & "minutes = " & CStr(Me.minutes) & "; "

        Return returnstring

    End Function

End Class
