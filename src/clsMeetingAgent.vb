Option Strict On
Imports System.Xml

''' <summary>
''' One agent's entry in a meeting: a name plus invited, attended and wasSick flags, kept as
''' attributes of a meetingagent element.
''' </summary>
Public Class clsMeetingAgent
    Public Property hasError As Boolean
    Public Property name As String
    Public Property invited As Boolean
    Public Property attended As Boolean
    Public Property wasSick As Boolean

    Public Sub New()

    End Sub

    Public Sub New(ByVal node As XmlNode)
        ' New by xml node
        Me.New()
        ' The constructor is the only caller of the private loader; a failure sets hasError, and
        ' clsMeeting then leaves this agent out.
        If Not Me.loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    ''' <summary>
    ''' All fields are Booleans or strings, so copying them one by one gives an independent object.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsMeetingAgent)
        ' Copy new class
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.name = anotherclass.name
        Me.invited = anotherclass.invited
        Me.attended = anotherclass.attended
        Me.wasSick = anotherclass.wasSick
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try

            xmlWriter.WriteStartElement("meetingagent")
            xmlWriter.WriteAttributeString("name", Me.name)
            ' Flags are written as "1" or "0" to match the loader's test.
            xmlWriter.WriteAttributeString("invited", CStr(IIf(Me.invited, "1", "0")))
            xmlWriter.WriteAttributeString("attended", CStr(IIf(Me.attended, "1", "0")))
            xmlWriter.WriteAttributeString("wassick", CStr(IIf(Me.wasSick, "1", "0")))
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            Dim i As Integer
            ' Unknown attribute names are logged and ignored, and absent attributes leave name as
            ' Nothing and the flags False, so an element with no attributes still loads without
            ' error.
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes.Item(i).Name
                    Case "name"
                        Me.name = node.Attributes.Item(i).InnerText
                    Case "invited"
                        ' Only the exact text "1" sets a flag; "0", "true" and empty text all give
                        ' False.
                        Me.invited = node.Attributes.Item(i).InnerText = "1"
                    Case "attended"
                        Me.attended = node.Attributes.Item(i).InnerText = "1"
                    Case "wassick"
                        Me.wasSick = node.Attributes.Item(i).InnerText = "1"
                    Case Else
                        MyLog.NewError("clsMeetingAgent.loadfromXMLnode: Invalid attribute name found:" + node.Attributes.Item(i).Name)
                    ' Invalid entry
                End Select
            Next

            ' Unknown attributes do not change the result; only an exception makes this return
            ' False.
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False

        End Try
    End Function

    Public Overrides Function ToString() As String

        Dim returnstring As String = ""

        returnstring = returnstring & "hasError = " & CStr(Me.hasError) & "; "
        returnstring = returnstring & "name = " & Me.name & "; "
        returnstring = returnstring & "invited = " & CStr(Me.invited) & "; "
        returnstring = returnstring & "attended = " & CStr(Me.attended) & "; "
        returnstring = returnstring & "wasSick = " & CStr(Me.wasSick) & "; "

        Return returnstring

    End Function

End Class
