Option Strict On
Imports System.Xml

''' <summary>
''' The whole set of meetings, loaded from and saved to one file through crypter, and sorted by date
''' after loading and before every save.
''' </summary>
Public Class clsMeetingList
    Public Property hasError As Boolean
    ''' <summary>
    ''' Set only when loadfromXMLfile gets through without an exception; saveToFile falls back to it
    ''' when called without a name.
    ''' </summary>
    Public Property currentFilename As String
    Public Property meetings As List(Of clsMeeting)

    Public Sub New()
        Me.meetings = New List(Of clsMeeting)
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New
        ' loadfromXMLfile can return True while a nested meeting failed and set hasError, so both
        ' are combined: a file with one bad meeting gives True through the flag, and an unreadable
        ' file gives True through the False result.
        Me.hasError = Not loadfromXMLfile(fileName) OrElse Me.hasError
        If Me.hasError Then MyLog.NewError("Error reading from meetings file: " + fileName)
    End Sub

    Public Sub New(ByVal anotherclass As clsMeetingList)
        ' Copy new class
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.currentFilename = anotherclass.currentFilename
        ' Meetings are deep-copied, so the copy shares no meeting or agent objects with the
        ' source.
        For i = 0 To anotherclass.meetings.Count - 1
            Me.meetings.Add(New clsMeeting(anotherclass.meetings(i)))
        Next
    End Sub

    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim strText As XmlDocument = crypter.readXMLfile(fileName)

            ' SelectNodes("*") on the document yields its root element; only a root named meetings
            ' is read, and any other root is skipped without logging while the call still returns
            ' True and adds no meetings.
            For Each node As XmlNode In strText.SelectNodes("*")

                ' just search for the main meetings-node
                Select Case node.Name
                    Case "meetings"
                        ' A failed nested load only flags hasError; the method goes on and still
                        ' records the file name.
                        If Not loadfromXMLnode(node) Then Me.hasError = True
                End Select
            Next

            Me.currentFilename = fileName
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.loadfromXMLfile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            For Each xn As XmlNode In node.ChildNodes
                ' single nodes
                Select Case xn.Name
                    ' Comments, such as the one saveAsXMLnode writes, are skipped without logging.
                    Case "#comment"
                        ' null (just ignore)
                    Case "meeting"
                        ' multiple nodes
                        Dim dummyMeeting As New clsMeeting(xn)
                        'is there an error?
                        If dummyMeeting.hasError Then
                            ' A meeting that failed to load is left out of the list but marks the
                            ' whole list as faulty.
                            Me.hasError = True
                            'no error: add dummyMeeting to the list
                        Else
                            Me.meetings.Add(dummyMeeting)
                        End If
                    Case Else
                        MyLog.NewError("clsMeetingList.loadfromXMLnode: Invalid node name found:" + xn.Name)
                        ' Invalid entry
                End Select
            Next
            ' Sorting after all meetings are added means the order in the file does not matter.
            Me.sortMeetings()
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Selection sort, ascending by meetingdate; e.g. dates 10.03, 01.03, 05.03 become 01.03,
    ''' 10.03, 05.03 after the first pass and 01.03, 05.03, 10.03 after the second. Swapped entries
    ''' are replaced by fresh copies, so a clsMeeting reference taken earlier, e.g. from getMeeting,
    ''' may stop being the object held in the list, and edits through it would then not be saved.
    ''' </summary>
    Private Sub sortMeetings()
        Dim index As Integer
        Dim smallest As Integer
        Dim hold As clsMeeting
        For i As Integer = 0 To meetings.Count - 1
            smallest = i
            For index = i + 1 To meetings.Count - 1
                ' The strict comparison keeps the first-found of equal dates as the smallest.
                If meetings(index).meetingdate < meetings(smallest).meetingdate Then smallest = index
            Next
            If smallest <> i Then
                hold = New clsMeeting(meetings(i))
                meetings(i) = New clsMeeting(meetings(smallest))
                meetings(smallest) = New clsMeeting(hold)
            End If
        Next
    End Sub

    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' In VB an unset (Nothing) currentFilename also compares equal to "", so a list built
            ' with New() and never loaded needs an explicit name.
            If fileName = "" Then
                If Me.currentFilename = "" Then
                    MyLog.NewError("clsMeetingList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = Me.currentFilename
                End If
            End If

            Dim xmlStream As New IO.MemoryStream()

            ' False means no byte order mark is written at the start of the UTF-8 output.
            Dim utfE As New System.Text.UTF8Encoding(False)
            Dim xmlWriter As New XmlTextWriter(xmlStream, utfE)

            ' The stream and writer go to crypter before and after the meetings element is
            ' written, and only the closing call receives the target file name.
            crypter.saveXMLfile_start(xmlStream, xmlWriter)
            Me.saveAsXMLnode(xmlWriter)
            crypter.saveXMLfile_end(xmlStream, xmlWriter, fileName)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.saveToFile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            ' Sorting before writing keeps the file in date order, and it can replace list entries
            ' with copies, as sortMeetings does.
            Me.sortMeetings()

            xmlWriter.WriteStartElement("meetings")
            xmlWriter.WriteComment("The complete list of all the meetings")
            Dim i As Integer
            For i = 0 To meetings.Count - 1
                meetings.Item(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.saveAsXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function didAgentAttendMeeting(ByVal queryDate As Date, ByVal queryAgentAbbr As String) As Boolean
        For i As Integer = 0 To meetings.Count - 1
            ' Dates are compared including the time of day, and loaded dates are at midnight, so
            ' queryDate must carry no time part to match; only the first meeting on that date is
            ' checked.
            If meetings.Item(i).meetingdate = queryDate Then
                Return meetings.Item(i).didAgentAttend(queryAgentAbbr)
            End If
        Next

        Return False

    End Function

    Public Function getMeetingIndex(ByVal querydate As Date) As Integer
        For i As Integer = 0 To meetings.Count - 1
            If meetings.Item(i).meetingdate = querydate Then
                Return i
            End If
        Next
        ' -1 signals that no meeting has this date.
        Return -1
    End Function

    Public Function getMeeting(ByVal querydate As Date) As clsMeeting
        For i As Integer = 0 To meetings.Count - 1
            If meetings.Item(i).meetingdate = querydate Then
                ' Returns the list's own object, so changes made through it are saved, until a
                ' sort replaces it with a copy.
                Return meetings.Item(i)
            End If
        Next
        Return Nothing
    End Function

    Public Function getMeetingsList(ByVal startDate As Date, ByVal endDate As Date) As List(Of String)
        Dim result As New List(Of String)
        For i As Integer = 0 To meetings.Count - 1
            ' Both bounds are inclusive; results follow list order, which is date order after a
            ' load or save.
            If meetings.Item(i).meetingdate >= startDate And meetings.Item(i).meetingdate <= endDate Then
                result.Add(Me.meetings.Item(i).meetingdate.ToString("dd.MM.yyyy") & ": " & Me.meetings.Item(i).meetingname)
            End If
        Next
        Return result
    End Function

    Public Function doesMeetingExist(ByVal queryMeeting As clsMeeting) As Boolean
        For i As Integer = 0 To meetings.Count - 1
            ' A meeting counts as existing only when both date and name match, so two differently
            ' named meetings on the same day are distinct.
            If meetings.Item(i).meetingdate = queryMeeting.meetingdate AndAlso meetings.Item(i).meetingname = queryMeeting.meetingname Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Overrides Function ToString() As String

        Dim returnstring As String = ""

        returnstring = returnstring & "hasError = " & CStr(Me.hasError) & "; "
        returnstring = returnstring & "List meetings: " & CStr(Me.meetings.Count) & "; "

        Return returnstring

    End Function


End Class
