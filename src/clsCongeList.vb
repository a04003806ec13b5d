''' <summary>
''' Holds leave entries (clsConge) for several agents, loads them from a "congelist" XML element,
''' writes them back, and answers per-agent and per-day questions about them. Loading widens the
''' firstDay to lastDay span so that it covers every entry, then rebuilds congeOrder, a grid of days
''' by 21 slots that gives each entry a display column. Positions in the conge list are what
''' congeOrder, linkedTo, the index-returning queries and deleteConge refer to. Saving sorts the
''' list first, so those positions hold only until the next sort, insert or delete.
''' </summary>
Public Class clsCongeList
    Private _hasError As Boolean
    Public Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(Value As Boolean)
            _hasError = Value
        End Set
    End Property

    Private _conge As List(Of clsConge)
    Public Property conge() As List(Of clsConge)
        Get
            Return _conge
        End Get
        Set(value As List(Of clsConge))
            _conge = value
        End Set
    End Property

    Private _totalpending As Integer
    ''' <summary>
    ''' Recounted on every read by scanning the whole list; it counts entries whose hodApproval is
    ''' pending, and declined or approved entries are not counted.
    ''' </summary>
    Public ReadOnly Property totalpending() As Integer
        Get
            Dim result As Integer = 0
            For i = 0 To conge.Count - 1
                If conge.Item(i).hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Pending Then
                    result += 1
                End If
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indexed as (day offset from firstDay, slot 0..20); each cell holds a position in the conge
    ''' list, or -1 where the slot is free on that day.
    ''' </summary>
    Private _congeOrder As Integer(,)
    Public Property congeOrder() As Integer(,)
        Get
            Return _congeOrder
        End Get
        Set(value As Integer(,))
            _congeOrder = value
        End Set
    End Property

    Private _firstDay As Date
    Public Property firstDay() As Date
        Get
            Return _firstDay
        End Get
        Set(value As Date)
            _firstDay = value
        End Set
    End Property

    Private _lastDay As Date
    Public Property lastDay() As Date
        Get
            Return _lastDay
        End Get
        Set(value As Date)
            _lastDay = value
        End Set
    End Property

    Public Sub New()
        conge = New List(Of clsConge)
        ' Both bounds start at the same date, and loading only moves firstDay earlier and lastDay
        ' later, so the span always contains this date; entries dated 2023-03-01 to 2023-03-10
        ' give firstDay 2000-01-01 and lastDay 2023-03-10.
        firstDay = New Date(2000, 1, 1)
        lastDay = New Date(2000, 1, 1)
    End Sub

    Public Sub New(ByVal fileName As String)
        ' Runs the parameterless constructor first so the list and the date bounds exist before
        ' loading appends to them.
        Me.New()
        If Not loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from conge file: " & fileName)
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsCongeList)
        Me.New()
        hasError = anotherclass.hasError
        ' Each entry is rebuilt through the clsConge copy constructor, while the congeOrder array
        ' below is assigned as a reference, so both lists use the same grid object.
        For i = 0 To anotherclass.conge.Count - 1
            conge.Add(New clsConge(anotherclass.conge.Item(i)))
        Next
        congeOrder = anotherclass.congeOrder
        firstDay = anotherclass.firstDay
        lastDay = anotherclass.lastDay
    End Sub

    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim tempDoc As New Xml.XmlDocument
            ' With no resolver, the document loads without fetching external DTDs or entities.
            tempDoc.XmlResolver = Nothing
            Using tempFileStream As New IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            tempDoc.Load(tempFileStream)

            ' Only top-level elements named "congelist" are read; a file without one still returns
            ' True with an empty list.
            For Each xmlNode As Xml.XmlNode In tempDoc.SelectNodes("*")
                If xmlNode.Name = "congelist" Then
                    ' A failed node load only sets hasError; the function still returns True, and
                    ' False means an exception such as a missing file or malformed XML.
                    If Not loadfromXMLnode(xmlNode) Then hasError = True
                End If
            Next
            tempFileStream.Close()
            tempFileStream.Dispose()
            End Using
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try

            ' The list is sorted in place before writing, so callers holding positions or
            ' congeOrder cells see them reordered after a save.
            sortConge()
            'Congelist
            xmlWriter.WriteStartElement("congelist")
            'Conges 
            For i = 0 To conge.Count - 1
                conge.Item(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            modGeneral.MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & _
                                 ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try

    End Function

    Public Sub sortConge()
        ' Selection sort: each pass finds the earliest remaining entry and swaps it into place i.
        For i = 0 To conge.Count - 1
            Dim index As Integer = i
            For j = i + 1 To conge.Count - 1
                Dim Di As Date = conge.Item(index).entryDate
                Dim Cj As Date = conge.Item(j).entryDate
                ' Shifting the dates of isCetConge entries by 100 years puts them after all
                ' ordinary entries, ordered among themselves by their own entryDate.
                If conge.Item(index).isCetConge Then Di = Di.AddYears(100)
                If conge.Item(j).isCetConge Then Cj = Cj.AddYears(100)
                If Cj < Di Then
                    index = j
                End If
            Next
            If index <> i Then
                ' The swap stores new clsConge copies, so the list no longer holds the objects it
                ' held before the swap.
                Dim temp As New clsConge(conge.Item(i))
                conge.Item(i) = New clsConge(conge.Item(index))
                conge.Item(index) = New clsConge(temp)
            End If
        Next
    End Sub

    Public Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try

            ' New entries are appended to whatever the list already holds; nothing is cleared
            ' first.
            For Each xmlNode_sub As Xml.XmlNode In node.ChildNodes
                Select Case xmlNode_sub.Name
                    Case "#comment"

                    Case "conge"
                        Dim tempConge As New clsConge(xmlNode_sub)
                        ' An entry that fails to parse is left out of the list and sets hasError,
                        ' and the other entries still load.
                        If tempConge.hasError Then
                            hasError = True
                        Else
                            conge.Add(tempConge)
                            If tempConge.startDate < _firstDay Then _firstDay = tempConge.startDate
                            If tempConge.endDate > _lastDay Then _lastDay = tempConge.endDate
                        End If
                    ' Unknown child elements are logged and skipped without failing the load.
                    Case Else
                        MyLog.NewError("clsCongeList.loadfromXMLnode: Invalid node name found:" & xmlNode_sub.Name)
                End Select
            Next
            ' The grid is rebuilt only after all entries are in, because its size depends on the
            ' final firstDay and lastDay.
            reCreateCongeOrder()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pairs entries of the same agent where one ends the day before the other starts, storing each
    ''' one's list position in the other's linkedTo. Example: entry 2 ending on the 10th and entry 5
    ''' starting on the 11th link to each other. Entry i takes only its first match, because once it
    ''' has a link the check fails for later j.
    ''' </summary>
    Private Function reCreateCongeLinks() As Boolean
        Try
            For i = 0 To conge.Count - 1
                For j = i + 1 To conge.Count - 1
                    If conge.Item(i).linkedTo.count = 0 Then
                        If conge.Item(i).agent = conge.Item(j).agent Then
                            If conge.Item(i).endDate = conge.Item(j).startDate.AddDays(-1) Then
                                conge.Item(i).linkedTo.add(j)
                                conge.Item(j).linkedTo.add(i)
                            End If
                        End If
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: reCreateCongeLinks" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when any entry of the agent lies wholly inside startDate..endDate and its end is at
    ''' least 14 days after its start; the 1st to the 15th gives 14 and counts, the 1st to the 14th
    ''' does not.
    ''' </summary>
    Public Function hasAgent2wCongeBlock(ByVal agentAbbr As String, ByVal startDate As Date, ByVal endDate As Date) As Boolean
        Dim result As Boolean = False
        For i = 0 To conge.Count - 1
            If conge.Item(i).agent = agentAbbr Then
                If (conge.Item(i).startDate >= startDate And conge.Item(i).endDate <= endDate) Then
                    If DateDiff(DateInterval.Day, conge.Item(i).startDate, conge.Item(i).endDate) >= 14 Then
                        result = True
                    End If
                End If
            End If
        Next
        Return result
    End Function

    Public Function reDimCongeOrder() As Boolean
        Try
            ' DateDiff gives the number of days between the bounds, and ReDim bounds are
            ' inclusive, so the grid has days + 1 rows and 21 slots.
            Dim days As Integer = CInt(DateDiff(DateInterval.Day, _firstDay, _lastDay))
            ReDim _congeOrder(days, 20)
            For i = 0 To days
                For j = 0 To 20
                    _congeOrder(i, j) = -1
                Next
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: reDimCongeOrder" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function reCreateCongeOrder() As Boolean
        Try
            If reDimCongeOrder() Then
                For i = 0 To conge.Count - 1
                    Dim startIndex As Integer = getDateIndex(conge.Item(i).startDate)
                    Dim endIndex As Integer = getDateIndex(conge.Item(i).endDate)
                    ' Takes the lowest slot free on every day of the entry. Example: A on days
                    ' 3..5 gets slot 0; B on days 5..7 clashes on day 5 and gets slot 1; C on days
                    ' 6..8 gets slot 0 again.
                    Dim colIndex As Integer = getLowestIndexForIndexPeriod(startIndex, endIndex)
                    ' When all 21 slots are busy, the entry gets no cells and its dis_ColIndex
                    ' keeps its previous value.
                    If colIndex <> -1 Then
                        For d = startIndex To endIndex
                            congeOrder(d, colIndex) = i
                        Next
                        conge.Item(i).dis_ColIndex = colIndex
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: reCreateCongeOrder" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function getDateIndex(ByVal inDate As Date) As Integer
        Return CInt(DateDiff(DateInterval.Day, _firstDay, inDate))
    End Function

    Private Function getLowestIndexForIndexPeriod(ByVal StI As Integer, ByVal EnI As Integer) As Integer
        Try
            For col = 0 To 20
                Dim isFree As Boolean = True
                For d = StI To EnI
                    ' A day outside the grid raises an error here that is ignored, so that day
                    ' counts as free.
                    Try
                        If _congeOrder(d, col) <> -1 Then
                            isFree = False
                        End If
                    Catch exInner As Exception
                    End Try
                Next
                If isFree Then
                    Return col
                End If
            Next
            Return -1
        Catch ex As Exception
            MyLog.NewError("Function: getLowestIndexForIndexPeriod" & vbNewLine & _
                           "Parameter StI = " & StI & vbNewLine & _
                           "Parameter EnI = " & EnI & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return -1
        End Try
    End Function

    Public Function hasUserValidCongeForDay(ByVal userAbbr As String, ByVal queryDay As Date) As Boolean
        For i = 0 To conge.Count - 1
            ' Pending and approved entries both count, and only declined ones are skipped.
            If conge.Item(i).agent = userAbbr And Not conge.Item(i).hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Declined Then
                If isdayInPeriod(queryDay, conge.Item(i).startDate, conge.Item(i).endDate) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the first matching position regardless of approval, or -1; the position holds only
    ''' until the list is next sorted or changed.
    ''' </summary>
    Public Function getUserCongeIndexForDay(ByVal userAbbr As String, ByVal queryDay As Date) As Integer
        For i = 0 To conge.Count - 1
            If conge.Item(i).agent = userAbbr Then
                If isdayInPeriod(queryDay, conge.Item(i).startDate, conge.Item(i).endDate) Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function

    Public Function addConge(ByVal newConge As clsConge, Optional ByVal index As Integer = -1) As Boolean
        Try
            ' -1 appends; any other value inserts there, and an out-of-range index is caught and
            ' returns False. firstDay, lastDay and congeOrder are left as they were.
            If index = -1 Then
                conge.Add(newConge)
            Else
                conge.Insert(index, newConge)
            End If
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: addConge" & vbNewLine & _
                           "Parameter newConge = " & Left(newConge.ToString, 35) & vbNewLine & _
                           "Parameter index = " & index & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function deleteConge(ByVal index As Integer) As Boolean
        Try
            ' Later entries move down one position, while congeOrder, dis_ColIndex and linkedTo
            ' keep the positions they held before.
            conge.RemoveAt(index)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: deleteConge" & vbNewLine & _
                           "Parameter index = " & index & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function getAgentCongeForPeriod(ByVal agentAbbr As String, ByVal startDate As Date, ByVal endDate As Date) As List(Of clsConge)
        Dim result As New List(Of clsConge)
        For i = 0 To conge.Count - 1
            If doPeriodsInterfere(startDate, endDate, conge.Item(i).startDate, conge.Item(i).endDate) Then
                If conge.Item(i).agent = agentAbbr Then
                    ' Copies are returned, so changing them leaves the stored entries as they are.
                    result.Add(New clsConge(conge.Item(i)))
                End If
            End If
        Next
        Return result
    End Function

    Public Function countCongeWeekdays(ByVal agentAbbrShort As String, ByVal periodstart As Date, ByVal periodend As Date, ByVal wd As DayOfWeek) As Integer
        Dim result As Integer = 0
        For i = 0 To conge.Count - 1
            If doPeriodsInterfere(periodstart, periodend, conge.Item(i).startDate, conge.Item(i).endDate) Then
                If conge.Item(i).agent = agentAbbrShort Then
                    ' Walks each day of an overlapping entry and counts those inside the period on
                    ' weekday wd. Example: an entry from Monday with lenght 5, a period from
                    ' Wednesday to Sunday and wd Wednesday gives 1.
                    For j = 0 To conge.Item(i).lenght - 1
                        Dim daytoCheck As Date = conge.Item(i).startDate.AddDays(j)
                        If isdayInPeriod(daytoCheck, periodstart, periodend) Then
                            If daytoCheck.DayOfWeek = wd Then
                                result += 1
                            End If
                        End If
                    Next
                End If
            End If
        Next
        Return result
    End Function

    Public Overrides Function ToString() As String
        Return "Total conge: " & conge.Count.ToString
    End Function
End Class
