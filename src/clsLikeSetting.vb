''' <summary>
''' This class is intended to select similar calculationrequirements for different groups.
''' Because in some of the countries, 6 smaller companies are firt grouped together as 1
''' big group and circle calculated over that group.
''' </summary>
''' <remarks></remarks>
Public Class clsLikeSetting
    ''' <summary>
    ''' hasError, code and description start as False and Nothing until loaded.
    ''' </summary>
    Public Property hasError As Boolean
    ''' <summary>
    ''' Filled with a unique code for selecting a group of like groups calculationrequirements.
    ''' Will be used for selecting the correct calculationrequirement for the given group.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property code As String
    ''' <summary>
    ''' Description of this like setting.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property description As String

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reading from an xml node.
    ''' </summary>
    ''' <param name="node">XML node to load from.</param>
    Public Sub New(node As Xml.XmlNode)
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Strings are immutable, so copying the references gives a fully independent like setting.
    ''' </summary>
    Public Sub New(anotherclass As clsLikeSetting)
        Me.hasError = anotherclass.hasError
        Me.code = anotherclass.code
        Me.description = anotherclass.description
    End Sub

    ''' <summary>
    ''' Saves the class to xml. This function generates the identifiing part of xml: likesetting
    ''' And it calls the class element for each setting.
    '''</summary>
    ''' <param name="xmlWriter">write xml to this xmlWriter.</param>
    ''' <returns>true = OK</returns>
    ''' <remarks></remarks>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' Stored as attributes only; loadfromXMLnode reads only attributes, so child nodes are
            ' ignored on load.
            xmlWriter.WriteStartElement("likesetting")
            xmlWriter.WriteAttributeString("code", code)
            xmlWriter.WriteAttributeString("description", description)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsLikeSetting.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the like setting element from a xmlnode.
    ''' </summary>
    ''' <param name="node">element of xml file to load from.</param>
    ''' <returns>true=loaded allright, false = error.</returns>
    ''' <remarks></remarks>
    Private Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' A missing attribute leaves its property unchanged, Nothing for a fresh object. XML
            ' does not allow the same attribute twice on one element, so each is set at most once.
            ' Unknown attributes are logged but do not fail the load.
            For iAttribute = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(iAttribute).Name
                    Case "code"
                        code = node.Attributes(iAttribute).InnerText
                    Case "description"
                        description = node.Attributes(iAttribute).InnerText
                    Case Else
                        MyLog.NewError("clsLikeSetting.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(iAttribute).Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsLikeSetting.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Single-line dump of all fields for logs and debugging.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim s As String = ""
        s = s & "hasError = " & hasError & "; "
        s = s & "code = " & code & "; "
        s = s & "description = " & description & "; "
        Return s
    End Function

End Class
