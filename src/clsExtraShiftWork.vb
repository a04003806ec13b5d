' Holds one extra-shift-work entry (agent, date, office, shift, duration in minutes and comment)
' and converts it to and from one XML element that carries these fields as attributes. The XmlNode
' constructor fills the entry through loadfromXMLnode and sets hasError when that returns False.
' saveAsXMLnode writes the same attribute names, with the date in the same dd.MM.yyyy pattern, so
' a saved element can be read back by loadfromXMLnode. isSameAs compares the data fields and
' ignores hasError.
Imports Shift_plan.modGeneral
Imports System.Xml

Public Class clsExtraShiftWork

    ' class for data from settings xml

    ' propertiy hasError will be set if any error occurs in any function of this class
    Public Property hasError As Boolean
    Public Property agentAbbr As String
    Public Property shiftDate As Date
    Public Property officeAbbr As String
    Public Property shiftAbbr As String
    Public Property durationMinutes As Integer
    Public Property comment As String

    Public Sub New()
        ' nothing to do
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            ' Failure is reported through hasError rather than thrown, so callers must check it;
            ' clsExtraShiftWorkList drops entries with hasError set.
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Strings are immutable and Date is a value type, so the copy is fully independent of the
    ''' source.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsExtraShiftWork)
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.agentAbbr = anotherclass.agentAbbr
        Me.shiftDate = anotherclass.shiftDate
        Me.officeAbbr = anotherclass.officeAbbr
        Me.shiftAbbr = anotherclass.shiftAbbr
        Me.durationMinutes = anotherclass.durationMinutes
        Me.comment = anotherclass.comment
    End Sub

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        ' load settings from xml node child list
        ' returns true if successful
        Try
            Dim i As Integer
            ' Attributes may come in any order. A missing attribute leaves its property at the
            ' default (Nothing, 0 or the default Date). An unknown attribute is logged but does
            ' not fail the load.
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "agentabbr"
                        agentAbbr = node.Attributes(i).InnerText
                    Case "shiftdate"
                        ' Parsed as dd.MM.yyyy independent of the current culture. Text it
                        ' cannot parse throws, and the whole load returns
                        ' False.
                        shiftDate = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "officeabbr"
                        officeAbbr = node.Attributes(i).InnerText
                    Case "shiftabbr"
                        shiftAbbr = node.Attributes(i).InnerText
                    Case "durationminutes"
                        ' Converted implicitly from text. A non-numeric value such as "90min"
                        ' throws and the load returns False, with the attributes read before it
                        ' already set.
                        durationMinutes = node.Attributes(i).InnerText
                    Case "comment"
                        comment = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsExtraShiftWork.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next i
            Dim obj As XmlNode
            ' No child nodes are expected: each one is logged, but the load does not fail.
            For Each obj In node.ChildNodes
                Select Case obj.Name
                    Case Else
                        MyLog.NewError("clsExtraShiftWork.loadfromXMLnode: Invalid child node name found:" & obj.Name)
                End Select
            Next
            Return True
        Catch e As Exception
            MyLog.NewError("Function: clsExtraShiftWork.loadfromXMLnode" & vbCrLf _
                                           & e.Message & vbCrLf & e.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByVal xmlWriter As XmlTextWriter) As Boolean
        ' save as xml node
        ' returns true if successful
        Try
            xmlWriter.WriteStartElement("extrashiftwork")
            xmlWriter.WriteAttributeString("agentabbr", agentAbbr)
            ' Uses the same pattern as the parse in loadfromXMLnode, so a saved date reads back as
            ' the same day.
            xmlWriter.WriteAttributeString("shiftdate", shiftDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("officeabbr", officeAbbr)
            xmlWriter.WriteAttributeString("shiftabbr", shiftAbbr)
            ' The Integer is converted implicitly to its decimal text.
            xmlWriter.WriteAttributeString("durationminutes", durationMinutes)
            xmlWriter.WriteAttributeString("comment", comment)
            xmlWriter.WriteEndElement()
            Return True
        Catch e As Exception
            MyLog.NewError("Function: clsExtraShiftWork.savetoXMLnode" & vbCrLf _
                           & e.Message & vbCrLf & e.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares every data field but not hasError. VB string comparison treats Nothing and an empty
    ''' string as equal, so an unset comment matches an empty one. Passing Nothing throws
    ''' NullReferenceException.
    ''' </summary>
    Public Function isSameAs(ByVal anotherclass As clsExtraShiftWork) As Boolean
        If agentAbbr <> anotherclass.agentAbbr Then Return False
        If shiftDate <> anotherclass.shiftDate Then Return False
        If officeAbbr <> anotherclass.officeAbbr Then Return False
        If shiftAbbr <> anotherclass.shiftAbbr Then Return False
        If durationMinutes <> anotherclass.durationMinutes Then Return False
        If comment <> anotherclass.comment Then Return False
        Return True
    End Function

    Public Overrides Function toString() As String
        Dim myString As String = ""
        myString &= "agentAbbr = " & agentAbbr & "; "
        ' Here the date uses the current culture's default format, unlike the XML form.
        myString &= "shiftDate = " & shiftDate & "; "
        myString &= "officeAbbr = " & officeAbbr & "; "
        myString &= "shiftAbbr = " & shiftAbbr & "; "
        myString &= "durationMinutes = " & durationMinutes & "; "
        myString &= "comment = " & comment & "; "
        Return myString
    End Function

End Class
