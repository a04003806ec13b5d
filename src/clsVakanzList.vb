' Holds a collection of clsVakanz holiday entries, reads them from and writes them to a "holidays"
' XML element, and checks whether a date falls in any holiday. File loading gets a document from
' crypter.readXMLfile, picks the "holidays" element and passes it to loadfromXMLnode, which builds
' each clsVakanz and tracks the latest end date seen. Saving writes saveAsXMLnode's output into a
' memory stream between crypter's start and end calls. Errors are logged through MyLog and
' reported by Boolean returns and the hasError flag rather than thrown.
Partial Public Class clsVakanzList
    Public Property hasError As Boolean
    Public Property currentFileName As String
    Public Property Vakanz As List(Of clsVakanz)
    Public Property endOfLastHoliday As Date
    Public Property startOfFirstHoliday As Date

    Sub New()
        Vakanz = New List(Of clsVakanz)
    End Sub
    Sub New(ByVal fileName As String)
        Me.New
        ' hasError is the negation of the load result, and a failure is logged with the file name.
        ' Any entries added before an exception stay in the list.
        hasError = Not loadfromXMLfile(fileName)
        If hasError Then MyLog.NewError("Error reading from agent file: " & fileName)
    End Sub
    Sub New(ByVal node As Xml.XmlNode)
        Me.New
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Sub New(ByVal anotherclass As clsVakanzList)
        Me.New
        hasError = anotherclass.hasError
        currentFileName = anotherclass.currentFileName
        ' Each entry is rebuilt with the clsVakanz copy constructor, so the copy holds its own
        ' clsVakanz objects rather than sharing the source's.
        For i = 0 To anotherclass.Vakanz.Count - 1
            Vakanz.Add(New clsVakanz(anotherclass.Vakanz.Item(i)))
        Next
        endOfLastHoliday = anotherclass.endOfLastHoliday
        startOfFirstHoliday = anotherclass.startOfFirstHoliday
    End Sub

    Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' An empty argument falls back to currentFileName. If that is empty too, nothing is
            ' written and False is returned.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsVakanzList.saveToFile: No file name given")
                    Return False
                End If
                fileName = currentFileName
            End If
            Dim myStream As New IO.MemoryStream
            Dim myEncoding As New System.Text.UTF8Encoding(False)
            Dim xmlWriter As New Xml.XmlTextWriter(myStream, myEncoding)
            ' The XML is built in memory. crypter.saveXMLfile_start must run before the holidays
            ' element is written and saveXMLfile_end after it, and only the end call receives the
            ' target file name.
            crypter.saveXMLfile_start(myStream, xmlWriter)
            saveAsXMLnode(xmlWriter)
            crypter.saveXMLfile_end(myStream, xmlWriter, fileName)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsVakanzList.saveToFile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("holidays")
            For i = 0 To Vakanz.Count - 1
                Vakanz.Item(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsVakanzList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim XMLdoc As Xml.XmlDocument = crypter.readXMLfile(fileName)
            ' SelectNodes("*") returns the document's element children, so only a root element
            ' named holidays is read. Any other root is ignored, and the call still returns True
            ' with an empty list.
            For Each node As Xml.XmlNode In XMLdoc.SelectNodes("*")
                Select Case node.Name
                    Case "holidays"
                        hasError = Not loadfromXMLnode(node)
                End Select
            Next
            ' The name is remembered only after a successful read, so a later saveToFile with no
            ' argument writes back to the same file.
            currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbNewLine & "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            For Each xnode As Xml.XmlNode In node.ChildNodes
                Select Case xnode.Name
                    Case "#comment"
                        'Do nothing.
                    Case "holiday"
                        ' An entry whose own parsing failed is dropped and only sets this list's
                        ' hasError. The loop then continues with the next node.
                        Dim vak As New clsVakanz(xnode)
                        If vak.hasError Then
                            hasError = True
                        Else
                            Vakanz.Add(vak)
                            ' endOfLastHoliday grows to the largest end date among accepted
                            ' entries. For entries ending on day 10 and day 25, it ends at day 25.
                            If vak.endDate > endOfLastHoliday Then endOfLastHoliday = vak.endDate
                            If vak.startDate < startOfFirstHoliday Then startOfFirstHoliday = vak.startDate
                        End If
                    Case Else
                        MyLog.NewError("clsVakanzList.loadfromXMLnode: Invalid node name found:" & xnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsVakanzList.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function isDateInHoliday(ByVal queryDate As Date) As Boolean
        Dim isHoliday As Boolean = False
        For i = 0 To Vakanz.Count - 1
            ' Every entry is checked even after a match, because Or does not short-circuit. The
            ' result is True when any entry reports the date, and False for an empty list.
            isHoliday = isHoliday Or Vakanz.Item(i).isDateInHoliday(queryDate)
        Next
        Return isHoliday
    End Function


    Overrides Function ToString() As String
        Dim ret As String = ""
        ret &= "hasError = " & hasError & "; "
        ret &= "List Vakanz count: " & Vakanz.Count
        Return ret
    End Function
End Class
