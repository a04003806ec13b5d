''' <summary>
''' Keeps the collection of wishes in memory and moves it to and from XML. A file's &lt;wishlist&gt;
''' root is read so that each &lt;wish&gt; child becomes a clsWish, and saveAsXMLnode writes the
''' same structure through a writer supplied by the caller. Load errors are caught and logged,
''' wishes that fail to load are left out, and hasError is set. The query functions filter by
''' period, month, year and agent through isdayInPeriod and return copies of matching wishes, while
''' getUserWishIndexForDay returns a position in wish itself.
''' </summary>
Public Class clsWishList
    ''' <summary>
    ''' Set when the file or node cannot be read, or when any single wish fails to load.
    ''' </summary>
    Public Property hasError() As Boolean
    Public Property wish() As New List(Of clsWish)


    Public Sub New()
    End Sub
    Public Sub New(ByVal fileName As String)
        Me.New()
        If Not Me.loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from conge file: " & fileName)
            hasError = True
        End If
    End Sub
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not Me.loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Public Sub New(ByVal anotherclass As clsWishList)
        Me.New()
        Me.hasError = anotherclass.hasError
        For a = 0 To anotherclass.wish.Count - 1
            ' Each wish is copied, so the two lists share no wish objects.
            Me.wish.Add(New clsWish(anotherclass.wish(a)))
        Next
    End Sub

    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim file As New Xml.XmlDocument
            ' With no resolver set, external resources referenced by the file, such as DTDs, are
            ' not fetched during Load.
            file.XmlResolver = Nothing

            ' A missing or unreadable file throws here, and the function returns False.
            Using objFileStreamToLoadFrom As New System.IO.FileStream(fileName, IO.FileMode.Open, System.IO.FileAccess.Read)
            file.Load(objFileStreamToLoadFrom)

            ' On a document, "*" selects just the root element. Only a root named "wishlist", as
            ' saveAsXMLnode writes it, is read; any other root is ignored and the function still
            ' returns True.
            For Each node As Xml.XmlNode In file.SelectNodes("*")
                Select Case node.Name
                    Case "wishlist"
                        If Not loadfromXMLnode(node) Then Me.hasError = True
                End Select
            Next

            objFileStreamToLoadFrom.Close()
            objFileStreamToLoadFrom.Dispose()
            End Using
            ' True means the file was opened and parsed. A failure inside the wishlist element
            ' shows only through hasError.
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWishList.loadfromXMLfile" & vbNewLine _
                           & "Parameter fileName = " & fileName & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes only the wishlist element and its children, so the caller owns the writer and must
    ''' have started the document. The result of each wish's own save does not affect the return
    ''' value.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As System.Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("wishlist")

            For a = 0 To Me.wish.Count - 1
                wish(a).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWishList.saveAsXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wishes are appended to the existing list, so loading the same node twice duplicates them.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            'read all child tags
            For Each child As Xml.XmlNode In node.ChildNodes

                Select Case child.Name
                    ' XML comments are skipped silently, while other unexpected names are logged.
                    Case "#comment"
                        'no action required
                    Case "wish"
                        ' A wish that failed to load is dropped but still flags the whole list.
                        Dim addnewclass As New clsWish(child)
                        If addnewclass.hasError Then
                            Me.hasError = True
                        Else
                            Me.wish.Add(addnewclass)
                        End If
                    Case Else
                        MyLog.NewError("clsWishList.loadfromXMLnode: Invalid node name found:" & child.Name)
                End Select
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsWishList.loadfromXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function getAllWishesForPeriod(ByVal startDate As Date, ByVal endDate As Date) As List(Of clsWish)
        Dim returnlist As New List(Of clsWish)
        For a = 0 To Me.wish.Count - 1
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) Then
                ' Copies are returned, so callers can edit the results without changing the stored
                ' wishes.
                returnlist.Add(New clsWish(wish(a)))
            End If
        Next
        Return returnlist
    End Function

    Public Function getAllWishesForMonth(ByVal inDate As Date) As List(Of clsWish)
        Dim startDate As New Date(inDate.Year, inDate.Month, 1)
        ' For any day in April, the start is April 1 and AddMonths(1).AddDays(-1) gives April 30.
        ' The same steps handle February and leap years without a table of month lengths.
        Dim endDate = startDate.AddMonths(1).AddDays(-1)
        Dim returnlist As New List(Of clsWish)
        For a = 0 To Me.wish.Count - 1
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) Then
                returnlist.Add(New clsWish(wish(a)))
            End If
        Next
        Return returnlist
    End Function
    ''' <summary>
    ''' Uses the same month range as getAllWishesForMonth but only counts. The function's implicit
    ''' return value starts at 0, so a month with no wishes returns 0.
    ''' </summary>
    Public Function getAllWishesForMonthCount(ByVal inDate As Date) As Integer
        Dim startDate As New Date(inDate.Year, inDate.Month, 1)
        Dim endDate = startDate.AddMonths(1).AddDays(-1)
        For a = 0 To Me.wish.Count - 1
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) Then
                getAllWishesForMonthCount += 1
            End If
        Next
    End Function

    Public Function getAllWishesForYear(ByVal inDate As Date) As List(Of clsWish)
        Dim startDate As New Date(inDate.Year, 1, 1)
        ' The range runs from January 1 to December 31 of the year of inDate.
        Dim endDate = startDate.AddYears(1).AddDays(-1)
        Dim returnlist As New List(Of clsWish)
        For a = 0 To Me.wish.Count - 1
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) Then
                returnlist.Add(New clsWish(wish(a)))
            End If
        Next
        Return returnlist
    End Function

    Public Function getAgentWishesForPeriod(ByVal agentAbbr As String, ByVal startDate As Date, ByVal endDate As Date) As List(Of clsWish)
        'Returns all wishes from agent between the two dates (including the two dates)
        'If no wishes are available, then an empty list is returned.
        Dim returnlist As New List(Of clsWish)
        For a = 0 To Me.wish.Count - 1
            ' The agent must match exactly, using a case-sensitive string comparison.
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) AndAlso wish(a).agent = agentAbbr Then
                returnlist.Add(New clsWish(wish(a)))
            End If
        Next
        Return returnlist
    End Function

    Public Function getAgentWishesForMonth(ByVal agentAbbr As String, ByVal inDate As Date, Optional ByVal includeMedical As Boolean = False) As List(Of clsWish)
        'Returns all wishes from agent within the month including the two days
        'If no wishes are available, then an empty list is returned.

        Dim startDate As New Date(inDate.Year, inDate.Month, 1)
        Dim endDate = startDate.AddMonths(1).AddDays(-1)
        Dim returnlist As New List(Of clsWish)
        For a = 0 To Me.wish.Count - 1
            ' Doctor-visit wishes pass only when includeMedical is True. All other wishes pass
            ' whatever its value.
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) AndAlso
               wish(a).agent = agentAbbr AndAlso
               (Not (wish(a).isDoctorVisit) Or (wish(a).isDoctorVisit And includeMedical)) Then
                returnlist.Add(New clsWish(wish(a)))
            End If
        Next
        Return returnlist
    End Function

    Public Function getAgentWishesForYear(ByVal agentAbbr As String, ByVal inDate As Date, Optional ByVal includeMedical As Boolean = False) As List(Of clsWish)
        'Returns all wishes from agent within the year including the two days
        'If no wishes are available, then an empty list is returned.

        Dim startDate As New Date(inDate.Year, 1, 1)
        Dim endDate = startDate.AddYears(1).AddDays(-1)
        Dim returnlist As New List(Of clsWish)
        For a = 0 To Me.wish.Count - 1
            ' The filter here does not use includeMedical, so doctor-visit wishes are returned
            ' whatever its value.
            If isdayInPeriod(wish(a).wishDate, startDate, endDate) AndAlso wish(a).agent = agentAbbr Then
                returnlist.Add(New clsWish(wish(a)))
            End If
        Next
        Return returnlist
    End Function
    Public Function getUserWishIndexForDay(ByVal userAbbr As String, ByVal queryDay As Date) As Integer
        'returns the index of the wish for the agent for a given date or -1 if no wish found
        For a = 0 To Me.wish.Count - 1
            ' The full Date value is compared, so queryDay needs a zero time part to match wishes
            ' loaded from XML, which sit at midnight. Only the first match is returned.
            If wish(a).agent = userAbbr AndAlso wish(a).wishDate = queryDay Then
                Return a
            End If
        Next
        Return -1
    End Function
    Public Overrides Function ToString() As String
        Return "Total wish: " & Me.wish.Count.ToString
    End Function
End Class
