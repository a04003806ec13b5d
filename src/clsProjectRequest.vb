''' <summary>
''' Holds two dates, an agent abbreviation and an integer amount, filled from the attributes of an
''' XML element by the private loader that the node constructor calls. A False result from the
''' loader becomes hasError, and the copy constructor copies each field across.
''' </summary>
Public Class clsProjectRequest

    Public Property hasError As Boolean
    Public Property startDate As Date
    Public Property endDate As Date
    Public Property agentAbbr As String
    Public Property amount As Integer

    Sub New()
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherclass As clsProjectRequest)
        Me.New()
        hasError = anotherclass.hasError
        startDate = anotherclass.startDate
        endDate = anotherclass.endDate
        agentAbbr = anotherclass.agentAbbr
        amount = anotherclass.amount
    End Sub
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            ' Unknown attribute names are logged and skipped. Missing attributes leave their
            ' fields at Date.MinValue, Nothing or 0.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case (node.Attributes(i).Name)
                    Case Is = "startdate"
                        ' The attribute text goes straight into the Date and Integer fields
                        ' through Visual Basic's implicit conversion. That conversion reads dates
                        ' in the current culture, not the fixed dd.MM.yyyy pattern the other
                        ' classes use. Text that doesn't convert throws, so the load returns False
                        ' and the constructor sets hasError.
                        startDate = node.Attributes(i).InnerText
                    Case Is = "enddate"
                        endDate = node.Attributes(i).InnerText
                    Case Is = "agentabbr"
                        agentAbbr = node.Attributes(i).InnerText
                    Case Is = "amount"
                        amount = node.Attributes(i).InnerText

                    Case Else
                        MyLog.NewError("clsProjectRequest.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next i

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectRequest.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("projectrequest")
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' hasError is left out of the string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim cString As String = ""
        cString &= "startDate = " & startDate & "; "
        cString &= "endDate = " & endDate & "; "
        cString &= "agentAbbr = " & agentAbbr & "; "
        cString &= "amount = " & amount & "; "
        Return cString
    End Function
End Class
