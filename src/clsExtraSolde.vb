' Holds one extra balance entry for an agent and maps it to and from a single "extrasolde" XML
' element. An entry has a dated amount in hours or days, the agent's comment, the head of
' department's decision with an optional corrected amount, four prime counters and an optional
' project link. The node constructor fills the object through loadfromXMLnode and sets hasError
' when reading fails, so callers check that flag instead of catching exceptions. saveAsXMLnode
' writes the attribute names loadfromXMLnode reads, and leaves out projectlink, hodamount and
' showinproject while they hold the defaults set by the parameterless constructor.
Partial Public Class clsExtraSolde

    ''' <summary>
    ''' These numbers are what is written to the "type" attribute and parsed back, so renumbering
    ''' them changes the meaning of entries already stored in files.
    ''' </summary>
    Enum clsExtraSoldeType
        extraSoldeType_HOURS = 1
        extraSoldeType_DAYS_C = 2
    End Enum

    ''' <summary>
    ''' Stored as numbers in "hodapproval" like the type. Pending is 0, so an entry whose node has
    ''' no hodapproval attribute counts as pending.
    ''' </summary>
    Enum clsExtraSoldeHodApproval
        extraSolde_HodApp_Pending = 0
        extraSolde_HodApp_Accepted = 1
        extraSolde_HodApp_Declined = 2
    End Enum


    Property hasError As Boolean
    Property xDate As Date
    Property entryDate As Date
    Property agent As String
    Property extraType As clsExtraSoldeType
    Property amount As Integer
    Property agentComment As String
    Property showInProject As Boolean
    Property hodApproval As clsExtraSoldeHodApproval
    ''' <summary>
    ''' The value -9999 means the head of department gave no amount. getExtraSoldesTotal in the list
    ''' class then falls back to amount.
    ''' </summary>
    Property hodAmount As Integer
    Property hodComment As String


    Property prime_1TDI As Integer
    Property prime_1TFE As Integer
    Property prime_1TNU As Integer
    Property prime_1TSA As Integer
    Property projectLink As String

    Sub New()
        ' -9999: no amount of the head of department; 01.01.1900: no entry date ("n/a")
        hodAmount = -9999
        entryDate = New Date(1900, 1, 1)
    End Sub

    Sub New(ByVal node As Xml.XmlNode)
        ' Calling Me.New() first puts the sentinels in place, so attributes missing from the node
        ' leave -9999 and the 1900 entry date instead of zero values.
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies every property one by one. A property added to the class must also be added here, or
    ''' copies made through the list's copy constructor lose it.
    ''' </summary>
    Sub New(ByVal anotherclass As clsExtraSolde)
        Me.New()
        hasError = anotherclass.hasError
        xDate = anotherclass.xDate
        entryDate = anotherclass.entryDate
        agent = anotherclass.agent
        extraType = anotherclass.extraType
        amount = anotherclass.amount
        agentComment = anotherclass.agentComment
        showInProject = anotherclass.showInProject
        hodApproval = anotherclass.hodApproval
        hodAmount = anotherclass.hodAmount
        hodComment = anotherclass.hodComment

        prime_1TDI = anotherclass.prime_1TDI
        prime_1TFE = anotherclass.prime_1TFE
        prime_1TNU = anotherclass.prime_1TNU
        prime_1TSA = anotherclass.prime_1TSA
        projectLink = anotherclass.projectLink
    End Sub

    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("extrasolde")               'start extrasolde
            ' Both dates lose their time of day here. loadfromXMLnode reads them back in this
            ' same day.month.year format.
            xmlWriter.WriteAttributeString("date", xDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("entrydate", entryDate.ToString("dd.MM.yyyy"))

            ' projectLink is Nothing until set, and in VB Nothing <> "" is False, so both a null
            ' and an empty link skip the attribute.
            If projectLink <> "" Then
                xmlWriter.WriteAttributeString("projectlink", projectLink)
            End If
            xmlWriter.WriteAttributeString("agent", agent)
            xmlWriter.WriteAttributeString("type", CStr(extraType))
            xmlWriter.WriteAttributeString("amount", CStr(amount))
            xmlWriter.WriteAttributeString("prm_1TDI", CStr(prime_1TDI))
            xmlWriter.WriteAttributeString("prm_1TFE", CStr(prime_1TFE))
            xmlWriter.WriteAttributeString("prm_1TNU", CStr(prime_1TNU))
            xmlWriter.WriteAttributeString("prm_1TSA", CStr(prime_1TSA))

            ' The sentinel is never written. When the attribute is missing on reload, the -9999
            ' set by New() comes back.
            If hodAmount <> -9999 Then
                xmlWriter.WriteAttributeString("hodamount", CStr(hodAmount))
            End If

            xmlWriter.WriteAttributeString("agentcomment", agentComment)

            ' Only True is written. On load, a missing attribute or any text other than exactly
            ' "True" gives False.
            If showInProject Then
                xmlWriter.WriteAttributeString("showinproject", "True")
            End If

            ' CStr turns the enum into its number, so Accepted is written as "1".
            xmlWriter.WriteAttributeString("hodapproval", CStr(hodApproval))
            xmlWriter.WriteAttributeString("hodcomment", hodComment)            'hod comment
            xmlWriter.WriteEndElement() 'end extrasolde
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the attributes in any order. Unknown names and out-of-range enum numbers are only
    ''' logged. A date or number that cannot be parsed throws; the exception is caught and the
    ''' method returns False, keeping the fields already assigned. For example, amount="abc" fails
    ''' the conversion, and the node constructor then sets hasError.
    ''' </summary>
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try

            For a As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(a).Name
                    Case "date"
                        ' ParseExact with the invariant culture needs exactly two-digit day and
                        ' month and a four-digit year. A one-digit day without a leading zero
                        ' throws and ends the whole load.
                        xDate = Date.ParseExact(node.Attributes(a).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    ' Both spellings are accepted, but saveAsXMLnode writes only "projectlink", so
                    ' the next save rewrites the value under that name.
                    Case "projectlink", "projetlink"
                        projectLink = node.Attributes(a).InnerText
                    Case "entrydate"
                        entryDate = Date.ParseExact(node.Attributes(a).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "agent"
                        agent = node.Attributes(a).InnerText
                    Case "type"
                        ' CInt throws on non-numeric text. A number other than 1 or 2 is logged
                        ' and leaves extraType at its current value, which is 0 on a new object.
                        Select Case CInt(node.Attributes(a).InnerText)
                            Case clsExtraSoldeType.extraSoldeType_HOURS
                                extraType = clsExtraSoldeType.extraSoldeType_HOURS
                            Case clsExtraSoldeType.extraSoldeType_DAYS_C
                                extraType = clsExtraSoldeType.extraSoldeType_DAYS_C
                            Case Else
                                MyLog.NewError("clsExtraSolde.loadfromXMLnode: Invalid value found for: extratype (" & node.Attributes(a).InnerText & ")")
                        End Select
                    Case "amount"
                        ' The text is converted to Integer implicitly, as for the prm_ attributes
                        ' and hodamount below. Non-numeric or fractional text either throws or is
                        ' rounded by VB conversion rules.
                        amount = node.Attributes(a).InnerText

                    Case "prm_1TDI"
                        prime_1TDI = node.Attributes(a).InnerText
                    Case "prm_1TFE"
                        prime_1TFE = node.Attributes(a).InnerText
                    Case "prm_1TNU"
                        prime_1TNU = node.Attributes(a).InnerText
                    Case "prm_1TSA"
                        prime_1TSA = node.Attributes(a).InnerText

                    Case "agentcomment"
                        agentComment = node.Attributes(a).InnerText
                    Case "showinproject"
                        ' The comparison is case-sensitive, so "true" reads as False.
                        showInProject = (node.Attributes(a).InnerText = "True")
                    Case "hodapproval"
                        Select Case CInt(node.Attributes(a).InnerText)
                            Case clsExtraSoldeHodApproval.extraSolde_HodApp_Pending
                                hodApproval = clsExtraSoldeHodApproval.extraSolde_HodApp_Pending
                            Case clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted
                                hodApproval = clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted
                            Case clsExtraSoldeHodApproval.extraSolde_HodApp_Declined
                                hodApproval = clsExtraSoldeHodApproval.extraSolde_HodApp_Declined
                            Case Else
                                MyLog.NewError("clsExtraSolde.loadfromXMLnode: Invalid value found for: hodApproval (" & node.Attributes(a).InnerText & ")")
                        End Select
                    Case "hodamount"
                        hodAmount = node.Attributes(a).InnerText

                    Case "hodcomment"
                        hodComment = node.Attributes(a).InnerText

                    ' Unknown attributes are logged but not kept, so they disappear at the next
                    ' save.
                    Case Else
                        MyLog.NewError("clsExtraSolde.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(a).Name)
                End Select
            Next a
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows only some of the fields and is meant for log text. The date uses the current culture's
    ''' format, and the enums appear as numbers.
    ''' </summary>
    Overrides Function ToString() As String
        Dim s As String = ""
        s &= "hasError = " & hasError & "; "
        s &= "xDate = " & xDate & "; "
        s &= "agent = " & agent & "; "
        s &= "extraType = " & extraType & "; "
        s &= "agentComment = " & agentComment & "; "
        s &= "hodApproval = " & hodApproval & "; "
        s &= "hodComment = " & hodComment & "; "
        Return s
    End Function


End Class
