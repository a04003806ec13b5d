' Keeps an in-memory list of shift types and moves it to and from XML. Loading can start from a
' file: loadfromFile parses the document, finds the top-level "shifttypes" element and passes it
' to loadfromXMLnode. It can also start from a node passed in directly. In both cases each
' "shifttype" child becomes a clsShiftType, which is added only if it reports no error. Saving
' writes a "shifttypes" element containing each entry's own XML, and saveToFile can wrap it in a
' file. saveToFile falls back on the name recorded by the last successful loadfromFile. Failures
' are logged through MyLog and reported through Boolean results and the hasError flag rather than
' thrown.
Option Explicit On
Option Strict On

Imports System.Xml

Public Class clsShiftTypeList
    ''' <summary>
    ''' Once set, by a failed load or a rejected entry, this flag is never cleared by the class.
    ''' </summary>
    Public Property hasError As Boolean = False
    ''' <summary>
    ''' Set only at the end of a successful loadfromFile; saveToFile uses it when called without a
    ''' name, and an empty value means no file is known.
    ''' </summary>
    Public Property currentFileName As String = ""
    ''' <summary>
    ''' An entry's position in this list is the index that getShiftTypeIndex returns.
    ''' </summary>
    Public Property shifttype As List(Of clsShiftType) = New List(Of clsShiftType)

#Region "Construction"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Initialize with the XML node
    ''' </summary>
    Public Sub New(node As XmlNode)
        ' The result is False only when an exception occurs; invalid entries are skipped, set
        ' hasError and still give True.
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Initialize with the file name
    ''' </summary>
    Public Sub New(fileName As String)
        ' On failure currentFileName stays empty, so a later saveToFile() with no argument logs an
        ' error and returns False.
        If Not Me.loadfromFile(fileName) Then
            MyLog.NewError("Error reading from file: " & fileName)
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    Public Sub New(anotherClass As clsShiftTypeList)
        hasError = anotherClass.hasError
        currentFileName = anotherClass.currentFileName

        ' Each entry goes through clsShiftType's copy constructor, so the new list holds new
        ' objects rather than the source's items.
        For idx As Integer = 0 To anotherClass.shifttype.Count - 1
            shifttype.Add(New clsShiftType(anotherClass.shifttype.Item(idx)))
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Save it as an XML node to the passed xmlwriter
    ''' </summary>
    ''' <returns>True if success</returns>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shifttypes")
            xmlWriter.WriteComment("The complete list of all the shift types")

            ' Entries are written in list order, and a False result from an individual entry's
            ' save is ignored here.
            For index As Integer = 0 To Me.shifttype.Count - 1
                Me.shifttype.Item(index).saveAsXMLnode(xmlWriter)
            Next

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Save the current shifttype list to an XML file.
    ''' </summary>
    ''' <returns>True if success</returns>
    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try

            ' An empty argument falls back to currentFileName; if both are empty, nothing is
            ' created and False is returned.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsShiftTypeList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If

            Using xmlWriter As New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            ' Passing True writes standalone="yes" in the XML declaration.
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.Indentation = 4

            ' Returning inside Using still disposes the writer, so a partly written file is closed
            ' rather than left open.
            If Not Me.saveAsXMLnode(xmlWriter) Then Return False

            xmlWriter.Close()
            End Using
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbNewLine &
                           "Parameter fileName = " & fileName & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' New entries are appended without clearing the list first, so loading the same node twice
    ''' duplicates every entry.
    ''' </summary>
    Public Function loadfromXMLnode(node As System.Xml.XmlNode) As Boolean
        Try
            For Each sub1 As Xml.XmlNode In node.ChildNodes
                Select Case sub1.Name
                    Case "#comment"
                    Case "shifttype"
                        Dim shiftTyp As New clsShiftType(sub1)
                        If shiftTyp.hasError Then
                            Me.hasError = True
                        Else
                            Me.shifttype.Add(shiftTyp)
                        End If
                    ' Unknown child names are only logged; they neither set hasError nor make the
                    ' result False.
                    Case Else
                        MyLog.NewError("clsShiftTypeList.loadfromXMLnode: Invalid node name found:" & sub1.Name)
                End Select
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine &
                           "Parameter node = " & Left(node.ToString(), 35) & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load the open data-file
    ''' </summary>
    ''' <returns>True if successful load file</returns>
    Public Function loadfromFile(fileName As String) As Boolean
        Try
            Dim doc As New XmlDocument
            ' With no resolver, external resources such as DTDs referenced by the file are not
            ' fetched during Load.
            doc.XmlResolver = Nothing
            Using fs As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            doc.Load(fs)

            ' Only top-level elements named "shifttypes" are read; a document without one loads
            ' nothing yet still returns True and records the file name.
            For Each mainNode As XmlNode In doc.ChildNodes
                Select Case mainNode.Name
                    Case "shifttypes"
                        ' Returning here skips the currentFileName assignment, and the Using block
                        ' still releases the stream.
                        If Not loadfromXMLnode(node:=mainNode) Then
                            hasError = True
                            Return False
                        End If
                End Select
            Next

            fs.Close()
            fs.Dispose()
            End Using

            currentFileName = fileName

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromFile" & vbNewLine &
                           "Parameter fileName = " & fileName & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Get the index of the shift type given the abbreviation
    ''' </summary>
    ''' <returns>The index, or -1 if not found</returns>
    Public Function getShiftTypeIndex(ByVal abbr As String) As Integer
        ' "free" is an alias for the "-" abbreviation, so getShiftTypeIndex("free") returns the
        ' index of the entry whose abbreviation is "-".
        If abbr = "free" Then abbr = "-"

        For idx As Integer = 0 To Me.shifttype.Count - 1
            If Me.shifttype.Item(idx).abbreviation = abbr Then
                Return idx
            End If
        Next
        ' -1 means no entry matched, and callers must check for it before indexing the list.
        Return -1
    End Function

    Public Overrides Function ToString() As String
        Return "Shift types count: " & Me.shifttype.Count
    End Function
End Class
