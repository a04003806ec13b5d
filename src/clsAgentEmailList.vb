' Keeps a list of clsAgentEmail records and stores it as an XML file whose root element is
' agentemaillist. Loading reads the file, finds that root and turns each agentemail child into a
' record through its XmlNode constructor. Saving writes the same shape back through each record's
' saveAsXMLnode. currentFileName remembers the last file loaded or the last name given to
' saveToFile.
Option Strict On

Imports System.Xml
Imports System.IO


Public Class clsAgentEmailList
    Public Property hasError As Boolean
    Public Property currentFileName As String
    Public Property agentEmailList As List(Of clsAgentEmail)

    ''' <summary>
    ''' currentFileName starts empty, so saveToFile needs an explicit name until a load or a save
    ''' has recorded one.
    ''' </summary>
    Public Sub New()
        currentFileName = ""
        agentEmailList = New List(Of clsAgentEmail)
    End Sub

    Public Sub New(fileName As String)
        Me.New()
        ' A failure of loadfromXMLfile is only logged by this constructor.
        If loadfromXMLfile(fileName) = False Then
            MyLog.NewError("Error reading from agent email file: " & fileName)
        End If
    End Sub

    Public Sub New(node As XmlNode)
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Deep copy: each record is duplicated through the clsAgentEmail copy constructor, so editing
    ''' the new list's entries leaves the source untouched.
    ''' </summary>
    Public Sub New(anotherclass As clsAgentEmailList)
        Me.New()
        hasError = anotherclass.hasError
        currentFileName = anotherclass.currentFileName
        For ctr As Integer = 0 To anotherclass.agentEmailList.Count - 1
            agentEmailList.Add(New clsAgentEmail(anotherclass.agentEmailList(ctr)))
        Next
    End Sub

    ''' <summary>
    ''' An empty fileName falls back to currentFileName; a given name replaces currentFileName
    ''' before writing starts, so it is kept even if the write then fails.
    ''' </summary>
    Public Function saveToFile(Optional fileName As String = "") As Boolean
        'Saves the file as the specified file name
        Try
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsAgentEmailList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            Else
                'we will set the current file name to the one given
                currentFileName = fileName
            End If

            Dim xmlWriter As New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            ' Writes the XML declaration with standalone="yes"; the indented output uses four
            ' spaces per level.
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.Indentation = 4

            'Write the contents here
            Dim saved As Boolean = saveAsXMLnode(xmlWriter)

            xmlWriter.Close()
            Return saved
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentEmailList.saveToFile" & vbCrLf & "Parameter fileName = " & fileName & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes an agentemaillist element holding one agentemail child per record in list order; an
    ''' empty list yields an empty element.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("agentemaillist")
            For ctr As Integer = 0 To agentEmailList.Count - 1
                agentEmailList(ctr).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentEmailList.saveAsXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLfile(fileName As String) As Boolean
        Try
            Dim xmlDoc As New XmlDocument
            ' With no resolver set, external resources such as DTDs referenced by the file are not
            ' fetched.
            xmlDoc.XmlResolver = Nothing
            Dim xmlString As String = File.ReadAllText(fileName)
            xmlDoc.LoadXml(xmlString)
            'Now we search for <agentemaillist> node
            For Each level1node As XmlNode In xmlDoc.SelectNodes("*")
                Select Case level1node.Name
                    Case "agentemaillist"
                        If Not loadfromXMLnode(level1node) Then hasError = True 'use the general function to read from node
                    Case Else
                        'Ignore
                End Select
            Next
            ' Reached only when no exception was thrown, so a file that cannot be read or parsed
            ' never becomes the current file name.
            currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentEmailList.loadfromXMLfile" & vbCrLf & "Parameter fileName = " & fileName & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True even when some records failed; those are skipped and reported through hasError.
    ''' Whitespace from the indented layout does not reach the Select because LoadXml discards it by
    ''' default, so only comments, agentemail elements and unexpected names appear here.
    ''' </summary>
    Public Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For Each onenode As XmlNode In node.ChildNodes
                Select Case onenode.Name
                    Case "#comment"
                        'Ignore
                    Case "agentemail"
                        Dim newAgentEmail As New clsAgentEmail(onenode)
                        If newAgentEmail.hasError = True Then
                            'There is nothing to add
                            hasError = True
                        Else
                            agentEmailList.Add(newAgentEmail)
                        End If
                    Case Else
                        MyLog.NewError("clsAgentEmailList.loadfromXMLnode: Invalid node name found:" & onenode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentEmailList.loadfromXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Dim result As String = ""
        result &= "hasError = " & CStr(hasError) & "; "
        result &= "List agentEmailList: " & CStr(agentEmailList.Count) & "; "
        Return result
    End Function

End Class
