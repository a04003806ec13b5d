' Holds an ordered list of clsExtraShiftWork entries and loads or saves them as one
' extrashiftworklist element whose children are extrashiftwork elements. Loading takes an
' XmlDocument from crypter.readXMLfile and parses its root element. Saving writes into a memory
' stream between crypter.saveXMLfile_start and crypter.saveXMLfile_end, and the second call
' receives the target file name. The file name of the last successful load is kept in
' currentFileName and is used when saveToXmlFile gets no name. Errors are logged and become False
' returns or hasError instead of exceptions.
Imports Shift_plan.modGeneral
Imports System.Xml
Imports System.IO
Imports System.Text

Public Class clsExtraShiftWorkList

    ' class for data from settings xml

    ' propertiy hasError will be set if any error occurs in any function of this class
    Public Property hasError As Boolean
    Public Property currentFileName As String
    Public Property extraShiftWorkList As List(Of clsExtraShiftWork)

    Public Sub New()
        extraShiftWorkList = New List(Of clsExtraShiftWork)
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New()
        hasError = Not loadFromXmlFile(fileName)
        If hasError Then
            MyLog.NewError("Error reading from settings file: " & fileName)
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsExtraShiftWorkList)
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.currentFileName = anotherclass.currentFileName
        ' Each entry is copied through the clsExtraShiftWork copy constructor, so the new list
        ' holds separate objects and editing them leaves the source untouched.
        For i = 0 To anotherclass.extraShiftWorkList.Count - 1
            Me.extraShiftWorkList.Add(New clsExtraShiftWork(anotherclass.extraShiftWorkList(i)))
        Next
    End Sub

    Public Function loadFromXmlFile(Optional ByVal fileName As String = "") As Boolean
        ' load settings from xml file
        ' returns true if successful
        Try
            Dim myXMLdoc As XmlDocument = crypter.readXMLfile(fileName)
            Dim obj As XmlNode
            ' SelectNodes("*") on the document yields its root element. A root named
            ' extrashiftworklist is parsed; any other root is ignored without error, and the load
            ' still returns True.
            For Each obj In myXMLdoc.SelectNodes("*")
                If obj.Name = "extrashiftworklist" Then hasError = Not loadfromXMLnode(obj)
            Next
            ' Set only after the read succeeded, so a failed load keeps the previous name.
            Me.currentFileName = fileName
            Return True
        Catch e As Exception
            MyLog.NewError("Function: clsextrashiftworklist.loadFromXmlFile" & vbCrLf _
                           & e.Message & vbCrLf & e.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        ' load settings from xml node child list
        ' returns true if successful
        Try
            Dim i As Integer
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case Else
                        MyLog.NewError("clsExtraShiftWorkList.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next i
            Dim obj As XmlNode
            ' Entries are appended to the existing list, which is not cleared first, so loading
            ' twice into the same instance gives each entry twice.
            For Each obj In node.ChildNodes
                Select Case obj.Name
                    Case "extrashiftwork"
                        Dim myESW As New clsExtraShiftWork(obj)
                        ' An entry whose constructor set hasError is left out. The failure is only
                        ' logged, and this method still returns True.
                        If Not myESW.hasError Then Me.extraShiftWorkList.Add(myESW)
                    Case Else
                        MyLog.NewError("clsExtraShiftWorkList.loadfromXMLnode: Invalid child node name found:" & obj.Name)
                End Select
            Next
            Return True
        Catch e As Exception
            MyLog.NewError("Function: clsExtraShiftWorkList.loadfromXMLnode" & vbCrLf _
                                           & e.Message & vbCrLf & e.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveToXmlFile(Optional ByVal fileName As String = "") As Boolean
        ' save settings to xml file
        ' returns true if successful
        Try
            ' Nothing also counts as empty here, because VB compares Nothing as equal to an empty
            ' string.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsExtraShiftWorkList.saveToXmlFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If
            Dim stream As New MemoryStream()
            ' The False argument means no byte order mark is written.
            Dim UTF8 As New UTF8Encoding(False)
            Dim xmlWriter As New XmlTextWriter(stream, UTF8)
            ' These three calls must run in this order: the writer is prepared, the list element
            ' is written into the memory stream, and saveXMLfile_end receives the stream and the
            ' target file name.
            crypter.saveXMLfile_start(stream, xmlWriter)
            saveAsXMLnode(xmlWriter)
            crypter.saveXMLfile_end(stream, xmlWriter, fileName)
            Return True
        Catch e As Exception
            MyLog.NewError("Function: clsSettings.saveToXmlFile" & vbCrLf _
                           & "Parameter fileName = " & fileName & vbCrLf _
                           & e.Message & vbCrLf & e.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByVal xmlWriter As XmlTextWriter) As Boolean
        ' save as xml node
        ' returns true if successful
        Try
            ' An empty list still writes an empty extrashiftworklist element, which loads back as
            ' an empty list.
            xmlWriter.WriteStartElement("extrashiftworklist")
            Dim i As Integer
            For i = 0 To extraShiftWorkList.Count - 1
                extraShiftWorkList(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch e As Exception
            MyLog.NewError("Function: clsExtraShiftWorkList.savetoXMLnode" & vbCrLf _
                           & e.Message & vbCrLf & e.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists of different length return False before any entry is compared. The check is
    ''' order-sensitive, so lists [A, B] and [B, A] compare unequal.
    ''' </summary>
    Public Function isSameAs(ByVal anotherclass As clsExtraShiftWorkList) As Boolean
        If extraShiftWorkList.Count <> anotherclass.extraShiftWorkList.Count Then Return False
        For i = 0 To extraShiftWorkList.Count - 1
            If Not extraShiftWorkList(i).isSameAs(anotherclass.extraShiftWorkList(i)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reports only the number of entries.
    ''' </summary>
    Public Overrides Function toString() As String
        Dim myString As String = ""
        myString &= "List extraShiftWorkList: " & extraShiftWorkList.Count & "; "
        Return myString
    End Function

End Class
