''' <summary>
''' Keeps the whole collection of projects and moves it between memory and an XML file whose root
''' element is projects, with one project child per entry. Loading runs loadfromXMLfile, then
''' loadfromXMLnode, then clsProject's node constructor. Saving runs saveToFile, then saveAsXMLnode,
''' then each project's own saveAsXMLnode. hasError gathers failures from any level, and
''' currentFileName remembers the last file loaded so saveToFile can be called without a name.
''' </summary>
Public Class clsProjectList

    Public Property hasError As Boolean = False
    Public Property currentFileName As String = ""
    Public Property projects As New List(Of clsProject)

    Sub New()
    End Sub
    Sub New(ByVal fileName As String)
        Me.New()
        ' loadfromXMLfile can return True while a project inside failed, because in that case it
        ' only sets hasError. Checking hasError afterwards catches both cases for the log.
        If Not loadfromXMLfile(fileName) Then hasError = True
        If hasError Then
            hasError = True
            MyLog.NewError("Error reading from projects file: " & fileName)
        End If
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherClass As clsProjectList)
        Me.New()
        hasError = anotherClass.hasError
        currentFileName = anotherClass.currentFileName
        For i As Integer = 0 To anotherClass.projects.Count - 1
            ' Each project is rebuilt through clsProject's copy constructor, so the two lists hold
            ' different clsProject objects.
            projects.Add(New clsProject(anotherClass.projects(i)))
        Next i
    End Sub
    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' An empty argument falls back to the last file loaded. Saving under a new name
            ' doesn't change currentFileName.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsProjectList.saveToFile: No file name given")
                    Return False
                End If
                fileName = currentFileName
            End If

            Dim xmlWriter = New Xml.XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            ' True adds standalone="yes" to the XML declaration.
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Xml.Formatting.Indented
            xmlWriter.Indentation = 4

            ' saveAsXMLnode catches its own exceptions, so the writer is closed, and the file
            ' flushed, on both outcomes.
            Dim saved As Boolean = saveAsXMLnode(xmlWriter)

            xmlWriter.Close()

            Return saved
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectList.saveToFile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("projects")
            xmlWriter.WriteComment("The complete list of all the projects")

            ' Each project's Boolean result is not used, so this method returns True unless an
            ' exception reaches this Try.
            For i As Integer = 0 To projects.Count - 1
                projects(i).saveAsXMLnode(xmlWriter)
            Next i

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try

            Dim xmlDocument As New Xml.XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched.
            xmlDocument.XmlResolver = Nothing

            Dim myReader = System.IO.File.ReadAllText(fileName)

            xmlDocument.LoadXml(myReader)

            ' "*" selects the document's root element. A root with any other name is ignored, and
            ' the load still reports True.
            For Each node As Xml.XmlNode In xmlDocument.SelectNodes("*")
                Select Case node.Name
                    Case Is = "projects"
                        If Not loadfromXMLnode(node) Then hasError = True
                End Select
            Next node

            ' Recorded even when a project inside failed, so a later saveToFile without a name
            ' writes back to this file.
            currentFileName = fileName

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsProjectList.loadfromXMLfile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False

        End Try
    End Function
    Public Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            For Each childnode As Xml.XmlNode In node.ChildNodes
                Select Case (childnode.Name)
                    ' Comments, such as the one saveAsXMLnode writes, are skipped silently.
                    Case Is = "#comment"
                    Case Is = "project"
                        Dim newProject = New clsProject(childnode)
                        ' A project that fails to load is left out of the list but marks the whole
                        ' list with hasError.
                        If newProject.hasError Then
                            hasError = True
                        Else
                            projects.Add(newProject)
                        End If
                    Case Else
                        MyLog.NewError("clsProjectList.loadfromXMLnode: Invalid node name found:" & childnode.Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectList.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function getNewProjectCode() As Integer
        Dim newProjektCodeNum As Integer = 0
        Dim foundDouble As Boolean
        ' Counts up from 1 until no code equals PRO_ plus the number padded to three digits. With
        ' PRO_001 and PRO_003 present, 1 matches and 2 doesn't, so 2 is returned. Only the number
        ' comes back, and from 1000 on the padding adds nothing (PRO_1000).
        Do
            newProjektCodeNum += 1
            foundDouble = False
            For i As Integer = 0 To projects.Count - 1
            If projects(i).code = "PRO_" & newProjektCodeNum.ToString("000") Then
                foundDouble = True
            End If
            Next i
        Loop While foundDouble
        Return newProjektCodeNum
    End Function
End Class
