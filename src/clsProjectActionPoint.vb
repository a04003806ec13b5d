''' <summary>
''' Represents one action point as string, date and list fields that round-trip through a single XML
''' element whose attributes carry every field except hasError. The XmlNode constructor fills the
''' fields through loadfromXMLnode and turns a False result into hasError. saveAsXMLnode writes the
''' same attribute names back, so the two methods have to change together. The agents list is
''' flattened into one attribute and rebuilt with the shared string-list helpers, and the copy
''' constructor gives the copy its own agents list.
''' </summary>
Public Class clsProjectActionPoint

    Public Property hasError As Boolean
    Public Property code As String
    Public Property name As String
    Public Property description As String
    Public Property parentProject As String
    Public Property created As Date
    Public Property creator As String
    Public Property agents As New List(Of String)
    Public Property state As String
    Public Property stateComment As String
    Public Property deadline As Date

    Sub New()
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        ' Attributes absent from the node leave their fields at defaults: agents stays empty,
        ' strings stay Nothing and dates stay at Date.MinValue.
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("clsProjectActionPoint: Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherclass As clsProjectActionPoint)
        Me.New()
        hasError = anotherclass.hasError
        code = anotherclass.code
        name = anotherclass.name
        description = anotherclass.description
        parentProject = anotherclass.parentProject
        created = anotherclass.created
        creator = anotherclass.creator
        ' A new list is built from the source's items, so adding or removing agents on the copy
        ' leaves the original's list unchanged.
        agents = New List(Of String)(anotherclass.agents)
        state = anotherclass.state
        stateComment = anotherclass.stateComment
        deadline = anotherclass.deadline
    End Sub
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("actionpoint")
            xmlWriter.WriteAttributeString("code", code)
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteAttributeString("description", description)
            xmlWriter.WriteAttributeString("parentproject", parentProject)
            ' Only day, month and year are written, with literal dots. Any time of day on created
            ' or deadline is lost on a save and reload, and loadfromXMLnode must parse this exact
            ' pattern.
            xmlWriter.WriteAttributeString("created", created.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("creator", creator)
            xmlWriter.WriteAttributeString("agents", getStringFromListOfString(agents))
            xmlWriter.WriteAttributeString("state", state)
            xmlWriter.WriteAttributeString("statecomment", stateComment)
            xmlWriter.WriteAttributeString("deadline", deadline.ToString("dd.MM.yyyy"))
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            ' Attributes are matched by exact, case-sensitive name in any order. An unknown name
            ' is logged and skipped without failing the load. An exception from any conversion
            ' stops the loop, keeps the fields already read and returns False.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case (node.Attributes(i).Name)
                    Case Is = "code"
                        code = node.Attributes(i).InnerText
                    Case Is = "name"
                        name = node.Attributes(i).InnerText
                    Case Is = "description"
                        description = node.Attributes(i).InnerText
                    Case Is = "parentproject"
                        parentProject = node.Attributes(i).InnerText
                    Case Is = "created"
                        ' Read in the dd.MM.yyyy format it is written in. Text that doesn't
                        ' convert throws, and the load returns False.
                        created = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case Is = "creator"
                        creator = node.Attributes(i).InnerText
                    Case Is = "agents"
                        agents = getListOfStringFromString(node.Attributes(i).InnerText)
                    Case Is = "state"
                        state = node.Attributes(i).InnerText
                    Case Is = "statecomment"
                        stateComment = node.Attributes(i).InnerText
                    Case Is = "deadline"
                        ' Uses the same pattern as created, so a saved deadline reads back as
                        ' midnight of that day.
                        deadline = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)

                    Case Else
                        MyLog.NewError("clsProjectActionPoint.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next i

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectActionPoint.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Omits description, agents and stateComment. Dates appear in the current culture's default
    ''' format, not the dd.MM.yyyy file format.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim cString As String = ""
        cString &= "hasError = " & hasError & "; "
        cString &= "code = " & code & "; "
        cString &= "name = " & name & "; "
        cString &= "parentProject = " & parentProject & "; "
        cString &= "created = " & created & "; "
        cString &= "creator = " & creator & "; "
        cString &= "state = " & state & "; "
        cString &= "deadline = " & deadline & "; "

        Return cString
    End Function
End Class
