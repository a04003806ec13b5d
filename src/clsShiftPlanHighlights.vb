''' <summary>
''' Keeps a list of integers and stores it in XML as one comma-separated attribute on a
''' shiftplanbars element nested inside a shiftplanhighlights element. The XML constructor fills the
''' list through loadfromXMLnode and sets hasError when that returns False. The copy constructor
''' gives the new object its own list, so later changes to one object do not reach the other. Every
''' non-default constructor chains to the default one first, so the list exists before anything is
''' added to it.
''' </summary>
Public Class clsShiftPlanHighlights
    Public Property shiftplanbars As List(Of Integer)
    Public Property hasError As Boolean


    Public Sub New() 'default constructor
        shiftplanbars = New List(Of Integer)
    End Sub

    Public Sub New(node As Xml.XmlNode) 'constructor from xml node
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(anotherclass As clsShiftPlanHighlights) 'constructor to make a copy
        Me.New()
        shiftplanbars = New List(Of Integer)(anotherclass.shiftplanbars)
        hasError = anotherclass.hasError
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shiftplanhighlights")

            xmlWriter.WriteStartElement("shiftplanbars")
            Dim s As String = ""
            ' For the entries 3 and 7 the loop builds "3, 7, " and the next line cuts the last two
            ' characters to give "3, 7"; an empty list leaves s empty, so an empty attribute is
            ' written.
            For ii = 0 To shiftplanbars.Count - 1
                s &= shiftplanbars(ii) & ", "
            Next
            If s.Length > 0 Then s = Left(s, s.Length - 2)
            xmlWriter.WriteAttributeString("shiftplanbars", s)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function


    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        ' Load from xml node
        Try
            ' The node given must be the shiftplanhighlights element itself; child or attribute
            ' names other than shiftplanbars are logged and skipped without making the load fail.
            For Each curxmlnode As Xml.XmlNode In node.ChildNodes
                Select Case curxmlnode.Name
                    Case "shiftplanbars"
                        For Each curXMLattribute As Xml.XmlAttribute In curxmlnode.Attributes
                            Select Case curXMLattribute.Name
                                Case "shiftplanbars"
                                    Dim s As String = curXMLattribute.InnerText
                                    Dim sp() As String = Split(s, ",")
                                    For c = 0 To sp.GetUpperBound(0)
                                        ' Pieces that are blank after trimming are skipped, so an
                                        ' empty attribute yields no entries; a piece CInt cannot
                                        ' convert throws, the catch returns False, and values
                                        ' added before it stay in the list.
                                        If sp(c).Trim <> "" Then shiftplanbars.Add(CInt(sp(c)))
                                    Next
                                Case Else
                                    MyLog.NewError("clsShiftPlanHighlights.loadfromXMLnode: Invalid attribute name found:" & curXMLattribute.Name)
                            End Select
                        Next
                    Case Else
                        MyLog.NewError("clsShiftPlanHighlights.loadfromXMLnode: Invalid node name found:" & curxmlnode.Name)
                End Select
            Next

            'if everything went fine:
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsShiftPlanHighlights.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Dim s As String = ""
        s &= "List shiftplanbars count: " & shiftplanbars.Count & "; "
        s &= "hasError = " & hasError & "; "

        Return s
    End Function

End Class
