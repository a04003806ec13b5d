''' <summary>
''' Keeps the extra balance entries of all agents in one list, loads them from an XML file or node,
''' saves them back, and answers per-agent queries over date ranges. Loading runs from
''' loadfromXMLfile to loadfromXMLnode, which builds one clsExtraSolde per child element. An entry
''' whose own load failed is dropped and only sets hasError. After loading, and again before saving
''' to a file, doCalculations sorts the list by date and counts pending entries into totalpending.
''' The query methods read the list without changing it and filter on agent and an inclusive date
''' range. Depending on the method, they also filter on type, approval and shift plan type.
''' </summary>
Public Class clsExtraSoldeList

    ''' <summary>
    ''' Values start at 1, and the rest follow as 2, 3 and 4. They only choose which counter
    ''' getExtraSoldesPrimes adds up.
    ''' </summary>
    Enum primeEnum
        prime_1TDI = 1
        prime_1TFE
        prime_1TNU
        prime_1TSA
    End Enum

    ''' <summary>
    ''' Accumulates: once any load step sets it, it stays True for this object.
    ''' </summary>
    Property hasError As Boolean = False
    Property currentFileName As String = ""
    Property extraSolde As List(Of clsExtraSolde)

    ''' <summary>
    ''' Recomputed only by doCalculations. Entries added to or changed in extraSolde directly are
    ''' not counted until the next file save or load.
    ''' </summary>
    Property totalpending As Integer = 0

    Sub New()
        extraSolde = New List(Of clsExtraSolde)
    End Sub

    Sub New(ByVal fileName As String)
        Me.New()
        ' Or evaluates both sides. hasError may already be True from a failed entry inside
        ' loadfromXMLfile even when that function returns True, and keeping the old value
        ' preserves that.
        hasError = Not loadfromXMLfile(fileName) Or hasError
        If hasError Then
            MyLog.NewError("Error reading from extra soldes file: " & fileName)
        End If
        ' Runs even after an error, so a partly loaded list is still sorted and counted.
        doCalculations()
    End Sub

    Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
        doCalculations()
    End Sub

    ''' <summary>
    ''' Each entry is rebuilt through the clsExtraSolde copy constructor, so edits on the copy leave
    ''' the original entries alone. totalpending is copied, not recomputed.
    ''' </summary>
    Sub New(ByVal anotherClass As clsExtraSoldeList)
        Me.New()
        hasError = anotherClass.hasError
        For a As Integer = 0 To anotherClass.extraSolde.Count - 1
            extraSolde.Add(New clsExtraSolde(anotherClass.extraSolde(a)))
        Next a
        totalpending = anotherClass.totalpending
        currentFileName = anotherClass.currentFileName
    End Sub

    Private Sub doCalculations()
        'reorder
        orderByDate()
        'total pending
        totalpending = 0
        For a As Integer = 0 To extraSolde.Count - 1
            If extraSolde(a).hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending Then
                totalpending += 1
            End If
        Next a
    End Sub

    ''' <summary>
    ''' Selection sort by xDate, ascending. It is not stable: for entries A(5), B(5), C(1), the
    ''' first pass swaps A and C, giving C, B, A, and since A and B are equal they stay reversed.
    ''' </summary>
    Private Sub orderByDate()
        Dim indexWithMinDate As Integer, temp As clsExtraSolde
        For a As Integer = 0 To extraSolde.Count - 1
            indexWithMinDate = a
            For b As Integer = a + 1 To extraSolde.Count - 1
                ' The strict comparison keeps the earlier index among equal dates, so only a
                ' strictly earlier date causes a swap.
                If extraSolde(b).xDate < extraSolde(indexWithMinDate).xDate Then
                    indexWithMinDate = b
                End If
            Next b
            If indexWithMinDate <> a Then
                temp = extraSolde(a)
                extraSolde(a) = extraSolde(indexWithMinDate)
                extraSolde(indexWithMinDate) = temp
            End If
        Next a
    End Sub

    Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' An empty argument falls back to the file this list was loaded from. currentFileName
            ' is set by a successful loadfromXMLfile or copied from another list.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsExtraSoldeList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If

            ' Sorts and recounts before writing, so the saved order and totalpending match.
            doCalculations()
            ' The XML is built in this memory stream. fileName is passed only to
            ' crypter.saveXMLfile_end, so this method never opens the file itself.
            Dim fileStream As New IO.MemoryStream
            ' The False argument makes the encoding emit no byte order mark.
            Dim encoding As New System.Text.UTF8Encoding(False)
            Dim xmlWriter As New Xml.XmlTextWriter(fileStream, encoding)
            crypter.saveXMLfile_start(fileStream, xmlWriter)

            ' On failure, the method returns before saveXMLfile_end is called, so fileName is not
            ' handed on.
            If Not Me.saveAsXMLnode(xmlWriter) Then Return False

            crypter.saveXMLfile_end(fileStream, xmlWriter, fileName)

            Return True


        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function

    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' Sorts again, but does not recount, so the written order is by date even when this is
            ' called without saveToFile.
            orderByDate()
            xmlWriter.WriteStartElement("extrasoldes")              'start extrasoldes
            ' loadfromXMLnode skips "#comment" children, so this comment reloads without errors.
            xmlWriter.WriteComment("The complete list of all the extra soldes")
            For a As Integer = 0 To extraSolde.Count - 1
                extraSolde(a).saveAsXMLnode(xmlWriter)
            Next a
            xmlWriter.WriteEndElement() 'end extrasoldes
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim xmlDOC As Xml.XmlDocument = crypter.readXMLfile(fileName)
            ' On the document, "*" selects the root element. Only a root named "extrasoldes" is
            ' loaded; any other name is ignored without a log entry.
            For Each nodeMain As Xml.XmlNode In xmlDOC.SelectNodes("*")
                Select Case nodeMain.Name
                    Case "extrasoldes"
                        hasError = Not loadfromXMLnode(nodeMain) Or hasError
                End Select
            Next nodeMain
            ' Set even when some entries failed, because those failures do not throw here.
            currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function

    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            Dim temp As clsExtraSolde
            For Each xn As Xml.XmlNode In node.ChildNodes
                Select Case xn.Name
                    Case "#comment"
                        'do nothing
                    Case "extrasolde"
                        ' A failing entry is left out and the loop continues with the next
                        ' sibling.
                        temp = New clsExtraSolde(xn)
                        If temp.hasError Then
                            hasError = True
                        Else
                            extraSolde.Add(temp)
                        End If
                    ' Unknown child elements are logged and skipped, so they are lost at the next
                    ' save.
                    Case Else
                        MyLog.NewError("clsExtraSoldeList.loadfromXMLnode: Invalid node name found:" & xn.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sums one prime counter over accepted entries of the agent whose date lies within the
    ''' inclusive range. A final plan counts every such entry; other plan types count only entries
    ''' marked showInProject. Example: accepted entries with prime_1TFE 2 and 3 plus a pending one
    ''' with 4 give 5 for prime_1TFE.
    ''' </summary>
    Function getExtraSoldesPrimes(ByVal agentAbbr As String, ByVal startDate As Date, ByVal endDate As Date, ByVal shiftplanType As clsShiftPlan.shiftPlanTypeEnum, ByVal primeTpye As primeEnum) As Integer
        Dim totPrime As Integer = 0
        For a As Integer = 0 To extraSolde.Count - 1
            Dim es As clsExtraSolde = extraSolde(a)
            ' The comparison includes the time of day. Loaded xDate values are at midnight, so an
            ' endDate at midnight still includes entries on that day.
            If es.agent = agentAbbr And es.xDate >= startDate And es.xDate <= endDate Then
                If shiftplanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final Or es.showInProject Then
                    If es.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted Then
                        'he is approved
                        Select Case primeTpye
                            Case primeEnum.prime_1TDI
                                totPrime += es.prime_1TDI
                            Case primeEnum.prime_1TFE
                                totPrime += es.prime_1TFE
                            Case primeEnum.prime_1TNU
                                totPrime += es.prime_1TNU
                            Case primeEnum.prime_1TSA
                                totPrime += es.prime_1TSA
                        End Select
                    End If
                End If
            End If
            es = Nothing
        Next
        Return totPrime
    End Function

    ''' <summary>
    ''' Adds up entries of the agent and type in the range whose approval equals extraSoldeApp. For
    ''' each one it uses the head of department's amount when set, otherwise the agent's. Example:
    ''' amount 8 with no hodAmount gives 8, amount 8 with hodAmount 6 gives 6, total 14.
    ''' </summary>
    Function getExtraSoldesTotal(ByVal agentAbbr As String, ByVal extraSoldeType As clsExtraSolde.clsExtraSoldeType, ByVal extraSoldeApp As clsExtraSolde.clsExtraSoldeHodApproval, ByVal startDate As Date, ByVal endDate As Date, ByVal shiftplanType As clsShiftPlan.shiftPlanTypeEnum) As Integer
        Dim totExtra As Integer
        For a As Integer = 0 To extraSolde.Count - 1
            Dim es As clsExtraSolde = extraSolde(a)
            If es.agent = agentAbbr And es.extraType = extraSoldeType And es.xDate >= startDate And es.xDate <= endDate Then
                If es.hodApproval = extraSoldeApp Then
                    If es.hodAmount = -9999 Then
                        totExtra += es.amount
                    Else
                        totExtra += es.hodAmount
                    End If
                End If
            End If
            es = Nothing
        Next
        Return totExtra
    End Function

    ''' <summary>
    ''' Returns a new list holding the same entry objects, so changing an entry in the result
    ''' changes it here as well. Approval is not filtered. The order follows the stored list, which
    ''' is by date after loading or saving.
    ''' </summary>
    Function getExtraSoldesList(ByVal agentAbbr As String, ByVal extraSoldeType As clsExtraSolde.clsExtraSoldeType, ByVal startDate As Date, ByVal endDate As Date, ByVal shiftplanType As clsShiftPlan.shiftPlanTypeEnum) As List(Of clsExtraSolde)
        Dim tmpList As New List(Of clsExtraSolde)
        For a As Integer = 0 To extraSolde.Count - 1
            Dim es As clsExtraSolde = extraSolde(a)
            If es.agent = agentAbbr And es.extraType = extraSoldeType And es.xDate >= startDate And es.xDate <= endDate Then
                If shiftplanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final Or es.showInProject Then
                    tmpList.Add(extraSolde(a))
                End If
            End If
            es = Nothing
        Next
        Return tmpList
    End Function


End Class
