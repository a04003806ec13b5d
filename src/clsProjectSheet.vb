''' <summary>
''' Holds one record tied to a parent project code, with a shift date, two string lists and a
''' free-text description, stored as one projectsheet XML element. saveAsXMLnode writes each field
''' as an attribute, and the node constructor reads them back through loadfromXMLnode. Attribute
''' names and the date pattern have to stay in step between the two, and hasError is not written.
''' Both lists are flattened to single attributes with the shared string-list helpers.
''' </summary>
Public Class clsProjectSheet

    Public Property hasError As Boolean
    Public Property code As String
    Public Property parentproject As String
    Public Property shiftDate As Date
    Public Property agents As New List(Of String)
    Public Property treatedActionPoints As New List(Of String)
    Public Property workDescription As String

    Sub New()
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("clsProjectSheet: Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherclass As clsProjectSheet)
        Me.New()
        hasError = anotherclass.hasError
        code = anotherclass.code
        parentproject = anotherclass.parentproject
        shiftDate = anotherclass.shiftDate
        ' Both lists are copied into new List instances, so changes to the copy's lists don't
        ' reach the original.
        agents = New List(Of String)(anotherclass.agents)
        treatedActionPoints = New List(Of String)(anotherclass.treatedActionPoints)
        workDescription = anotherclass.workDescription
    End Sub
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("projectsheet")
            xmlWriter.WriteAttributeString("code", code)
            xmlWriter.WriteAttributeString("parentproject", parentproject)
            ' Day, month and year only, so the time of shiftDate is dropped and reloads as
            ' midnight.
            xmlWriter.WriteAttributeString("shiftdate", shiftDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("agents", getStringFromListOfString(agents))
            ' Each list becomes one attribute value that loadfromXMLnode rebuilds with
            ' getListOfStringFromString, so the two helpers are relied on to undo each other.
            xmlWriter.WriteAttributeString("treatedactionpoints", getStringFromListOfString(treatedActionPoints))
            xmlWriter.WriteAttributeString("workdescription", workDescription)
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectSheet.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            ' Attributes may come in any order. An unknown name is logged but doesn't stop the
            ' load, and a missing one leaves its field at the default, with both lists empty
            ' rather than Nothing.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case (node.Attributes(i).Name)
                    Case Is = "code"
                        code = node.Attributes(i).InnerText
                    Case Is = "parentproject"
                        parentproject = node.Attributes(i).InnerText
                    Case Is = "shiftdate"
                        ' Parsed with the same day-first pattern that saveAsXMLnode writes. Text that
                        ' doesn't convert throws and the load returns False.
                        shiftDate = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Case Is = "agents"
                        agents = getListOfStringFromString(node.Attributes(i).InnerText)
                    Case Is = "treatedactionpoints"
                        treatedActionPoints = getListOfStringFromString(node.Attributes(i).InnerText)
                    Case Is = "workdescription"
                        workDescription = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsProjectSheet.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next i

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectSheet.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists are reported by item count only, not by contents.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim cString As String = ""
        cString &= "hasError = " & hasError & "; "
        cString &= "code = " & code & "; "
        cString &= "parentproject = " & parentproject & "; "
        cString &= "shiftDate = " & shiftDate & "; "
        cString &= "List agents count: " & agents.Count & "; "
        cString &= "List treatedActionPoints count: " & treatedActionPoints.Count & "; "
        cString &= "workDescription = " & workDescription & "; "
        Return cString
    End Function
End Class
