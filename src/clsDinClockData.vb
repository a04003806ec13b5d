' Holds a list of clock entries, each a clsDinClockDataLine tagged with an agent abbreviation and
' a date, and fills it from an XML file (plain, or read through crypter when a key is given), from
' an XML node, or from exported text lines. Text import finds each agent block by a marker line,
' turns the name on the line above into a wildcard pattern and resolves it through mysett.agents
' before parsing the block's date lines. Other members group entries by agent, move clock times
' across midnight for night shifts and look entries up by agent and day. Saving reuses
' currentFileName when no name is given, and createAgentDinClockList writes per-agent files into
' that file's folder.
Option Strict On
Imports System.Xml
Imports System.Text


Public Class clsDinClockData
    ''' <summary>
    ''' Shift codes matched against whole lines by loadFromPdfLines; a line counts only if it equals
    ''' one of these exactly.
    ''' </summary>
    Dim validShiftTypes() As String = {"CEMPL", "WE", "MAL", "C", "J", "N", "OFF", "TT", "VOY", "VOYD", "RP", "FERIE", "CFAM", "SEM/", "S", "FORM", "EXTRA", "S", "RE"}
    Property hasError As Boolean
    Property currentFileName As String
    Property dinAgentShift As List(Of clsDinClockDataLine)
    ''' <summary>
    ''' Text import appends unknown-user notes here with no separator between them.
    ''' </summary>
    Property comments As String = ""

    Sub New()
        dinAgentShift = New List(Of clsDinClockDataLine)
    End Sub

    ''' <summary>
    ''' Unknown attributes and child nodes are only logged, so hasError is set only when
    ''' loadfromXMLnode throws.
    ''' </summary>
    Sub New(node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(fileName As String)
        Me.New()
        ' loadFromXmlFile may already have set hasError from the inner node load while still
        ' returning True.
        If Not loadFromXmlFile(fileName) Then
            MyLog.NewError("Error reading from settings file: " & fileName)
            hasError = True
        End If
    End Sub
    Sub New(fileName As String, key As Byte())
        Me.New()
        hasError = Not loadFromXmlFile(fileName, key)
        If hasError Then
            MyLog.NewError("Error reading from settings file: " & fileName)
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' Text import writes no log entry on failure; the caller must check hasError.
    ''' </summary>
    Sub New(dataLines() As String)
        Me.New()
        hasError = Not loadFromTxtLines(dataLines)
    End Sub
    ''' <summary>
    ''' Deep copy: every line is rebuilt through the clsDinClockDataLine copy constructor, so
    ''' editing the copy leaves the source intact; comments is not copied.
    ''' </summary>
    Sub New(anotherclass As clsDinClockData)
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.currentFileName = anotherclass.currentFileName
        For RowInd As Integer = 0 To anotherclass.dinAgentShift.Count - 1
            Me.dinAgentShift.Add(New clsDinClockDataLine(anotherclass.dinAgentShift(RowInd)))
        Next
    End Sub

    ''' <summary>
    ''' Groups entries by agent abbreviation in ascending order while keeping each agent's original
    ''' relative order, e.g. B(1st), A(1st), B(2nd) becomes A(1st), B(1st), B(2nd). The list is
    ''' replaced by copies, so outside references to the old line objects no longer point into it.
    ''' </summary>
    Sub sortData()
        Dim tmpDinAgentShift As New List(Of clsDinClockDataLine)
        Dim tmpAgentAbbr As New List(Of String)
        For i As Integer = 0 To dinAgentShift.Count - 1
            If Not tmpAgentAbbr.Contains(dinAgentShift(i).agentAbbr) Then
                tmpAgentAbbr.Add(dinAgentShift(i).agentAbbr)
            End If
        Next
        tmpAgentAbbr.Sort()
        For a As Integer = 0 To tmpAgentAbbr.Count - 1
            For i As Integer = 0 To dinAgentShift.Count - 1
                If dinAgentShift(i).agentAbbr = tmpAgentAbbr(a) Then
                    tmpDinAgentShift.Add(New clsDinClockDataLine(dinAgentShift(i)))
                End If
            Next
        Next
        dinAgentShift = New List(Of clsDinClockDataLine)(tmpDinAgentShift)
    End Sub

    Sub correctNightShifts()
        ' The range comes from the first and last list entries, so it spans every date only when
        ' the list is in date order.
        Dim fromDate As DateTime = dinAgentShift(0).entryDate
        Dim toDate As DateTime = dinAgentShift(dinAgentShift.Count - 1).entryDate
        Dim nightShiftList As List(Of clsAgentShift) = getAgentNightShifts(fromDate, toDate, "*")
        For nextInd As Integer = 0 To nightShiftList.Count - 1
            ' x1 is the entry for the night shift's own day and x2 the entry for the following
            ' day; either is -1 when missing.
            Dim x1 As Integer = getDailyDinClockEntry(nightShiftList(nextInd).agentAbbr, nightShiftList(nextInd).shiftDate)
            Dim x2 As Integer = getDailyDinClockEntry(nightShiftList(nextInd).agentAbbr, nightShiftList(nextInd).shiftDate.AddDays(1))
            If x1 = -1 Then
                'do nothing
            ElseIf dinAgentShift(x1).times.Count = 2 Then
                If dinAgentShift(x1).times(0) <= dinAgentShift(x1).times(1) Then
                    'do nothing
                End If
            ElseIf (dinAgentShift(x1).times.Count Mod 2 = 1) AndAlso x2 <> -1 Then
                If dinAgentShift(x2).times.Count > 0 Then
                    dinAgentShift(x1).times.Add(dinAgentShift(x2).times(0))
                    dinAgentShift(x2).times.RemoveAt(0)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends lines from dcd that have no isSameAs match here, or every line when overwrite is
    ''' True; with overwrite, duplicates are appended next to the existing ones, not replacing them.
    ''' The line objects themselves are added, so both instances share them. Returns the number
    ''' added and lists each skipped agent and date in logText.
    ''' </summary>
    Function importDinClockData(dcd As clsDinClockData, ByRef logText As String, Optional overwrite As Boolean = False) As Integer
        logText = ""
        Dim skipAdd As Boolean
        Dim count As Integer
        For i As Integer = 0 To dcd.dinAgentShift.Count - 1
            skipAdd = False
            If Not Me.isAlreadyInList(dcd.dinAgentShift(i)) Then
                skipAdd = True
            ElseIf overwrite Then
                skipAdd = True
            End If
            If skipAdd Then
                Me.dinAgentShift.Add(dcd.dinAgentShift(i))
                count += 1
            Else
                logText &= "Already in list: " & dcd.dinAgentShift(i).agentAbbr & "; " & dcd.dinAgentShift(i).entryDate.ToString("dd.MM.yyyy") & vbNewLine
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Linear search by isSameAs; returns the first match or -1.
    ''' </summary>
    Private Function getDinClockDataLineIndex(dl As clsDinClockDataLine) As Integer
        For i As Integer = 0 To Me.dinAgentShift.Count - 1
            If Me.dinAgentShift(i).isSameAs(dl) Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Appends only when no equal line exists yet.
    ''' </summary>
    Private Sub addDinClockDataLine(dataLine As clsDinClockDataLine)
        If getDinClockDataLineIndex(dataLine) = -1 Then
            Me.dinAgentShift.Add(dataLine)
        End If
    End Sub
    ''' <summary>
    ''' Appends every line with no duplicate check.
    ''' </summary>
    Private Sub addDinClockDataLines(dataLines As List(Of clsDinClockDataLine))
        For i As Integer = 0 To dataLines.Count - 1
            Me.dinAgentShift.Add(dataLines(i))
        Next
    End Sub
    ''' <summary>
    ''' Masks every letter but the first of the first two words, e.g. "Anna Smith" gives "A???
    ''' S????". A name with no inner space gives "???".
    ''' </summary>
    Private Function getWildCardsToUsername(userName As String) As String
        Dim tmpUsername As String = ""
        userName = Trim(userName)
        If Not userName Like "* *" Then
            Return "???"
        End If
        Dim subStr() As String = Split(userName, " ")
        tmpUsername &= Mid(subStr(0), 1, 1)
        For i = 2 To Len(subStr(0))
            tmpUsername &= "?"
        Next
        tmpUsername &= " "
        tmpUsername &= Mid(subStr(1), 1, 1)
        For i = 2 To Len(subStr(1))
            tmpUsername &= "?"
        Next
        Return tmpUsername
    End Function
    Private Function loadFromTxtLines(dataLines() As String) As Boolean
        Try
            Dim index As Integer = 0
            Do
                ' Skips forward to the next line containing the tab-separated block marker; the
                ' agent name is on the line just before it.
                Do While index <= dataLines.Count - 1 AndAlso Not (dataLines(index) Like "*Pointages" & vbTab & "a Prest*")
                    index += 1
                Loop
                If index <= dataLines.Count - 1 Then
                    Dim currAgentAbr As Integer
                    Dim agentDinClock As New List(Of clsDinClockDataLine)
                    Dim username As String = dataLines(index - 1)
                    Dim wildcardUsername As String = getWildCardsToUsername(username)
                    currAgentAbr = mysett.agents.getAgentIndexFromWildcard(wildcardUsername)
                    ' An unknown agent's block is skipped by moving past the marker, and the outer
                    ' loop searches for the next marker.
                    If currAgentAbr = -1 Then
                        Me.comments &= "Unknown user found: " & username
                        index += 1
                        Continue Do
                    End If
                    ' Collects lines until the "Total période:" line that closes the agent's
                    ' block.
                    Do Until dataLines(index) Like "Total période:*"
                        If dataLines(index) Like "*##/##/####*" Then
                            ' One record spans three lines: the dated line and the two after it
                            ' are joined and split on tabs. The index then moves 2 further, plus
                            ' the 1 below, past all three.
                            Dim currentLine As String = dataLines(index) & dataLines(index + 1) & dataLines(index + 2)
                            Dim dataArr() As String = Split(currentLine, vbTab)
                            Dim dcdl As New clsDinClockDataLine(dataArr)
                            Dim indec As Integer = mysett.agents.getAgentIndex(username)
                            dcdl.agentAbbr = mysett.agents.agents(currAgentAbr).abbreviation
                            ' Records whose fields fail to parse are dropped without notice.
                            If Not dcdl.hasError Then
                                agentDinClock.Add(dcdl)
                            End If
                            index += 2
                        End If
                        index += 1
                    Loop
                    'index does at this point point on line:
                    'Total période
                    addDinClockDataLines(agentDinClock)
                End If
            Loop While index <= dataLines.Count - 1

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Uses the same marker logic without the tab, decodes the name with decodeName, and tags every
    ''' line with "???" instead of skipping it when the agent is unknown.
    ''' </summary>
    Private Function loadFromPdfLines(dataLines() As String) As Boolean
        Try
            Dim index As Integer = 0
            Do
                Do While index <= dataLines.Count - 1 AndAlso Not (dataLines(index) Like "Pointages a Prest*")
                    index += 1
                Loop
                If index <= dataLines.Count - 1 Then
                    Dim agentAbbr As String
                    Dim currAgentAbr As Integer
                    Dim agentDinClock As New List(Of clsDinClockDataLine)
                    Dim username As String = dataLines(index - 1)
                    Dim wildcardUsername As String = decodeName(username)
                    currAgentAbr = mysett.agents.getAgentIndexFromWildcard(wildcardUsername)
                    If currAgentAbr = -1 Then
                        agentAbbr = "???"
                    Else
                        agentAbbr = mysett.agents.agents(currAgentAbr).abbreviation
                    End If
                    Dim dateList As New List(Of DateTime)
                    Dim additionalInfoList As New List(Of String)
                    ' Every line after the marker is parsed as an entry until one fails to parse;
                    ' that line stops the loop.
                    Do
                        index += 1
                        Dim tmpDinClockDataLine As New clsDinClockDataLine(dataLines(index))
                        If tmpDinClockDataLine.hasError Then
                            Exit Do
                        End If
                        dateList.Add(tmpDinClockDataLine.entryDate)
                        agentDinClock.Add(tmpDinClockDataLine)
                    Loop
                    Dim dateListComplete As Boolean = (dataLines(index) Like "Total période:*")
                    ' Skips to the first line that is exactly a shift code, then gathers such
                    ' codes until the "Pointages & compteurs" line.
                    Do Until validShiftTypes.Contains(dataLines(index))
                        index += 1
                    Loop
                    Do
                        If validShiftTypes.Contains(dataLines(index)) Then
                            additionalInfoList.Add(dataLines(index))
                        End If
                        index += 1
                    Loop Until dataLines(index) Like "Pointages & compteurs*"
                    For i As Integer = 0 To agentDinClock.Count - 1
                        agentDinClock(i).agentAbbr = agentAbbr
                    Next
                    ' Added as a block without duplicate checks.
                    Me.dinAgentShift.AddRange(agentDinClock)
                End If
            Loop While index <= dataLines.Count - 1

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For attrInd As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(attrInd).Name
                    ' currentfilename is the only accepted attribute; loadFromXmlFile later
                    ' overwrites this value with the file's own path.
                    Case "currentfilename" : currentFileName = node.Attributes(attrInd).InnerText
                    Case Else : MyLog.NewError("clsDinClockData.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(attrInd).Name)
                End Select
            Next
            For Each cnode As XmlNode In node.ChildNodes
                Select Case cnode.Name
                    Case "dinclockdataline"
                        Dim tmpClass As New clsDinClockDataLine(cnode)
                        ' Child lines that fail to parse are dropped, not treated as an error of
                        ' the whole node.
                        If Not tmpClass.hasError Then
                            Me.dinAgentShift.Add(tmpClass)
                        End If
                    Case Else : MyLog.NewError("clsDinClockData.loadfromXMLnode: Invalid child node name found:" & cnode.Name)
                End Select

            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDinClockData.loadfromXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes one dinclockdata element holding every line in list order and no attributes, so
    ''' currentFileName is not saved.
    ''' </summary>
    Function saveAsXMLnode(xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("dinclockdata")
            For i As Integer = 0 To Me.dinAgentShift.Count - 1
                Me.dinAgentShift(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDinClockData.savetoXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function loadFromXmlFile(Optional fileName As String = "", Optional key As Byte() = Nothing) As Boolean
        Try
            If IsNothing(key) Then
                Dim xDoc As New XmlDocument
                ' With no resolver set, external references in the file are not fetched.
                xDoc.XmlResolver = Nothing
                Dim fileText As String = IO.File.ReadAllText(fileName)
                xDoc.LoadXml(fileText)
                ' Only top-level elements named dinclockdata are read; a file with another root
                ' loads nothing and still returns True.
                For Each cnode As XmlNode In xDoc.SelectNodes("*")
                    Select Case cnode.Name
                        Case "dinclockdata" : hasError = Not loadfromXMLnode(cnode)
                        Case Else
                    End Select
                Next
            Else
                Dim xDoc As XmlDocument = crypter.readXMLfile(fileName, key)

                For Each cnode As XmlNode In xDoc.SelectNodes("*")
                    Select Case cnode.Name
                        Case "dinclockdata" : hasError = Not loadfromXMLnode(cnode)
                        Case Else
                    End Select
                Next
            End If
            ' Set only after a successful read, so a failed load keeps the previous name.
            Me.currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDinClockData.loadFromXmlFile" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function saveToXmlFile(Optional fileName As String = "", Optional key As Byte() = Nothing) As Boolean
        Try
            ' An empty name falls back to currentFileName; saving never updates currentFileName.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsDinClockData.saveToXmlFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If
            If IsNothing(key) Then
                Dim xmlWriter As New XmlTextWriter(fileName, Encoding.UTF8)
                xmlWriter.WriteStartDocument(True)
                xmlWriter.Formatting = Formatting.Indented
                xmlWriter.Indentation = 4
                saveAsXMLnode(xmlWriter)
                xmlWriter.Close()
                Return True
            Else
                Dim memStream As New IO.MemoryStream()
                Dim xmlWriterM As XmlTextWriter
                ' Create a new text writer using the output stream.
                Dim enc As New System.Text.UTF8Encoding(False)
                xmlWriterM = New XmlTextWriter(memStream, enc)
                crypter.saveXMLfile_start(memStream, xmlWriterM)
                saveAsXMLnode(xmlWriterM)
                crypter.saveXMLfile_end(memStream, xmlWriterM, fileName, key)
                Return True
            End If
        Catch ex As Exception
            MyLog.NewError("Function: clsDinClockData.saveToXmlFile" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On day 1 of a month the current pw is returned as is; otherwise it is the change from the
    ''' previous day, e.g. 120 today and 100 yesterday give 20, and 0 when there is no entry for
    ''' yesterday.
    ''' </summary>
    Function getPWdifference(agentAbbr As String, inDate As DateTime) As Integer
        Dim prevClock As Integer = getDailyDinClockEntry(agentAbbr, inDate.AddDays(-1))
        Dim currClock As Integer = getDailyDinClockEntry(agentAbbr, inDate)
        If inDate.Day = 1 Then
            Return dinAgentShift(currClock).pw
        ElseIf prevClock <> -1 Then
            Return dinAgentShift(currClock).pw - dinAgentShift(prevClock).pw
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the index of the first entry for the agent whose date part equals inDate's date
    ''' part, or -1; the time of day is ignored.
    ''' </summary>
    Function getDailyDinClockEntry(agentAbbr As String, inDate As DateTime) As Integer
        For i As Integer = 0 To Me.dinAgentShift.Count - 1
            With Me.dinAgentShift(i)
                If .agentAbbr = agentAbbr And .entryDate.Date = inDate.Date Then
                    Return i
                End If
            End With
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Copies the agent's lines into a new instance and saves it as
    ''' DinClock_&lt;abbreviation&gt;.xml in the folder of currentFileName, encrypted with dinKey
    ''' when encryptData is set. The file is rewritten after each copied line, so it ends up with
    ''' the full list.
    ''' </summary>
    Function createAgentDinClockList(queryAgentAbbr As String) As clsDinClockData
        Dim retClass As New clsDinClockData
        For i As Integer = 0 To Me.dinAgentShift.Count - 1
            If Me.dinAgentShift(i).agentAbbr = queryAgentAbbr Then
                retClass.dinAgentShift.Add(New clsDinClockDataLine(Me.dinAgentShift(i)))

                Dim dinFilePath As String = IO.Path.GetDirectoryName(Me.currentFileName)
                Dim dinFileName As String = "DinClock_" & queryAgentAbbr & ".xml"
                If encryptData Then
                    retClass.saveToXmlFile(dinFilePath & "\" & dinFileName, dinKey)
                Else
                    retClass.saveToXmlFile(dinFilePath & "\" & dinFileName)
                End If
            End If
        Next
        Return retClass
    End Function
    
    ''' <summary>
    ''' Month and four-digit year of the last list entry, or of the current date when the list is
    ''' empty; depends on list order like correctNightShifts.
    ''' </summary>
    Function getLatestMonthString() As String
        If dinAgentShift.Count = 0 Then
            Return DateTime.Now.ToString("MM.yyyy")
        Else
            Return dinAgentShift(dinAgentShift.Count - 1).entryDate.ToString("MM.yyyy")
        End If
    End Function
    
    Function isAlreadyInList(dcdl As clsDinClockDataLine) As Boolean
        For prevRowInd As Integer = 0 To dinAgentShift.Count - 1
            If dcdl.isSameAs(dinAgentShift(prevRowInd)) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Equal only when line counts match, lines match pairwise in the same order, and file names
    ''' match; sorting one side alone can make equal data compare unequal.
    ''' </summary>
    Overloads Function isSameAs(anotherclass As clsDinClockData) As Boolean
        If Not dinAgentShift.Count = anotherclass.dinAgentShift.Count Then Return False
        For i As Integer = 0 To dinAgentShift.Count - 1
            If Not dinAgentShift(i).isSameAs(anotherclass.dinAgentShift(i)) Then
                Return False
            End If
        Next
        If Not Me.currentFileName = anotherclass.currentFileName Then Return False
        'note: do NOT check haserror
        Return True
    End Function

    ''' <summary>
    ''' Each '?' becomes '_' and each "__" pair then becomes one '?', so "A??b" becomes "A?b" and
    ''' "A???b" becomes "A?_b".
    ''' </summary>
    Private Function decodeName(inName As String) As String
        Dim tmpString As String = ""
        For i As Integer = 0 To inName.Length - 1
            If Asc(inName(i)) = 63 Then
                tmpString &= "_"
            Else
                tmpString &= inName(i)
            End If
        Next
        tmpString = Replace(tmpString, "__", "?")
        Return tmpString
    End Function

    ''' <summary>
    ''' Short summary with the entry count and file name, not the entries.
    ''' </summary>
    Overrides Function ToString() As String
        Dim retStr As String = ""
        retStr &= "List dinAgentShift: " & Me.dinAgentShift.Count & "; "
        retStr &= "currentFileName = " & Me.currentFileName & "; "
        Return retStr

    End Function
End Class
