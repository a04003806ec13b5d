''' <summary>
''' Represents a requirement for amount entries that may be covered by any one of a list of
''' office/shift options; ToString joins those options with "or". Instances are built from one to
''' three options plus an amount, from a dailyrequirement XML element, or as a deep copy of another
''' requirement. saveAsXMLnode writes each option as a child element, followed by an amount element
''' with a count attribute, and loadfromXMLnode reads back that same layout. isMet is copied by the
''' copy constructor but is never written to XML, so it is False after a reload.
''' </summary>
Public Class clsDailyRequirement
    Public Property hasError As Boolean = False
    Public Property requirementoption As List(Of clsDailyRequirementOption)
    Public Property amount As Integer
    Public Property isMet As Boolean = False

    Public Sub New()
        requirementoption = New List(Of clsDailyRequirementOption)
    End Sub

    Public Sub New(req1 As clsDailyRequirementOption, newAmount As Integer)
        Me.New()
        requirementoption.Add(req1)
        amount = newAmount
    End Sub

    Public Sub New(req1 As clsDailyRequirementOption, req2 As clsDailyRequirementOption, newAmount As Integer)
        Me.New()
        requirementoption.Add(req1)
        requirementoption.Add(req2)
        amount = newAmount
    End Sub

    Public Sub New(req1 As clsDailyRequirementOption, req2 As clsDailyRequirementOption, req3 As clsDailyRequirementOption, newAmount As Integer)
        Me.New()
        requirementoption.Add(req1)
        requirementoption.Add(req2)
        requirementoption.Add(req3)
        amount = newAmount
    End Sub

    Public Sub New(node As Xml.XmlNode)
        Me.New()

        If (Not loadfromXMLnode(node)) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Each option is cloned through its own copy constructor, so changing the copy's options
    ''' leaves the source requirement untouched.
    ''' </summary>
    Public Sub New(anotherClass As clsDailyRequirement)
        Me.New()

        hasError = anotherClass.hasError
        For i As Integer = 0 To anotherClass.requirementoption.Count - 1
            requirementoption.Add(New clsDailyRequirementOption(anotherClass.requirementoption(i)))
        Next
        amount = anotherClass.amount
        isMet = anotherClass.isMet
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("dailyrequirement")
            For i As Integer = 0 To requirementoption.Count - 1
                requirementoption(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteStartElement("amount")
            ' Format "0" writes the integer as plain digits, for example 3 becomes "3", which CInt
            ' in loadfromXMLnode parses back.
            xmlWriter.WriteAttributeString("count", amount.ToString("0"))
            xmlWriter.WriteEndElement() 'from amount
            xmlWriter.WriteEndElement() 'from DailyRequirement
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            For Each NewNode As Xml.XmlNode In node.ChildNodes
                Select Case (NewNode.Name)
                    Case "dailyrequirementoption"
                        Dim newDailyRequirementsOption As New clsDailyRequirementOption(NewNode)
                        ' An option that failed to load is dropped and the whole requirement is
                        ' flagged with hasError. Loading still continues with the next child and
                        ' can still return True.
                        If newDailyRequirementsOption.hasError Then
                            hasError = True
                        Else
                            requirementoption.Add(newDailyRequirementsOption)
                        End If
                    Case "amount"
                        ' Only the count attribute is read. A missing amount element leaves amount
                        ' at 0, and when several amount elements appear, the last one wins. A
                        ' non-numeric count throws and makes the load return False, while options
                        ' added before it remain in the list.
                        For Each attribute As Xml.XmlNode In NewNode.Attributes
                            Select Case attribute.Name
                                Case "count"
                                    amount = CInt(attribute.InnerText)
                                Case Else
                                    MyLog.NewError("clsRequirement.loadfromXMLnode: Invalid attribute name found:" & attribute.Name)
                            End Select
                        Next
                    ' This Select has no #comment case, so an XML comment inside a
                    ' dailyrequirement element is logged as an invalid node.
                    Case Else
                        MyLog.NewError("clsRequirement.loadfromXMLnode: Invalid node name found:" & NewNode.Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Dim txt As String = ""
        ' Example: amount 2 with options A/N and B/E gives "Needed: 2 of A[N] or B[E]".
        txt = "Needed: " & amount & " of "
        For i As Integer = 0 To requirementoption.Count - 1
            If (i > 0) Then txt &= " or "
            txt &= requirementoption(i).officetype & "[" & requirementoption(i).shifttype & "]"
        Next

        Return txt
    End Function
End Class
