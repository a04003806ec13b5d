' Keeps the full list of office types, loads it from or saves it to an XML file whose root is
' officetypes, and answers lookups by office abbreviation, office name or shift display text.
' loadfromFile opens the file, hands the root to loadfromXMLnode, and that builds one
' clsOfficeType per officetype child. saveToFile goes the other way through saveAsXMLnode on the
' list and then on each office type. currentFileName is set only by a successful file load or by
' the copy constructor, and saveToFile falls back to it when no name is given. The display string
' parsers turn shift text into office and shift type pairs, using the agent's work periods to
' choose between offices that share the same displayed text.
Imports System.IO
Imports System.Xml

Public Class clsOfficeTypeList
    Public Property hasError As Boolean = False
    Public Property currentFileName As String = ""
    Public Property officetype As List(Of clsOfficeType)

    '-------------------------------------------------------------
    '--Constructors
    '-------------------------------------------------------------
    Public Sub New()
        officetype = New List(Of clsOfficeType)
    End Sub
    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Public Sub New(ByVal fileName As String)
        Me.New()
        If Not loadfromFile(fileName) Then
            MyLog.NewError("Error reading from file: " & fileName)
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' Makes a deep copy: each office type is rebuilt through its own copy constructor, so changes
    ''' to the copy leave the source list alone.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsOfficeTypeList)
        Me.New()
        hasError = anotherClass.hasError
        currentFileName = anotherClass.currentFileName
        Dim i As Integer
        For i = 0 To anotherClass.officetype.Count - 1
            officetype.Add(New clsOfficeType(anotherClass.officetype(i)))
        Next
    End Sub

    '-------------------------------------------------------------
    '--Save and load function
    '-------------------------------------------------------------
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            Dim i As Integer
            xmlWriter.WriteStartElement("officetypes")
            ' The loader skips "#comment" children, so this comment does not break reloading the
            ' saved file.
            xmlWriter.WriteComment("The complete list of all the office types")
            For i = 0 To officetype.Count - 1
                officetype(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' With no name given, currentFileName is used; if that is empty too, the error is
            ' logged and nothing is written.
            If fileName = "" Then If currentFileName = "" Then MyLog.NewError("clsOfficeTypeList.saveToFile: No file name given") : Return False Else fileName = currentFileName
            Dim writer As New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            writer.WriteStartDocument(True)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            Dim saved As Boolean = Me.saveAsXMLnode(writer)
            ' Close runs only when saving got this far, and the result of saveAsXMLnode is passed
            ' on even if it was False.
            writer.Close()
            Return saved
        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            'Child nodes
            Dim CH As XmlNode
            For Each CH In node.ChildNodes
                Select Case CH.Name
                Case "officetype"
                    Dim O As New clsOfficeType(CH)
                    ' An office type that failed to load is left out and the list is flagged, but
                    ' this function still returns True.
                    If O.hasError Then
                        hasError = True
                    Else
                        officetype.Add(O)
                    End If
                Case "#comment"
                ' Any other element name is only logged and skipped.
                Case Else : MyLog.NewError("clsOfficeTypeList.loadfromXMLnode: Invalid node name found: " & CH.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function loadfromFile(ByVal fileName As String) As Boolean
        Dim FS As FileStream = Nothing
        Try
            Dim xmlDom As XmlDocument
            xmlDom = New XmlDocument
            ' With no resolver, XmlDocument does not fetch external resources such as DTDs while
            ' loading.
            xmlDom.XmlResolver = Nothing
            FS = New FileStream(fileName, FileMode.Open, FileAccess.Read)
            xmlDom.Load(FS)
            Dim N As XmlNode
            ' Only a top-level element named officetypes is read, and its entries are added to
            ' whatever the list already holds.
            For Each N In xmlDom.ChildNodes
                If N.Name = "officetypes" Then Me.loadfromXMLnode(N)
            Next
            FS.Close()
            FS.Dispose()
            currentFileName = fileName
            Return True
        Catch ex As Exception
            If FS IsNot Nothing Then FS.Dispose()
            MyLog.NewError("Function: loadfromFile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function

    '-------------------------------------------------------------
    '--Useful functions
    '-------------------------------------------------------------
    Public Function isOfficeOperational(ByVal officeAbbr As String) As Boolean
        Dim i As Integer
        ' Matches on abbreviation only; an unknown abbreviation gives False, the same as an office
        ' that is not operational.
        For i = 0 To officetype.Count - 1
            If officetype(i).abbreviation = officeAbbr Then Return officetype(i).isOperational
        Next
        Return False
    End Function
    Public Function getOfficeTypeIndex(ByVal searchString As String) As Integer
        Dim i As Integer
        For i = 0 To officetype.Count - 1
            ' The first office whose abbreviation or name equals the search text wins; -1 means no
            ' match, which getOffice turns into Nothing.
            If officetype(i).abbreviation = searchString Or officetype(i).name = searchString Then Return i
        Next
        Return -1
    End Function
    Public Function getOffice(ByVal searchString As String) As clsOfficeType
        Dim tmpI As Integer = getOfficeTypeIndex(searchString)
        If Not tmpI = -1 Then Return officetype(tmpI)
        Return Nothing
    End Function
    Public Function getOfficeShiftDisplayString(ByVal officeAbbr As String, ByVal shiftAbbr As String) As String
        Dim tmp As clsOfficeType = getOffice(officeAbbr)
        ' An unknown office gives an empty string; otherwise the office's shift type list builds
        ' the text.
        If Not IsNothing(tmp) Then Return tmp.possibleShiftTypes.getShiftTyeDisplayString(shiftAbbr)
        Return ""
    End Function

    Public Function getOfficeShiftFromDisplayString(ByVal display As String, ByRef out_agentShifts As List(Of clsAgentShift), ByVal inagentIndex As Integer, ByVal inDate As Date) As Boolean
        Try
            ' The output list is replaced before parsing, so on an exception the caller gets the
            ' shifts parsed up to that point.
            out_agentShifts = New List(Of clsAgentShift)
            ' Entries are separated by ";", and each entry, even an empty one, adds exactly one
            ' clsAgentShift; for example "X;-;" gives three: the lookup for X, then Con with "-",
            ' then Fre with "-".
            Dim tmpA() As String = Split(display, ";")
            Dim i As Integer, i2 As Integer, i3 As Integer
            For i = 0 To tmpA.GetUpperBound(0)
                Dim tmp As clsAgentShift, worked As Boolean
                tmpA(i) = Trim(tmpA(i))
                tmp = New clsAgentShift
                ' The trainee suffix is removed before the entry is matched, so a trainee shift is
                ' matched by the same displayed text as a normal one.
                If Right(tmpA(i), 1) = mysett.generalsettings.traineeSuffix Then tmp.isTrainee = True : tmpA(i) = Left(tmpA(i), tmpA(i).Length - 1)
                worked = False
                If tmpA(i) = "" Then
                    worked = True
                    tmp.officetype = "Fre"
                    tmp.shifttype = "-"
                ElseIf tmpA(i) = "-" Then
                    'Conge shift
                    worked = True
                    tmp.officetype = "Con"
                    tmp.shifttype = "-"
                Else
                    'Actual shift
                    Dim tmpI1 As Integer = -1, tmpI2 As Integer = -1 'Just another office
                    Dim trueShift As Boolean = False, tmpI3 As Integer = -1, tmpI4 As Integer = -1 'That the office the agent is actually working in
                    ' Every office and shift type is scanned without stopping, so when several
                    ' share the displayed text, the last match in each group is the one kept.
                    For i2 = 0 To officetype.Count - 1
                        For i3 = 0 To officetype(i2).possibleShiftTypes.possibleShiftTypes.Count - 1
                            If officetype(i2).possibleShiftTypes.possibleShiftTypes(i3).displayed = tmpA(i) Then
                                ' A match counts as the agent's real shift only if the agent works
                                ' in that office on inDate.
                                trueShift = mysett.agents.agents(inagentIndex).workPeriods.isWorkingInOffice(inDate, officetype(i2).abbreviation)
                                ' For the office named "Con", only an agent who is a conge manager
                                ' can have a real shift there.
                                If officetype(i2).name = "Con" And Not mysett.agents.agents(inagentIndex).isCongeManager Then trueShift = False
                                If trueShift Then tmpI3 = i2 : tmpI4 = i3 Else tmpI1 = i2 : tmpI2 = i3
                            End If
                        Next
                    Next
                    ' A match in the agent's own office wins over any other match; with no match
                    ' at all, the raw text is kept in unknownShift.
                    If tmpI3 = -1 Then
                        If tmpI1 = -1 Then
                            worked = False
                        Else
                            worked = True
                            tmp.officetype = officetype(tmpI1).abbreviation
                            tmp.shifttype = officetype(tmpI1).possibleShiftTypes.possibleShiftTypes(tmpI2).name
                        End If
                    Else
                        worked = True
                        tmp.officetype = officetype(tmpI3).abbreviation
                        tmp.shifttype = officetype(tmpI3).possibleShiftTypes.possibleShiftTypes(tmpI4).name
                    End If
                End If

                If worked Then
                    out_agentShifts.Add(tmp)
                Else
                    tmp.unknownShift = tmpA(i)
                    out_agentShifts.Add(tmp)
                End If
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: getOfficeShiftFromDisplayString" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function

    'This function returns indices of office type and possibleShift type based on the display string. Every possibleShift has a unique displayed string
    Public Sub getOfficeShiftFromDisplayString(ByVal display As String, ByRef officeIndex As Integer, ByRef possibleshiftIndex As Integer, ByRef isTraineeShift As Boolean)
        ' Unlike the function overload, this stops at the first matching displayed text and does
        ' not trim or split by ";"; both indices stay -1 when nothing matches.
        officeIndex = -1 : possibleshiftIndex = -1
        ' isTraineeShift is only ever set to True here, so without the suffix it keeps the value
        ' the caller passed in.
        If Right(display, 1) = mysett.generalsettings.traineeSuffix Then isTraineeShift = True : display = Left(display, display.Length - 1)
        For i = 0 To officetype.Count - 1
            For i2 = 0 To officetype(i).possibleShiftTypes.possibleShiftTypes.Count - 1
                If officetype(i).possibleShiftTypes.possibleShiftTypes(i2).displayed = display Then
                    officeIndex = i : possibleshiftIndex = i2
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Public Function getFullOfficeShiftDescription(ByVal officeabbr As String, ByVal shiftAbbr As String) As String
        ' The office is found by abbreviation or name, and the shift type by its name; for example
        ' a matched office and shift give "officeName, shiftName", while a miss at either step
        ' gives "?".
        Dim i1 As Integer = getOfficeTypeIndex(officeabbr)
        If i1 = -1 Then Return "?"
        Dim i2 As Integer = officetype(i1).getPossibleShiftTypeIndex(shiftAbbr)
        If i2 = -1 Then Return "?"
        Return officetype(i1).name & ", " & officetype(i1).possibleShiftTypes.possibleShiftTypes(i2).name
    End Function

    '-------------------------------------------------------------
    '--Overwritten functions
    '-------------------------------------------------------------
    Public Overrides Function ToString() As String
        Return "Office type count: " & officetype.Count
    End Function
End Class
