''' <summary>
''' For storing a list of warning supervisors, which should be warned of a drop below X hours and will receive the mail.
''' Can be stored as global data and as agent data.
''' </summary>
Public Class clsWarningSupervisors
    Property hasError As Boolean = False
    ''' <summary>
    ''' Holds agent strings in the order they were read or given. ToString treats the first as the
    ''' main entry and shows the rest in parentheses.
    ''' </summary>
    Property warningSupervisor As List(Of String)

    Sub New()
        warningSupervisor = New List(Of String)
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherClass As clsWarningSupervisors)
        Me.New
        hasError = anotherClass.hasError
        ' A new list is built from the source's items, so later changes to either object's list do
        ' not affect the other.
        warningSupervisor = New List(Of String)(anotherClass.warningSupervisor)
    End Sub
    Sub New(ByVal stringList As List(Of String))
        Me.New
        ' The passed list itself is stored, not copied, so the caller and this object share it
        ' from then on. The empty list created by Me.New is discarded.
        warningSupervisor = stringList
    End Sub

    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("warningsupervisors")
            For i = 0 To warningSupervisor.Count - 1
                xmlWriter.WriteStartElement("warningsupervisor")
                ' Each supervisor becomes its own empty element carrying the value in an agent
                ' attribute, which is the form loadfromXMLnode reads back.
                xmlWriter.WriteAttributeString("agent", warningSupervisor.Item(i))
                xmlWriter.WriteEndElement()
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            ' Enumerating the node walks its child nodes. Each "warningsupervisor" child adds one
            ' string per "agent" attribute, and other children or attributes are logged without
            ' stopping the load.
            For Each xnode As Xml.XmlNode In node
                Select Case xnode.Name
                    Case "warningsupervisor"
                        For i = 0 To xnode.Attributes.Count - 1
                            Select Case xnode.Attributes.Item(i).Name
                                Case "#comment"
                                    'Do nothing.
                                Case "agent"
                                    warningSupervisor.Add(xnode.Attributes.Item(i).InnerText)
                                Case Else
                                    MyLog.NewError("clsWarningSupervisors.loadfromXMLnode: Invalid attribute name found:" & xnode.Attributes.Item(i).Name)
                            End Select
                        Next
                    Case Else
                        MyLog.NewError("clsWarningSupervisors.loadfromXMLnode: Invalid node name found:" & xnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Overrides Function ToString() As String
        ' The first supervisor is shown bare and any others inside parentheses, so A, B, C gives
        ' "A (B, C)" and A, B gives "A (B)". An empty list gives "n/a".
        Select Case warningSupervisor.Count
            Case 0
                Return "n/a"
            Case 1
                Return warningSupervisor.Item(0)
            Case 2
                Return warningSupervisor.Item(0) & " (" & warningSupervisor.Item(1) & ")"
            Case Else
                Dim ret As String = warningSupervisor.Item(0) & " (" & warningSupervisor.Item(1)
                For i = 2 To warningSupervisor.Count - 1
                    ret &= ", " & warningSupervisor.Item(i)
                Next
                ret &= ")"
                Return ret
        End Select
    End Function
End Class
