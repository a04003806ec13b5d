''' <summary>
''' Keeps the list of clsWage entries held in a "wages" element and answers old and new wage lookups
''' by agent abbreviation. loadfromXMLnode builds one clsWage per "wage" child, skipping entries
''' that failed to parse and setting hasError. saveAsXMLnode writes each entry back after an
''' explanatory XML comment, and the copy constructor can shift every entry's new wage into its old
''' wage.
''' </summary>
Public Class clsWageList
    Property hasError As Boolean = False
    Property wages As List(Of clsWage)

    Sub New()
        wages = New List(Of clsWage)
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherClass As clsWageList, Optional ByVal shiftValues As Boolean = False)
        Me.New
        hasError = anotherClass.hasError
        For i = 0 To anotherClass.wages.Count - 1
            ' Entries are first copied unshifted into new clsWage objects and then shifted in
            ' place below. This gives the same values as passing shiftValues to each clsWage copy.
            wages.Add(New clsWage(anotherClass.wages.Item(i), False))
        Next
        If shiftValues Then
            For i = 0 To wages.Count - 1
                wages.Item(i).oldwage = wages.Item(i).newwage
                wages.Item(i).newwage = 0
            Next
        End If
    End Sub

    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("wages")
            ' On reload this comment arrives as a "#comment" node, which loadfromXMLnode skips, so
            ' it does not trigger the invalid-node log.
            xmlWriter.WriteComment("The complete list of all the agent wages (in minutes, since I don't like decimal values)")
            For i = 0 To wages.Count - 1
                wages.Item(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            For Each xnode As Xml.XmlNode In node.ChildNodes
                Select Case xnode.Name
                    Case "#comment"
                        'Do nothing
                    Case "wage"
                        ' This local shadows nothing in this class but holds a whole clsWage, not
                        ' the newwage value of an entry.
                        Dim newwage As New clsWage(xnode)
                        If newwage.hasError Then
                            hasError = True
                        Else
                            wages.Add(newwage)
                        End If
                    Case Else
                        MyLog.NewError("clsWageList.loadfromXMLnode: Invalid node name found:" & xnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function getOldWage(ByVal agentAbbr As String) As Integer
        ' The first entry with a matching abbreviation wins. An unknown agent yields 0, the same
        ' result as a stored wage of 0.
        For i = 0 To wages.Count - 1
            If wages.Item(i).agentAbbr = agentAbbr Then
                Return wages.Item(i).oldwage
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Follows the same lookup rules as getOldWage but returns the matched entry's newwage.
    ''' </summary>
    Public Function getNewWage(ByVal agentabbr As String) As Integer
        For i = 0 To wages.Count - 1
            If wages.Item(i).agentAbbr = agentabbr Then
                Return wages.Item(i).newwage
            End If
        Next
        Return 0
    End Function

    Overrides Function ToString() As String
        Return "Wage list count: " & wages.Count
    End Function
End Class
