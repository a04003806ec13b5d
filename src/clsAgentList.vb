' Holds a list of clsAgent objects read from and written to an XML file whose root element is
' "agents", and answers lookups that map names and abbreviations to list positions or to other
' agent fields. Loading runs loadfromXMLfile, then loadfromXMLnode, which builds one clsAgent per
' "agent" child and then adds each agent's getAgetLastHoursPerWeek to totalhoursperweek. Saving
' runs saveToFile, which opens the writer and hands it to saveAsXMLnode, which lets each agent
' write itself. Failures are reported through MyLog.NewError and the hasError flag rather than
' thrown.
Imports System.Xml

Public Class clsAgentList
    ''' <summary>
    ''' Set when an agent node fails to load or node loading throws; callers read it after
    ''' construction, since constructors cannot return a result.
    ''' </summary>
    Public Property hasError As Boolean
    ''' <summary>
    ''' Recorded by loadfromXMLfile so that saveToFile can be called without a name and write back
    ''' to the same file.
    ''' </summary>
    Public Property currentFileName As String
    Public Property agents As List(Of clsAgent)
    ''' <summary>
    ''' Accumulated only by loadfromXMLnode; it is not recomputed when agents are added to or
    ''' removed from the list directly.
    ''' </summary>
    Public Property totalhoursperweek As Integer

    Public Sub New()
        hasError = False
        currentFileName = ""
        totalhoursperweek = 0
        agents = New List(Of clsAgent)
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New()
        ' Only logs on failure; a missing or unreadable file leaves an empty list and hasError
        ' False, because loadfromXMLfile does not set the flag when it throws.
        If Not Me.loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from agent file: " & fileName)
        End If
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherClass As clsAgentList)
        Me.New()
        Me.hasError = anotherClass.hasError
        Me.currentFileName = anotherClass.currentFileName
        ' A new clsAgent is built from each source agent, so the two lists share no clsAgent
        ' instances.
        For i As Integer = 0 To anotherClass.agents.Count - 1
            Me.agents.Add(New clsAgent(anotherClass.agents(i)))
        Next i
        Me.totalhoursperweek = anotherClass.totalhoursperweek
    End Sub

    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean

        Try
            ' An empty fileName falls back to currentFileName; with both empty nothing is written
            ' and False is returned.
            If fileName = "" Then
                ' Zu speichernden Dateinamen herausfinden 
                If Me.currentFileName = "" Then
                    MyLog.NewError("clsAgentList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = Me.currentFileName
                End If
            End If

            Dim xmlWriter As XmlTextWriter
            xmlWriter = New XmlTextWriter(fileName, System.Text.Encoding.UTF8)

            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.Indentation = 4

            Dim saved As Boolean = Me.saveAsXMLnode(xmlWriter)

            ' The result reflects only whether saveAsXMLnode succeeded.
            xmlWriter.Close()

            Return saved
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentList.saveToFile" & vbNewLine _
                           & "Parameter fileName = " & fileName & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one "agents" element with a leading comment and one child per agent in list order,
    ''' which is the shape loadfromXMLnode reads back, skipping the comment through its "#comment"
    ''' case.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("agents")
            xmlWriter.WriteComment("The complete list of all the agents")

            For i As Integer = 0 To Me.agents.Count - 1
                Me.agents(i).saveAsXMLnode(xmlWriter)
            Next i

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentList.saveAsXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim myXMLdocument As New System.Xml.XmlDocument
            ' With no resolver, external resources such as DTDs are not fetched while the text is
            ' parsed.
            myXMLdocument.XmlResolver = Nothing
            Dim strFile = System.IO.File.ReadAllText(fileName)
            myXMLdocument.LoadXml(strFile)
            Dim xnode As XmlNode
            ' SelectNodes("*") on the document yields its root element; a root with any other name
            ' is ignored, and the call still returns True with an empty list.
            For Each xnode In myXMLdocument.SelectNodes("*")
                If xnode.Name = "agents" Then
                    ' A node-level failure only sets hasError; the file load still counts as
                    ' successful, and currentFileName is still recorded.
                    If Not Me.loadfromXMLnode(xnode) Then Me.hasError = True
                End If
            Next

            Me.currentFileName = fileName

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentList.loadfromXMLfile" & vbNewLine _
                           & "Parameter fileName = " & fileName & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean

        Dim childNode As XmlNode
        Dim ag As clsAgent
        Try
            ' Comments are skipped and unknown elements are logged and skipped. An agent that
            ' reports hasError is left out of the list, and the whole list is marked as having an
            ' error.
            For Each childNode In node.ChildNodes
                Select Case childNode.Name
                    Case "#comment"
                        ' Nichts tun
                    Case "agent"
                        ' Neuer Agent
                        ag = New clsAgent(childNode)
                        If ag.hasError Then
                            Me.hasError = True
                        Else
                            Me.agents.Add(ag)
                        End If
                    Case Else
                        MyLog.NewError("clsAgentList.loadfromXMLnode: Invalid node name found:" & childNode.Name)
                End Select
            Next

            ' The sum runs over the whole list, including agents present before this call, and is
            ' added onto the current total without a reset. From a fresh constructor the total
            ' starts at 0, so agents with 40 and 20 hours give 60.
            For i As Integer = 0 To Me.agents.Count - 1
                Me.totalhoursperweek += Me.agents(i).getAgetLastHoursPerWeek
            Next i

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentList.loadfromXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Return "Total agents: " & Me.agents.Count.ToString
    End Function

    Public Function getAgentIndex(ByVal agentAbbreviation As String) As Integer
        For i As Integer = 0 To Me.agents.Count - 1
            ' Case-insensitive match against the abbreviation or either full-name form. The first
            ' matching position is returned, or -1 when none match.
            If UCase(Me.agents(i).abbreviation) = UCase(agentAbbreviation) _
                    Or UCase(Me.agents(i).getFullName) = UCase(agentAbbreviation) _
                    Or UCase(Me.agents(i).getFullName_forefirst) = UCase(agentAbbreviation) Then
                Return i
            End If
        Next i

        Return -1
    End Function

    Public Function getAgentIndexFromWildcard(ByVal agentWithWildcards As String) As Integer
        For i As Integer = 0 To Me.agents.Count - 1
            ' Built as forename, a space, then surname, so a pattern such as "* Müller" matches on
            ' the surname.
            Dim currentAgent As String = Me.agents(i).foreName & " " & Me.agents(i).name
            ' Zusätzliche Versionen mit Umlauten und Echels ausarbeiten
            Dim currentagentWithoutAccents As String = Replace(currentAgent, "ö", "oe")
            currentagentWithoutAccents = Replace(currentagentWithoutAccents, "ü", "ue")
            currentagentWithoutAccents = Replace(currentagentWithoutAccents, "ä", "ae")
            ' Like treats *, ?, # and [ ] as wildcards, and its case sensitivity follows the
            ' project's Option Compare setting. The first match wins; -1 means no agent matched.
            If currentAgent Like agentWithWildcards _
                    OrElse currentagentWithoutAccents Like agentWithWildcards Then
                Return i
            End If
        Next i

        Return -1
    End Function

    Public Function getAgentAbbrFromShortAbbr(ByVal shortAbbr As String) As String
        For i As Integer = 0 To Me.agents.Count - 1
            ' Exact, case-sensitive comparison; returns the first match's abbreviation, or an
            ' empty string when no agent has that short abbreviation.
            If Me.agents(i).abbreviationShort = shortAbbr Then
                Return Me.agents(i).abbreviation
            End If
        Next i

        Return ""
    End Function

    Public Function getAgentShortAbbrFromAbbr(ByVal abbr As String) As String
        For i As Integer = 0 To Me.agents.Count - 1
            ' Reverse of getAgentAbbrFromShortAbbr, with the same exact matching and an
            ' empty-string result when nothing matches.
            If Me.agents(i).abbreviation = abbr Then
                Return Me.agents(i).abbreviationShort
            End If
        Next i

        Return ""
    End Function

    Public Function getAgentNameForeNameFromAbbr(ByVal abbr As String) As String
        For i As Integer = 0 To Me.agents.Count - 1
            ' Case-sensitive match on the abbreviation only, returning getFullName of the first
            ' hit; unlike getAgentIndex it neither ignores case nor accepts names.
            If Me.agents(i).abbreviation = abbr _
                    Or Me.agents(i).abbreviation = abbr Then
                Return Me.agents(i).getFullName
            End If
        Next i

        Return ""
    End Function
End Class
