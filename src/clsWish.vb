''' <summary>
''' Holds one agent's wish for a single day: a comment, a doctor-visit flag, the pas_de list of
''' shift types and a 24-slot per-hour availability grid that starts fully available. Instances are
''' built empty, read from a &lt;wish&gt; XML element through loadfromXMLnode, or copied from
''' another wish. saveAsXMLnode writes the same element shape back, so the two must agree on
''' attribute names, the dd.MM.yyyy date format, the 24-character 0/1 hours string and the
''' comma-separated shift list. Load failures are logged and reported through hasError rather than
''' thrown, and the remaining functions turn the stored data into display text.
''' </summary>
Public Class clsWish
    Public Property hasError() As Boolean = False
    Public Property agent() As String = ""
    Public Property wishDate() As Date
    Public Property comment() As String
    Public Property entryDate() As Date
    Public Property pasdelist() As New List(Of String)
    ''' <summary>
    ''' One flag per hour of the day, index 0 to 23. The loader and getAvailHoursString index it
    ''' directly and expect exactly 24 entries, which the parameterless constructor supplies.
    ''' </summary>
    Public Property availHours() As New List(Of Boolean)
    Public Property isDoctorVisit As Boolean = False


    Public Sub New()
        'create the list of hours for available hours
        For a = 0 To 23
            availHours.Add(True)
        Next
    End Sub
    Public Sub New(ByVal node As Xml.XmlNode)
        ' This must run first because it fills availHours with 24 entries, which loadfromXMLnode
        ' then overwrites by index. Without it, an availhours attribute would go out of range and
        ' the load would fail.
        Me.New() 'set default values

        If Not Me.loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            ' Attributes read before the failing one keep their loaded values, so a wish flagged
            ' with hasError can still be partly filled.
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsWish)
        Me.New() 'set default values
        Me.agent = anotherclass.agent
        Me.wishDate = anotherclass.wishDate
        Me.comment = anotherclass.comment
        Me.entryDate = anotherclass.entryDate
        ' The lists are copied into new instances, so changing the copy's hours or pas_de entries
        ' leaves the source untouched. hasError is not copied and stays False.
        Me.pasdelist = New List(Of String)(anotherclass.pasdelist)
        Me.availHours = New List(Of Boolean)(anotherclass.availHours)
        Me.isDoctorVisit = anotherclass.isDoctorVisit
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As System.Xml.XmlTextWriter) As Boolean
        Try
            Dim pasDeString As String = ""
            ' The list is joined with a comma and a space, so N and M become "N, M".
            ' loadfromXMLnode splits on the comma and trims, so an entry that itself contains a
            ' comma would come back as two entries.
            If Me.pasdelist.Count = 1 Then
                pasDeString = Me.pasdelist(0)
            ElseIf Me.pasdelist.Count > 1 Then
                pasDeString = Me.pasdelist(0)
                For a = 1 To Me.pasdelist.Count - 1
                    pasDeString = pasDeString & ", " & Me.pasdelist(a)
                Next
            End If

            xmlWriter.WriteStartElement("wish")
            xmlWriter.WriteAttributeString("agent", Me.agent)
            ' Only the day is stored, so any time part of either date is lost on save.
            xmlWriter.WriteAttributeString("wishDate", Me.wishDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("entryDate", Me.entryDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("availhours", Me.getAvailHoursString)
            xmlWriter.WriteAttributeString("isdoctorvisit", IIf(Me.isDoctorVisit, "1", "0"))
            xmlWriter.WriteAttributeString("comment", Me.comment)
            ' The pas_de child is always written, with an empty shifttypes value when the list is
            ' empty.
            xmlWriter.WriteStartElement("pas_de")
            xmlWriter.WriteAttributeString("shifttypes", pasDeString)
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsWish.saveAsXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Attribute order does not matter. Unknown attributes and child elements are logged and
    ''' skipped, not treated as failure. A date not in dd.MM.yyyy form makes ParseExact throw, which
    ''' lands in the Catch and returns False.
    ''' </summary>
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            'read all tags
            For a = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(a).Name
                    Case "agent"
                        Me.agent = node.Attributes(a).InnerText
                    Case "wishDate"
                        Me.wishDate = Date.ParseExact(node.Attributes(a).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "entryDate"
                        Me.entryDate = Date.ParseExact(node.Attributes(a).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "comment"
                        Me.comment = node.Attributes(a).InnerText
                    Case "availhours"
                        Dim avHoursString = node.Attributes(a).InnerText
                        ' A value of any other length is ignored and the hours keep their
                        ' defaults. Inside a 24-character value, every character other than "1"
                        ' marks that hour unavailable.
                        If avHoursString.Length = 24 Then
                            For s = 0 To 23
                                Me.availHours(s) = Mid(avHoursString, s + 1, 1) = "1"
                            Next
                        End If
                    Case "isdoctorvisit"
                        ' Only "1" counts as True, matching the "1"/"0" written by saveAsXMLnode.
                        Me.isDoctorVisit = node.Attributes(a).InnerText = "1"
                    Case Else
                        MyLog.NewError("clsWish.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(a).Name)
                End Select
            Next
            'read all child tags
            For Each child As Xml.XmlNode In node.ChildNodes
                Select Case child.Name
                    Case "pas_de"
                        For b = 0 To child.Attributes.Count - 1
                            Select Case child.Attributes(b).Name
                                Case "shifttypes"
                                    ' Entries are appended to whatever the list already holds.
                                    ' Splitting an empty value gives one empty string, so an empty
                                    ' shifttypes attribute loads as a single empty entry.
                                    Dim myarray() As String = Split(child.Attributes(b).InnerText, ",")
                                    For c = 0 To myarray.GetUpperBound(0)
                                        Me.pasdelist.Add(Trim(myarray(c)))
                                    Next
                                Case Else
                                    MyLog.NewError("clsWish.loadfromXMLnode: Invalid attribute name found:" & child.Attributes(b).Name)
                            End Select
                        Next
                    Case Else
                        MyLog.NewError("clsWish.loadfromXMLnode: Invalid node name found:" & child.Name)
                End Select
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsWish.loadfromXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Produces one character per hour. For example, a wish available only from hour 8 to 15 gives
    ''' eight 0s, then eight 1s, then eight 0s.
    ''' </summary>
    Private Function getAvailHoursString() As String
        Dim availHoursString As String = ""
        For a = 0 To 23
            availHoursString = availHoursString & IIf(Me.availHours(a), "1", "0")
        Next
        Return availHoursString
    End Function


    Public Function outputString() As String
        'Returns the output for this wish
        '"Pas de " will come first.

        Dim returnstring = "pas de "
        ' With entries N and M and comment c, the result is "pas de N, M", a newline and c. With
        ' an empty list, only the comment is returned, without the prefix.
        If Me.pasdelist.Count > 0 Then
            returnstring = returnstring & Me.pasdelist(0)
            For a = 1 To Me.pasdelist.Count - 1
                returnstring = returnstring & ", " & Me.pasdelist(a)
            Next
            Return returnstring & vbNewLine & Me.comment
        Else
            Return Me.comment
        End If
    End Function
    Public Function pasDeOutputString() As String
        'Returns the output for this wish's pas_de
        Dim returnstring = ""
        ' Uses the same join as saveAsXMLnode without any prefix, and an empty list gives an empty
        ' string.
        If Me.pasdelist.Count > 0 Then
            returnstring = returnstring & Me.pasdelist(0)
            For a = 1 To Me.pasdelist.Count - 1
                returnstring = returnstring & ", " & Me.pasdelist(a)
            Next
        End If
        Return returnstring
    End Function
    ''' <summary>
    ''' Every hour appears, separated by dashes. Available hours show as two-digit numbers and
    ''' unavailable ones as the literal "xx" from the custom format, so hour 0 free and hour 1
    ''' blocked starts "Hours: 00-xx-02".
    ''' </summary>
    Public Function availabilityString() As String
        Dim returnstring As String = "Hours: "
        For a = 0 To Me.availHours.Count - 1
            returnstring = returnstring & IIf(a = 0, "", "-")
            If Me.availHours(a) Then
                returnstring = returnstring & a.ToString("00")
            Else
                returnstring = returnstring & a.ToString("xx")
            End If
        Next
        Return returnstring
    End Function
    ''' <summary>
    ''' Records each hour where availability switches, alternating between the start of a free block
    ''' and the first blocked hour after it, so the list pairs into ranges with an exclusive end.
    ''' Free from 8 to 15 gives [8,16] and "08-16". Free from 6 to 9 and 18 to 23 gives [6,10,18]
    ''' plus a closing 24, printed as "06-10" and "18-24" on separate lines. No free hours gives an
    ''' empty string.
    ''' </summary>
    Public Function availabilityDetailString() As String
        'Returns the avaibility in a more readable format
        Dim returnstring As String = ""
        Dim available As Boolean = False
        Dim availStartEndlist As New List(Of Integer)
        For a = 0 To Me.availHours.Count - 1
            If Me.availHours(a) <> available Then
                availStartEndlist.Add(a)
                available = Not available
            End If
        Next
        'fix the end date if the last chars of the Wish are available
        If available = True Then
            availStartEndlist.Add(Me.availHours.Count)
        End If

        'now produce the output string
        'parameter a will increase by two for every loop, i.e. a=0,2,4
        For a = 0 To availStartEndlist.Count - 1 Step 2
            returnstring = returnstring & IIf(a = 0, "", vbNewLine) & availStartEndlist(a).ToString("00") & "-" & availStartEndlist(a + 1).ToString("00")
        Next

        Return returnstring
    End Function
    Public Overrides Function ToString() As String
        Dim returnstring As String = ""
        returnstring = returnstring & "agent = " & Me.agent & "; "
        ' Dates here use the default Date text conversion, not the fixed format used in the XML.
        returnstring = returnstring & "wishDate = " & Me.wishDate & "; "
        returnstring = returnstring & "entryDate = " & Me.entryDate & "; "
        returnstring = returnstring & "comment = " & Me.comment & "; "
        Return returnstring
    End Function

End Class
