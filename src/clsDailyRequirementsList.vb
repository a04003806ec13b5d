''' <summary>
''' Holds the daily requirements in file order. hasError is set when any entry fails to load, even
''' though the load itself still returns True. currentFileName is the default target of saveToFile.
''' </summary>
Public Class clsDailyRequirementsList
    Public Property hasError As Boolean = False
    Public Property currentFileName As String = ""
    Public Property dailyrequirements As List(Of clsDailyRequirements) = New List(Of clsDailyRequirements)

    Public Sub New()

    End Sub

    Public Sub New(fileName As String)
        ' A failed load is only logged here; entries read before the failure may stay in the list.
        If Not loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from dail requirements list file: " & fileName)
        End If
    End Sub

    ''' <summary>
    ''' Reading from an xml node.
    ''' </summary>
    ''' <param name="node">node to load from.</param>
    Public Sub New(node As Xml.XmlNode)
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Every requirement is rebuilt through the clsDailyRequirements copy constructor, so the two
    ''' lists never hold the same entry objects.
    ''' </summary>
    Public Sub New(anotherClass As clsDailyRequirementsList)
        Me.currentFileName = anotherClass.currentFileName
        Me.hasError = anotherClass.hasError
        Dim arrayindex As Integer 'used for copying.
        For arrayindex = 0 To anotherClass.dailyrequirements.Count - 1
            Me.dailyrequirements.Add(New clsDailyRequirements(anotherClass.dailyrequirements(arrayindex)))
        Next
    End Sub

    ''' <summary>
    ''' Saves the class to an file. With the name given in fileName.
    ''' </summary>
    ''' <param name="fileName">File to save to</param>
    ''' <returns>True = successfull, False=error</returns>
    ''' <remarks></remarks>
    Public Function saveToFile(Optional fileName As String = "") As Boolean
        Try
            ' An empty fileName falls back to currentFileName; with both empty nothing is written
            ' and False is returned. Saving under another name does not change currentFileName.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsDailyRequirementsList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If
            Dim xmlWriter As New Xml.XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            Try
                ' True writes standalone="yes" in the XML declaration.
                xmlWriter.WriteStartDocument(True)
                xmlWriter.Formatting = Xml.Formatting.Indented
                xmlWriter.Indentation = 4
                If Not saveAsXMLnode(xmlWriter) Then
                    Return False
                End If
            Finally
                xmlWriter.Close()
            End Try
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDailyRequirementsList.saveToFile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the class to xml. This function generates the identifiing part of xml: dailyrequirementslist
    ''' And it calls the class element for each daily requirement.
    '''</summary>
    ''' <param name="xmlWriter">write xml to this xmlWriter.</param>
    ''' <returns>true = OK</returns>
    ''' <remarks></remarks>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("dailyrequirementslist")
            xmlWriter.WriteComment("The complete requirement list")
            Dim arrayindex As Integer 'used for copying.
            ' The result of each entry's save is not checked; only an exception makes this return
            ' False.
            For arrayindex = 0 To dailyrequirements.Count - 1
                dailyrequirements(arrayindex).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDailyRequirementsList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the requirements from a xml file.
    ''' </summary>
    ''' <param name="fileName">File to load from.</param>
    ''' <returns>true=loaded allright, false = error.</returns>
    ''' <remarks></remarks>
    Public Function loadfromXMLfile(fileName As String) As Boolean
        Try
            Dim myXMLdoc As New Xml.XmlDocument
            ' With no resolver, external DTDs and entities are not fetched while loading.
            myXMLdoc.XmlResolver = Nothing
            Using myFileStream As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
            myXMLdoc.Load(myFileStream)
            ' "*" on the document yields only the root element. A root other than
            ' dailyrequirementslist loads nothing and still returns True.
            For Each element As Xml.XmlNode In myXMLdoc.SelectNodes("*") 'select all elements in filestream.
                Select Case element.Name
                    Case "dailyrequirementslist"
                        If Not loadfromXMLnode(element) Then
                            hasError = True
                        End If
                End Select
            Next
            myFileStream.Close()
            myFileStream.Dispose()
            End Using
            ' Set only after a successful read, so a later saveToFile() without a name writes back
            ' to this file.
            currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the daily requirements from a xmlnode.
    ''' </summary>
    ''' <param name="node">element of xml file to load from.</param>
    ''' <returns>true=loaded allright, false = error.</returns>
    ''' <remarks></remarks>
    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' Entries are appended, not replacing the current ones; loading twice doubles the
            ' list.
            For Each element As Xml.XmlNode In node.ChildNodes
                Dim currentCalculationrequirement As clsDailyRequirements 'temporary class used for loading.
                Select Case element.Name
                    Case "#comment"
                    Case "dailyrequirements"
                        currentCalculationrequirement = New clsDailyRequirements(element) 'Create new daily requirement.
                        ' A broken entry is dropped and flagged, and loading goes on with the next
                        ' one.
                        If currentCalculationrequirement.hasError Then 'Only add the requirement if the load went ok.
                            hasError = True
                        Else
                            dailyrequirements.Add(currentCalculationrequirement)
                        End If
                    Case Else
                        MyLog.NewError("clsDailyRequirementsList.loadfromXMLnode: Invalid node name found:" & element.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDailyRequirementloadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looksup a daily requirement by abbreviation or name.
    ''' </summary>
    ''' <param name="queryname">Code/abbreviation or name to search for.</param>
    ''' <returns>Index of the code/abbreviation in the code list, negative if not found.</returns>
    ''' <remarks></remarks>
    Public Function getDailyRequirementsIndex(queryname As String) As Integer
        ' All abbreviations are tried before any name, so an abbreviation match wins even over an
        ' earlier name match. Example: entry 0 named "N" and entry 2 with abbreviation "N" make
        ' query "N" give 2. With duplicates the first match is returned, and -1 when nothing
        ' matches.
        Dim iCalcRequirement As Integer 'Counter for looping setting list.
        For iCalcRequirement = 0 To dailyrequirements.Count - 1
            If dailyrequirements(iCalcRequirement).abreviation = queryname Then
                Return iCalcRequirement
            End If
        Next
        For iCalcRequirement = 0 To dailyrequirements.Count - 1
            If dailyrequirements(iCalcRequirement).name = queryname Then
                Return iCalcRequirement
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Looksup a daily requirement by abbreviation or name.
    ''' </summary>
    ''' <param name="queryname">Code/abbreviation or name to search for.</param>
    ''' <returns>The requirement or nothing.</returns>
    ''' <remarks></remarks>
    Public Function getDailyRequirements(queryname As String) As clsDailyRequirements
        ' Same search order as getDailyRequirementsIndex; Nothing when nothing matches.
        Dim iCalcRequirement As Integer 'Counter for looping setting list.
        For iCalcRequirement = 0 To dailyrequirements.Count - 1
            If dailyrequirements(iCalcRequirement).abreviation = queryname Then
                Return dailyrequirements(iCalcRequirement)
            End If
        Next
        For iCalcRequirement = 0 To dailyrequirements.Count - 1
            If dailyrequirements(iCalcRequirement).name = queryname Then
                Return dailyrequirements(iCalcRequirement)
            End If
        Next
        Return Nothing
    End Function

    Public Overrides Function ToString() As String
        Return "Daily Requirements count: " & dailyrequirements.Count
    End Function

End Class
