''' <summary>
''' This class holds general settings, options, layout settings, etc.
''' All general settings (also not directly modifiable) shoul come
''' from this class. To make things easy on debugging.
''' </summary>
''' <remarks></remarks>
Public Class clsgeneralSettings
    ''' <summary>
    ''' Holds one value per setting. The minutes stay 0 and the suffix "" when the file lacks them.
    ''' </summary>
    Public Property hasError As Boolean = False
    Public Property meetingMinutes As Integer 'The general meeting minutes that are used for trainee and supervisor education and meetings.
    Public Property warninsupervisorminutes As Integer 'The general warningtimes for meetings in the supervisor shift.
    Public Property traineeSuffix As String = "" 'When giving a group to a trainee, this group shoul be given with trainees.
    Public Property colors As clsColorList = New clsColorList
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reading from an xml node.
    ''' </summary>
    ''' <param name="node">XML node where create from.</param>
    Public Sub New(node As Xml.XmlNode)
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' hasError is set when the file load fails, and keeps any value set while reading the
    ''' generalsettings node.
    ''' </summary>
    Public Sub New(fileName As String)
        If Not loadfromXMLfile(fileName) Then hasError = True
        If (hasError) Then MyLog.NewError("Error reading from settings file: " & fileName)
    End Sub

    ''' <summary>
    ''' colors gets a new clsColorList built from the other one, so the copy does not share that
    ''' object.
    ''' </summary>
    Public Sub New(anotherClass As clsgeneralSettings)
        Me.hasError = anotherClass.hasError
        Me.meetingMinutes = anotherClass.meetingMinutes
        Me.warninsupervisorminutes = anotherClass.warninsupervisorminutes
        Me.traineeSuffix = anotherClass.traineeSuffix
        Me.colors = New clsColorList(anotherClass.colors)
    End Sub

    ''' <summary>
    ''' Saves the class to xml. This function generates the identifiing part of xml: generalsettings
    ''' And it calls the class element for each setting.
    '''</summary>
    ''' <param name="xmlWriter">write xml to this xmlWriter.</param>
    ''' <returns>true = OK</returns>
    ''' <remarks></remarks>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("generalsettings")
            xmlWriter.WriteStartElement("meetingminutes")
            ' Format "0" writes a plain integer without separators, the form CInt reads back.
            xmlWriter.WriteAttributeString("minutes", meetingMinutes.ToString("0"))
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("warningsupervisorminutes")
            xmlWriter.WriteAttributeString("minutes", warninsupervisorminutes.ToString("0"))
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("traineesuffix")
            xmlWriter.WriteAttributeString("suffix", traineeSuffix)
            xmlWriter.WriteEndElement()

            ' The colour list goes inside generalsettings, so it must be written before the
            ' closing WriteEndElement.
            colors.saveAsXMLnode(xmlWriter)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the class from a xmlnode.
    ''' </summary>
    ''' <param name="node">element of xml file to load from.</param>
    ''' <returns>true=loaded allright, false = error.</returns>
    ''' <remarks></remarks>
    Private Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' generalsettings carries no attributes of its own; any attribute is logged and
            ' otherwise ignored.
            For iAttribute = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(iAttribute).Name
                    Case Else
                        MyLog.NewError("clsSettings.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(iAttribute).Name)
                End Select
            Next
            For Each element As Xml.XmlNode In node.ChildNodes
                Select Case element.Name
                    Case "#comment"
                    ' If an element occurs twice, the last one wins.
                    Case "meetingminutes"
                        For iAttribute = 0 To element.Attributes.Count - 1
                            Select Case element.Attributes(iAttribute).Name
                                Case "minutes"
                                    ' Text that is not a number throws here. The catch then
                                    ' returns False and the remaining elements are not read, while
                                    ' values read earlier stay.
                                    meetingMinutes = CInt(element.Attributes(iAttribute).InnerText)
                                Case Else
                                    MyLog.NewError("clsSettings.loadfromXMLnode: Invalid attribute name found:" & element.Attributes(iAttribute).Name)
                            End Select
                        Next
                    Case "warningsupervisorminutes"
                        For iAttribute = 0 To element.Attributes.Count - 1
                            Select Case element.Attributes(iAttribute).Name
                                Case "minutes"
                                    warninsupervisorminutes = CInt(element.Attributes(iAttribute).InnerText)
                                Case Else
                                    MyLog.NewError("clsSettings.loadfromXMLnode: Invalid attribute name found:" & element.Attributes(iAttribute).Name)
                            End Select
                        Next
                    Case "traineesuffix"
                        For iAttribute = 0 To element.Attributes.Count - 1
                            Select Case element.Attributes(iAttribute).Name
                                Case "suffix"
                                    traineeSuffix = element.Attributes(iAttribute).InnerText
                                Case Else
                                    MyLog.NewError("clsSettings.loadfromXMLnode: Invalid attribute name found:" & element.Attributes(iAttribute).Name)
                            End Select
                        Next
                    Case "colors"
                        ' The whole colour list is replaced by the one built from this element.
                        colors = New clsColorList(element)
                    Case Else
                        MyLog.NewError("clsSettings.loadfromXMLnode: Invalid node name found:" & element.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the requirements list, the file name is not kept. Roots other than generalsettings
    ''' are skipped and the call still returns True.
    ''' </summary>
    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim myXMLdoc As New Xml.XmlDocument
            myXMLdoc.XmlResolver = Nothing
            Using myFileStream As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
            myXMLdoc.Load(myFileStream)
            For Each element As Xml.XmlNode In myXMLdoc.SelectNodes("*") 'select all elements in filestream.
                Select Case element.Name
                    Case "generalsettings"
                        hasError = Not loadfromXMLnode(element)
                End Select
            Next
            myFileStream.Close()
            myFileStream.Dispose()
            End Using
            ' True means the file was read; a failure inside the node is reported through hasError
            ' only.
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function


End Class
