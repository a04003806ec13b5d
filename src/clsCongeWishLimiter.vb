''' <summary>
''' Holds five integer limits on conge wishes and grants, and stores them as the attributes of a
''' congewishlimiter XML element. An instance is built empty, from an XML node through
''' loadfromXMLnode, or as a field-by-field copy of another instance. A load that throws sets
''' hasError instead of passing the exception on. saveAsXMLnode writes the same attribute names that
''' loadfromXMLnode reads, so a saved element loads back to values that isSameAs reports as equal.
''' ToString lists all five limits for logging.
''' </summary>
Public Class clsCongeWishLimiter
    Public Property hasError As Boolean
    Public Property max_agentwishes_per_year As Integer
    Public Property max_agentwishes_per_month As Integer
    Public Property max_totalwishes_per_month As Integer
    Public Property max_agentconge_granted As Integer
    Public Property max_agentconge_possible As Integer

    Public Sub New()

    End Sub

    ''' <summary>
    ''' When loadfromXMLnode returns False, hasError is set. Limits parsed before the failing
    ''' attribute keep their values, and the rest stay 0.
    ''' </summary>
    Public Sub New(node As Xml.XmlNode)
        Me.New()

        If (Not loadfromXMLnode(node)) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies every field, hasError included, so a copy of a limiter that failed to load is also
    ''' marked as failed.
    ''' </summary>
    Public Sub New(anotherclass As clsCongeWishLimiter)
        Me.New()

        Me.hasError = anotherclass.hasError
        Me.max_agentwishes_per_year = anotherclass.max_agentwishes_per_year
        Me.max_agentwishes_per_month = anotherclass.max_agentwishes_per_month
        Me.max_totalwishes_per_month = anotherclass.max_totalwishes_per_month
        Me.max_agentconge_granted = anotherclass.max_agentconge_granted
        Me.max_agentconge_possible = anotherclass.max_agentconge_possible
    End Sub

    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' Each recognised attribute is parsed with CInt. A non-numeric value such as "abc"
            ' throws and ends the load with False. An unknown attribute name is only logged, and
            ' reading goes on. A missing attribute leaves its limit at 0.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case (node.Attributes(i).Name)
                    Case "max_agentwishes_per_year"
                        max_agentwishes_per_year = CInt(node.Attributes(i).InnerText)
                    Case "max_agentwishes_per_month"
                        max_agentwishes_per_month = CInt(node.Attributes(i).InnerText)
                    Case "max_totalwishes_per_month"
                        max_totalwishes_per_month = CInt(node.Attributes(i).InnerText)
                    Case "max_agentconge_granted"
                        max_agentconge_granted = CInt(node.Attributes(i).InnerText)
                    Case "max_agentconge_possible"
                        max_agentconge_possible = CInt(node.Attributes(i).InnerText)
                    Case Else
                        MyLog.NewError("clsCongeWishLimiter.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            ' The Select has only a Case Else, so every child node is logged as invalid, comments
            ' and text included. This logging never makes the load return False.
            For Each NewNode As Xml.XmlNode In node.ChildNodes
                Select Case NewNode.Name
                    Case Else
                        MyLog.NewError("clsCongeWishLimiter.loadfromXMLnode: Invalid child node name found:" & NewNode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCongeWishLimiter.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByVal xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            ' The attribute names written here are exactly the names matched in loadfromXMLnode,
            ' which keeps a save followed by a load consistent.
            xmlWriter.WriteStartElement("congewishlimiter")
            xmlWriter.WriteAttributeString("max_agentwishes_per_year", CStr(max_agentwishes_per_year))
            xmlWriter.WriteAttributeString("max_agentwishes_per_month", CStr(max_agentwishes_per_month))
            xmlWriter.WriteAttributeString("max_totalwishes_per_month", CStr(max_totalwishes_per_month))
            xmlWriter.WriteAttributeString("max_agentconge_granted", CStr(max_agentconge_granted))
            xmlWriter.WriteAttributeString("max_agentconge_possible", CStr(max_agentconge_possible))
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCongeWishLimiter.savetoXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function isSameAs(anotherclass As clsCongeWishLimiter) As Boolean
        ' Compares only the five limits and ignores hasError. A limiter that failed to load with
        ' all limits still at 0 therefore equals a freshly constructed one.
        If Me.max_agentwishes_per_year <> anotherclass.max_agentwishes_per_year Then Return False
        If Me.max_agentwishes_per_month <> anotherclass.max_agentwishes_per_month Then Return False
        If Me.max_totalwishes_per_month <> anotherclass.max_totalwishes_per_month Then Return False
        If Me.max_agentconge_granted <> anotherclass.max_agentconge_granted Then Return False
        If Me.max_agentconge_possible <> anotherclass.max_agentconge_possible Then Return False

        Return True
    End Function

    Public Overrides Function ToString() As String
        Dim txt As String = ""
        txt &= "max_agentwishes_per_year = " & max_agentwishes_per_year & "; "
        txt &= "max_agentwishes_per_month = " & max_agentwishes_per_month & "; "
        txt &= "max_totalwishes_per_month = " & max_totalwishes_per_month & "; "
        txt &= "max_agentconge_granted = " & max_agentconge_granted & "; "
        txt &= "max_agentconge_possible = " & max_agentconge_possible & "; "
        Return txt
    End Function
End Class
