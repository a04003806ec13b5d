''' <summary>
''' Stores one agent's pair of wages, old and new, keyed by agentAbbr, and reads or writes it as a
''' "wage" element whose name, oldwage and newwage attributes map to those properties. Load failures
''' are logged and become hasError rather than exceptions. The shifting copy constructor rolls the
''' new value into the old one.
''' </summary>
Public Class clsWage
    Property hasError As Boolean = False
    Property agentAbbr As String
    Property oldwage As Integer
    Property newwage As Integer

    Sub New()
    End Sub
    Sub New(ByVal newAgentAbbr As String, ByVal newOldWage As Integer, ByVal newNewWage As Integer)
        Me.New
        agentAbbr = newAgentAbbr
        oldwage = newOldWage
        newwage = newNewWage
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' With shiftValues, the copy's oldwage takes the source's newwage and newwage is reset to 0,
    ''' so old 480 and new 510 become old 510 and new 0. hasError and agentAbbr are copied either
    ''' way.
    ''' </summary>
    Sub New(ByVal anotherClass As clsWage, Optional ByVal shiftValues As Boolean = False)
        Me.New
        hasError = anotherClass.hasError
        agentAbbr = anotherClass.agentAbbr
        If shiftValues Then
            oldwage = anotherClass.newwage
            newwage = 0
        Else
            oldwage = anotherClass.oldwage
            newwage = anotherClass.newwage
        End If

    End Sub
    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes.Item(i).Name
                    Case "name"
                        agentAbbr = node.Attributes.Item(i).InnerText
                    Case "oldwage"
                        ' The attribute text is converted implicitly to Integer. Non-numeric text
                        ' throws, and the Catch turns that into a False return, which the XmlNode
                        ' constructor turns into hasError.
                        oldwage = node.Attributes.Item(i).InnerText
                    Case "newwage"
                        newwage = node.Attributes.Item(i).InnerText
                    ' Unknown attributes are only logged and do not make the load fail.
                    Case Else
                        MyLog.NewError("clsWage.loadfromXMLnode: Invalid attribute name found:" & node.Attributes.Item(i).Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("wage")
            xmlWriter.WriteAttributeString("name", agentAbbr)
            xmlWriter.WriteAttributeString("oldwage", oldwage)
            xmlWriter.WriteAttributeString("newwage", newwage)
            xmlWriter.WriteEndElement() 'wage
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Overrides Function ToString() As String
        Return "Wage for " & agentAbbr & ". Old: " & oldwage & ", new: " & newwage
    End Function
End Class
