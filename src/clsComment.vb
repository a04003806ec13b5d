''' <summary>
''' Class with name and comment string.
''' </summary>
Public Class clsComment

#Region "properties"
    ''' <summary>
    ''' The XML constructor sets this to the negation of the loader's result, so True means an
    ''' exception occurred while reading.
    ''' </summary>
    Public Property hasError As Boolean
    Public Property name As String
    Public Property body As String
    ''' <summary>
    ''' Saved as an empty fromspecialoccurrence child element only when True; on load, the element's
    ''' presence alone sets it.
    ''' </summary>
    Public Property fromSpecialOccurrence As Boolean = False
#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The MyClass.New call changes nothing here, since the parameterless constructor is empty.
    ''' </summary>
    Public Sub New(ByVal newName As String, ByVal newBody As String, Optional ByVal newFromSpecialOccurrence As Boolean = False)
        'initialize class
        MyClass.New()

        'set values
        Me.name = newName
        Me.body = newBody
        Me.fromSpecialOccurrence = newFromSpecialOccurrence

    End Sub

    'load from node constructor
    Public Sub New(ByVal node As System.Xml.XmlNode)
        'initialize class
        MyClass.New()

        'load from node
        Me.hasError = Not loadfromXMLnode(node)
    End Sub

    'copy constructor
    Public Sub New(ByVal anotherclass As clsComment)
        'initialize
        MyClass.New()

        'update with values of target class
        Me.hasError = anotherclass.hasError
        ' Together with hasError, all four properties are copied; a Nothing argument throws before
        ' any field is set.
        Me.name = anotherclass.name
        Me.body = anotherclass.body
        Me.fromSpecialOccurrence = anotherclass.fromSpecialOccurrence

    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As System.Xml.XmlTextWriter) As Boolean
        Try
            ' Layout is a comment element with a name attribute, a text child whose text attribute
            ' holds the body, and an optional fromspecialoccurrence child.
            xmlWriter.WriteStartElement("comment")
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteStartElement("text")
            xmlWriter.WriteAttributeString("text", body)
            xmlWriter.WriteEndElement()
            If Me.fromSpecialOccurrence Then
                'write flag for strings read from special occurrences.
                xmlWriter.WriteStartElement("fromspecialoccurrence")
                xmlWriter.WriteEndElement()
            End If
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsComment.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads name from the element's attributes and body from the text child's attribute. Unknown
    ''' names are logged without failing, and a missing name or text leaves that property Nothing.
    ''' Only an exception, such as a Nothing node, returns False.
    ''' </summary>
    Private Function loadfromXMLnode(ByVal node As System.Xml.XmlNode) As Boolean
        Try
            'load name from attributes
            Dim i As Integer
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "name"
                        Me.name = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsComment.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            'loop nodes
            For Each n As System.Xml.XmlNode In node.ChildNodes
                Select Case n.Name
                    Case "text"
                        'load child nodes from attributes
                        Dim i2 As Integer
                        ' If several text children exist, the last text attribute read wins.
                        For i2 = 0 To n.Attributes.Count - 1
                            Select Case n.Attributes(i2).Name
                                Case "text"
                                    Me.body = n.Attributes(i2).InnerText
                                Case Else
                                    MyLog.NewError("clsComment.loadfromXMLnode: Invalid attribute name found:" & n.Attributes(i2).Name)
                            End Select
                        Next
                    ' Attributes on this element are ignored; only its presence counts.
                    Case "fromspecialoccurrence"
                        'was read from special occurrence, is for information only
                        fromSpecialOccurrence = True
                    Case Else
                        MyLog.NewError("clsComment.loadfromXMLnode: Invalid node name found:" & n.Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsComment.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' fromSpecialOccurrence is not included in this string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim str As String = ""
        str += "hasError = " & Me.hasError & "; "
        str += "name = " & Me.name & "; "
        str += "body = " & Me.body & "; "

        Return str
    End Function

End Class
