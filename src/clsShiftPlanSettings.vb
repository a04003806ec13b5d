' Keeps settings that belong to a single shift plan, a list of meeting dates, and reads and writes
' them as a "shift_plan_settings" XML element. That element holds a comment and a "meetings"
' element with one "meeting" child per date. Loading is reached only through the XML constructor,
' which sets hasError when parsing throws.
Option Explicit On
Option Strict On
''' <summary>
''' specific settings for one shift plan
''' </summary>
Public Class clsShiftPlanSettings

#Region "Properties"
    Private _hasError As Boolean
    Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Private _meetings As List(Of Date)
    Property meetings() As List(Of Date)
        Get
            Return _meetings
        End Get
        Set(ByVal value As List(Of Date))
            _meetings = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Sub New()
        Me.meetings = New List(Of Date)
    End Sub

    Sub New(ByVal node As Xml.XmlNode)
        Me.New
        If Not Me.loadfromXMLnode(node) Then
            MyLog.NewError("clsShiftPlanSettings: Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    Sub New(ByVal anotherclass As clsShiftPlanSettings)
        Me.New
        Me.hasError = anotherclass.hasError
        ' The copy gets its own list, and Date is a value type, so changing the copy leaves the
        ' source's meetings untouched.
        Me.meetings = New List(Of Date)(anotherclass.meetings)
    End Sub

#End Region

#Region "Functions"
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean

        Try
            xmlWriter.WriteStartElement("shift_plan_settings") 'start element
            ' loadfromXMLnode skips "#comment" nodes, so this comment does not trigger the
            ' invalid-node log on reload.
            xmlWriter.WriteComment("These are specific settings for every plan. Not to be confused with the normal settings")
            xmlWriter.WriteStartElement("meetings")
            For i As Integer = 0 To Me.meetings.Count - 1
                xmlWriter.WriteStartElement("meeting")
                ' .Date drops any time part; only the day is stored, as dd.MM.yyyy, and read back
                ' in that format.
                xmlWriter.WriteAttributeString("date", Me.meetings.Item(i).Date.ToString("dd.MM.yyyy"))
                xmlWriter.WriteEndElement()
            Next
            xmlWriter.WriteEndElement()

            xmlWriter.WriteEndElement() 'end element

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsShiftPlanSettings.saveAsXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            For Each subnode As Xml.XmlNode In node.ChildNodes
                Select Case subnode.Name
                    Case "#comment"
                        'everythings ok...
                    Case "meetings"
                        For Each meetingNode As Xml.XmlNode In subnode.ChildNodes
                            Select Case meetingNode.Name
                                Case "meeting"
                                    ' The date is taken from the first attribute, whatever its
                                    ' name, so the "date" attribute must come first. A value not
                                    ' in dd.MM.yyyy form, such as one written with slashes,
                                    ' throws. The load then returns False, and the dates already
                                    ' read stay in the list.
                                    Me.meetings.Add(Date.ParseExact(meetingNode.Attributes(0).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture))
                                Case Else
                                    MyLog.NewError("clsShiftPlanSettings.loadfromXMLnode: Invalid node name found:" & subnode.Name)
                            End Select
                        Next
                    Case Else
                        MyLog.NewError("clsShiftPlanSettings.loadfromXMLnode: Invalid node name found:" & subnode.Name)
                End Select
            Next
            ' Unknown nodes are only logged, so False comes back only from a thrown exception.
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsShiftPlanSettings.loadfromXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

End Class
