' Holds three XML-backed data sets: a list of special occurrences, each agent's soldes grouped per
' agent, and named holiday periods. Each class loads itself from an XmlNode through a constructor
' that calls loadfromXMLnode and sets hasError when that call fails. Each class writes itself back
' with saveAsXMLnode onto a shared XmlTextWriter, with parents wrapping their children in the
' element shape the readers expect. Copy constructors build new child objects instead of reusing
' the source's. Only the special occurrence list reads and writes a whole file through crypter,
' and it keeps the file name so a later saveToFile with no argument writes back to the same place.
Imports System.Xml

''' <summary>
''' Ordered collection of special occurrences, each with a period and an agent list, used to find
''' which agents are covered on a given day and to detect overlapping assignments.
''' </summary>
Public Class clsSpecialOccurrenceList
    ''' <summary>
    ''' Set when the file, the node or any child occurrence fails to load; a failing child does not
    ''' stop its siblings from loading.
    ''' </summary>
    Public Property hasError As Boolean
    Public Property specialOccurrences As List(Of clsSpecialOccurrence)
    Public Property currentFileName As String

#Region "Initialisation"
    Public Sub New()
        specialOccurrences = New List(Of clsSpecialOccurrence)
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New()

        ' loadfromXMLfile can return True while a child occurrence has already set hasError, so
        ' the OrElse keeps that flag instead of overwriting it with the return value.
        Me.hasError = Not loadfromXMLfile(fileName) OrElse Me.hasError
        If Me.hasError Then
            MyLog.NewError("Error reading from special occurrences file: " & fileName)
        Else
            currentFileName = fileName
            ' Sorting by start date happens only on this path; lists built from a node or copied
            ' keep their source order.
            Call orderSpecialOccurrences()
        End If
    End Sub

    ''' <summary>
    ''' Failures of single occurrences are already recorded in hasError by loadfromXMLnode; this
    ''' branch only adds the case where walking the node threw.
    ''' </summary>
    Public Sub New(ByVal node As XmlNode)
        Me.New()

        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Each occurrence is cloned through its copy constructor, so editing the copy leaves the
    ''' source list untouched; the file name is kept so saveToFile with no argument targets the same
    ''' file.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsSpecialOccurrenceList)
        Me.New()

        hasError = anotherclass.hasError
        For index As Integer = 0 To anotherclass.specialOccurrences.Count - 1
            specialOccurrences.Add(New clsSpecialOccurrence(anotherclass.specialOccurrences(index)))
        Next

        Me.currentFileName = anotherclass.currentFileName
    End Sub
#End Region

    ''' <summary>
    ''' Hands each top-level specialoccurrences element to loadfromXMLnode and ignores other names.
    ''' Returns False only when an exception escapes, for example when the read fails; a failing
    ''' child only sets hasError. Occurrences are appended, so calling this on a filled list adds to
    ''' what is already there.
    ''' </summary>
    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim myXMLdoc As XmlDocument = crypter.readXMLfile(fileName)

            ' On an XmlDocument the "*" query matches only the root element, so the file must have
            ' specialoccurrences as its root for anything to load.
            For Each myCategory As XmlNode In myXMLdoc.SelectNodes("*")
                Select Case myCategory.Name
                    Case "specialoccurrences"
                        If Not loadfromXMLnode(myCategory) Then
                            Me.hasError = True
                        End If
                End Select
            Next

            ' Set whenever the read does not throw, so the name is kept even when a child
            ' occurrence set hasError.
            currentFileName = fileName

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSpecialOccurrenceList.loadfromXMLfile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one specialoccurrences element wrapping every occurrence in list order, the root name
    ''' loadfromXMLfile looks for.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("specialoccurrences")

            For index As Integer = 0 To specialOccurrences.Count - 1
                Call specialOccurrences(index).saveAsXMLnode(xmlWriter)
            Next

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSpecialOccurrenceList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends each specialoccurrence child as a new object. Comments are skipped silently; other
    ''' element names are logged but do not set hasError. An occurrence whose own load failed is
    ''' left out and sets hasError, while its siblings still load. Returns False only when an
    ''' exception escapes the loop.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Dim case_temp As String = ""
        Dim newSO As clsSpecialOccurrence

        Try
            For Each xmlcurrentnode As XmlNode In node.ChildNodes
                case_temp = xmlcurrentnode.Name
                Select Case case_temp
                    Case "#comment"
                    Case "specialoccurrence"
                        newSO = New clsSpecialOccurrence(xmlcurrentnode)
                        If newSO.hasError Then
                            hasError = True
                        Else
                            specialOccurrences.Add(newSO)
                        End If
                    Case Else
                        MyLog.NewError("clsSpecialOccurrenceList.loadfromXMLnode: Invalid node name found:" & xmlcurrentnode.Name)
                End Select
            Next xmlcurrentnode

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty argument falls back to currentFileName; if both are empty nothing is written and
    ''' False is returned. Saving under another name does not change currentFileName.
    ''' </summary>
    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsSpecialOccurrenceList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If

            Dim xmlMemStream As New System.IO.MemoryStream
            ' UTF8Encoding(False) writes no byte order mark; the document is built in memory and
            ' crypter brackets the write, so the order start, saveAsXMLnode, end must be kept.
            Dim utfEncoder As New System.Text.UTF8Encoding(False)
            Dim xmlWriter As New XmlTextWriter(xmlMemStream, utfEncoder)
            crypter.saveXMLfile_start(xmlMemStream, xmlWriter)

            Call saveAsXMLnode(xmlWriter)

            crypter.saveXMLfile_end(xmlMemStream, xmlWriter, fileName)

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSpecialOccurrenceList.saveToFile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first occurrence with that exact name, or -1 when none matches,
    ''' including on an empty list.
    ''' </summary>
    Public Function getSpecialOccurrenceIndex(queryName As String) As Integer
        For index As Integer = 0 To specialOccurrences.Count - 1
            If specialOccurrences(index).name = queryName Then
                Return index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the first occurrence for which isdayInPeriod accepts queryDay against its start and
    ''' end dates and whose agent list holds userAbbr, or -1. After a file load the list is sorted,
    ''' so this is the earliest-starting match.
    ''' </summary>
    Public Function getAgentSpecialOccurrenceIndex(userAbbr As String, queryDay As Date) As Integer
        For index As Integer = 0 To specialOccurrences.Count - 1
            If isdayInPeriod(queryDay, specialOccurrences(index).startDate, specialOccurrences(index).endDate) Then
                If specialOccurrences(index).agentList.Contains(userAbbr) Then
                    Return index
                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Same name test as getSpecialOccurrenceIndex, reporting only whether a match exists.
    ''' </summary>
    Public Function soNameExists(querySoName As String) As Boolean
        For index As Integer = 0 To specialOccurrences.Count - 1
            If specialOccurrences(index).name = querySoName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' For each stored occurrence whose period doPeriodsInterfere reports as overlapping querySo,
    ''' every agent found in both agent lists adds a full name to interAgent. interAgent is replaced
    ''' by a new list on each call. An agent shared with several overlapping occurrences is added
    ''' once per occurrence. Returns the index of the last conflicting occurrence, or -1 when there
    ''' is none.
    ''' </summary>
    Public Function doesSOInterfere(ByRef querySo As clsSpecialOccurrence, ByRef interAgent As List(Of String)) As Integer
        interAgent = New List(Of String)
        Dim foundIndex As Integer = -1

        For soIndex As Integer = 0 To specialOccurrences.Count - 1
            If doPeriodsInterfere(querySo.startDate, querySo.endDate, specialOccurrences(soIndex).startDate, specialOccurrences(soIndex).endDate) Then
                For agentIndex As Integer = 0 To querySo.agentList.Count - 1
                    If specialOccurrences(soIndex).agentList.Contains(querySo.agentList(agentIndex)) Then
                        ' The abbreviation must exist in mysett.agents, because the returned index
                        ' is used directly to read the full name.
                        Dim agentPostingIndex As Integer = mysett.agents.getAgentIndex(querySo.agentList(agentIndex))

                        interAgent.Add(mysett.agents.agents(agentPostingIndex).getFullName)
                        foundIndex = soIndex
                    End If
                Next agentIndex
            End If
        Next soIndex

        Return foundIndex
    End Function

    ''' <summary>
    ''' Selection sort by ascending startDate: each pass finds the earliest remaining start and
    ''' swaps it into place. For start days 5, 1, 3, pass 0 picks index 1 giving 1, 5, 3, and pass 1
    ''' picks index 2 giving 1, 3, 5. The displaced entry is stored as a copy, while the moved-in
    ''' entry keeps its identity.
    ''' </summary>
    Private Sub orderSpecialOccurrences()
        Dim tempindex As Integer = 0
        Dim tempSO As clsSpecialOccurrence

        For index As Integer = 0 To specialOccurrences.Count - 1
            tempindex = index
            For indexcompare As Integer = index + 1 To specialOccurrences.Count - 1
                If System.DateTime.Compare(specialOccurrences(indexcompare).startDate, specialOccurrences(tempindex).startDate) < 0 Then
                    tempindex = indexcompare
                End If
            Next indexcompare
            If tempindex <> index Then
                tempSO = New clsSpecialOccurrence(specialOccurrences(index))
                specialOccurrences(index) = specialOccurrences(tempindex)
                specialOccurrences(tempindex) = tempSO
            End If
        Next index
    End Sub

    Public Overrides Function ToString() As String
        Dim myNSE As String = ""
        myNSE = myNSE & "hasError = " & hasError & "; "
        myNSE = myNSE & "List specialOccurrences:" & specialOccurrences.Count & "; "

        Return myNSE
    End Function
End Class

''' <summary>
''' Solde details for one agent, identified by agentAbbr; when built from XML it holds at most one
''' detail per type.
''' </summary>
Public Class clsUserSoldes
    Public Property hasError As Boolean
    Public Property agentAbbr As String
    Public Property soldes As List(Of clsSoldeDetail)


    Public Sub New()
        _hasError = False
        _agentAbbr = ""
        Dim mysolde As New clsSoldeDetail
        soldes = New List(Of clsSoldeDetail)
    End Sub

    Public Sub New(ByVal newAgentAbbr As String)
        Me.New()
        agentAbbr = newAgentAbbr
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Deep copy used by clsUserSoldesList. With shiftValues each copied detail moves newAmount
    ''' into oldAmount and resets newAmount, so old 3 and new 12 become old 12 and new 0; the source
    ''' object is not changed.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsUserSoldes, Optional ByVal shiftValues As Boolean = False, Optional ByVal shiftYear As Boolean = False)
        Me.New()
        hasError = anotherClass.hasError
        agentAbbr = anotherClass.agentAbbr
        For index As Integer = 0 To anotherClass.soldes.Count - 1
            soldes.Add(New clsSoldeDetail(anotherClass.soldes(index), False))
        Next

        If shiftValues Then
            For index As Integer = 0 To soldes.Count - 1
                soldes(index).oldAmount = soldes(index).newAmount
                soldes(index).newAmount = 0
            Next
        End If

        Dim currentSoldeIndex As Integer = -1
        Dim newSoldeIndex As Integer = -1
        For index As Integer = 0 To anotherClass.soldes.Count - 1
            If anotherClass.soldes(index).type = clsSoldeDetail.SoldeType.SoldeType_Conge Then
                currentSoldeIndex = index
            End If
        Next


        If currentSoldeIndex <> -1 And newSoldeIndex <> -1 Then
            If shiftYear Then
                soldes(newSoldeIndex) = New clsSoldeDetail(anotherClass.soldes(currentSoldeIndex), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the agent from the name attribute and adds each soldedetail child. A detail is skipped
    ''' when it failed to load or when one of the same type is already present, so the first of each
    ''' type in the XML wins. Unknown attributes and child names are only logged, and failing
    ''' details do not set hasError. Returns False only on an exception.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "name"
                        agentAbbr = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsUserSoldes.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            For Each xmlcurrentnode As XmlNode In node.ChildNodes
                Select Case xmlcurrentnode.Name
                    Case "soldedetail"
                        Dim newsolde As New clsSoldeDetail(xmlcurrentnode)
                        Dim alredyinlist As Boolean = False
                        For index As Integer = 0 To soldes.Count - 1
                            If soldes(index).type = newsolde.type Then
                                alredyinlist = True
                            End If
                        Next
                        If Not newsolde.hasError And Not alredyinlist Then
                            soldes.Add(newsolde)
                        End If
                    Case Else
                        MyLog.NewError("clsUserSoldes.loadfromXMLnode: Invalid node name found:" & xmlcurrentnode.Name)
                End Select
            Next xmlcurrentnode

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsUserSoldes.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a usersoldes element with the agent in its name attribute, the shape loadfromXMLnode
    ''' reads back.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("usersoldes")
            xmlWriter.WriteAttributeString("name", agentAbbr)
            For index As Integer = 0 To soldes.Count - 1
                Call soldes(index).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the requested amount from the first detail of that type, or 0 when the agent has
    ''' none, so a missing detail and a zero amount look the same to callers.
    ''' </summary>
    Public Function getSolde(soldeType As clsSoldeDetail.SoldeType, soldeAmountType As clsSoldeDetail.SoldeAmountType) As Integer
        For Index As Integer = 0 To soldes.Count - 1
            If soldes(Index).type = soldeType Then
                Return soldes(Index).getSolde(soldeAmountType)
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Updates every detail of the given type and does nothing when none exists; unlike
    ''' updateOldSolde it never adds a detail. Always returns 0.
    ''' </summary>
    Public Function setSolde(soldeType As clsSoldeDetail.SoldeType, soldeAmountType As clsSoldeDetail.SoldeAmountType, newValue As Integer) As Integer
        For Index As Integer = 0 To soldes.Count - 1
            If soldes(Index).type = soldeType Then
                Call soldes(Index).setSolde(soldeAmountType, newValue)
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Passes newValue to each detail of the type; when none exists a detail is added with
    ''' oldAmount set to newValue and newAmount 0. Always returns 0.
    ''' </summary>
    Public Function updateOldSolde(soldeType As clsSoldeDetail.SoldeType, newValue As Integer) As Integer
        Dim soldeFound As Boolean = False

        For Index As Integer = 0 To soldes.Count - 1
            If soldes(Index).type = soldeType Then
                Call soldes(Index).updateOldSolde(newValue)
                soldeFound = True
            End If
        Next

        If Not soldeFound Then
            Dim newSolde As New clsSoldeDetail
            With newSolde
                .type = soldeType
                .oldAmount = newValue
                .newAmount = 0
            End With
            soldes.Add(newSolde)
        End If

        Return 0
    End Function

    Public Overrides Function ToString() As String
        Return "Solde for: " & agentAbbr
    End Function
End Class

''' <summary>
''' All agents' soldes, looked up by agent abbreviation with a linear scan.
''' </summary>
Public Class clsUserSoldesList
    Public Property hasError As Boolean = False
    Public Property usersoldes As List(Of clsUserSoldes)


    Public Sub New()
        usersoldes = New List(Of clsUserSoldes)
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies each agent through clsUserSoldes' copy constructor, passing the shift options on to
    ''' every agent.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsUserSoldesList, Optional ByVal shiftValues As Boolean = False, Optional ByVal shiftYear As Boolean = False)
        Me.New()
        hasError = anotherClass.hasError
        For index As Integer = 0 To anotherClass.usersoldes.Count - 1
            usersoldes.Add(New clsUserSoldes(anotherClass.usersoldes(index), shiftValues, shiftYear))
        Next
    End Sub

    ''' <summary>
    ''' Each usersoldes child becomes one agent; an agent whose load failed sets hasError and is
    ''' left out, other names are only logged. Returns False only on an exception.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Dim Case_Temp As String = ""

        Try
            For Each xmlcurrentnode As XmlNode In node.ChildNodes
                Case_Temp = xmlcurrentnode.Name
                Select Case Case_Temp
                    Case "usersoldes"
                        Dim newusersolde As New clsUserSoldes(xmlcurrentnode)
                        If newusersolde.hasError Then
                            hasError = True
                        Else
                            usersoldes.Add(newusersolde)
                        End If
                    Case Else
                        MyLog.NewError("clsUserSoldesList.loadfromXMLnode: Invalid node name found:" & xmlcurrentnode.Name)
                End Select
            Next xmlcurrentnode

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsUserSoldesList.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The wrapper element shares the name usersoldes with each agent's element, so readers must be
    ''' handed the wrapper and treat only its children as agents.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("usersoldes")
            For index As Integer = 0 To usersoldes.Count - 1
                Call usersoldes(index).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the first agent with that abbreviation; an unknown agent yields 0.
    ''' </summary>
    Public Function getSolde(agentAbbr As String, soldeType As clsSoldeDetail.SoldeType, soldeAmountType As clsSoldeDetail.SoldeAmountType) As Integer
        For index As Integer = 0 To usersoldes.Count - 1
            If usersoldes(index).agentAbbr = agentAbbr Then
                Return usersoldes(index).getSolde(soldeType, soldeAmountType)
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Sets the value on every entry with this abbreviation. An unknown agent gets a new entry
    ''' holding a default detail plus, unless the type is SoldeType_Cet, a detail built for
    ''' soldeType; the value is then set through that entry's setSolde, which updates each detail
    ''' whose type matches.
    ''' </summary>
    Public Sub setSolde(agentAbbr As String, soldeType As clsSoldeDetail.SoldeType, soldeAmountType As clsSoldeDetail.SoldeAmountType, newValue As Integer)
        Dim agentfound As Boolean = False
        For index As Integer = 0 To usersoldes.Count - 1
            If usersoldes(index).agentAbbr = agentAbbr Then
                agentfound = True
                Call usersoldes(index).setSolde(soldeType, soldeAmountType, newValue)
            End If
        Next

        If Not agentfound Then
            Dim newuser As New clsUserSoldes
            newuser.agentAbbr = agentAbbr
            newuser.soldes.Add(New clsSoldeDetail)
            ' For SoldeType_Cet no extra detail is added, so the value lands only if the default
            ' detail already has that type.
            If soldeType <> clsSoldeDetail.SoldeType.SoldeType_Cet Then newuser.soldes.Add(New clsSoldeDetail(soldeType))
            Call newuser.setSolde(soldeType, soldeAmountType, newValue)
            usersoldes.Add(newuser)
        End If
    End Sub

    ''' <summary>
    ''' Unlike setSolde, an unknown agent is ignored here; for a known agent a missing type is
    ''' created by clsUserSoldes.updateOldSolde.
    ''' </summary>
    Public Sub updateOldSolde(agentAbbr As String, soldeType As clsSoldeDetail.SoldeType, newValue As Integer)
        For index As Integer = 0 To usersoldes.Count - 1
            If usersoldes(index).agentAbbr = agentAbbr Then
                Call usersoldes(index).updateOldSolde(soldeType, newValue)
            End If
        Next
    End Sub

    Public Overrides Function ToString() As String
        Return "Soldes count: " & usersoldes.Count
    End Function
End Class

''' <summary>
''' A named holiday period, stored as a holiday element with dd.MM.yyyy dates.
''' </summary>
Public Class clsVakanz
    Public Property hasError As Boolean
    Public Property name As String
    Public Property startDate As Date
    Public Property endDate As Date

    Public Sub New()
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsVakanz)
        Me.New()

        hasError = anotherclass.hasError
        name = anotherclass.name
        startDate = anotherclass.startDate
        endDate = anotherclass.endDate
    End Sub

    ''' <summary>
    ''' Names shorter than 24 characters are padded with spaces to 24, so a 10-character name gets
    ''' 14 spaces; longer names are written unchanged. The reader trims, so the padding does not
    ''' survive a round trip.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            Dim temp As String
            xmlWriter.WriteStartElement("holiday")
            temp = name
            If Len(temp) < 24 Then
                temp = temp & Space(24 - Len(temp))
            End If
            xmlWriter.WriteAttributeString("name", temp)
            xmlWriter.WriteAttributeString("startdate", startDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("enddate", endDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsVakanz.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Attributes may come in any order; a missing date attribute leaves that date at its default
    ''' value.
    ''' </summary>
    Private Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "name"
                        name = Trim(node.Attributes(i).InnerText)
                    Case "startdate"
                        ' The dd.MM.yyyy form written by saveAsXMLnode is read independently of the
                        ' current culture. Other forms are still parsed with CDate.
                        startDate = parseDate(node.Attributes(i).InnerText)
                    Case "enddate"
                        endDate = parseDate(node.Attributes(i).InnerText)
                    Case Else
                        MyLog.NewError("clsVakanz.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsVakanz.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inclusive at both ends and compares full DateTime values, so when endDate has no time part,
    ''' a queryDate later on the end day falls outside.
    ''' </summary>
    Public Function isDateInHoliday(queryDate As Date) As Boolean
        If System.DateTime.Compare(queryDate, startDate) >= 0 And System.DateTime.Compare(queryDate, endDate) <= 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Function ToString() As String
        Dim myNSE As String = ""
        myNSE = myNSE & "hasError = " & hasError & "; "
        myNSE = myNSE & "name = " & name & "; "
        myNSE = myNSE & "startDate = " & startDate & "; "
        myNSE = myNSE & "endDate = " & endDate & "; "

        Return myNSE
    End Function
End Class
