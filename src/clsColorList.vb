' Holds the list of clsColor schemes read from an XML file whose root element is "colors", and
' looks them up by name or by position for drawing. loadfromXMLfile opens the file and passes the
' root to loadfromXMLnode, which builds one clsColor per "color" child. saveToFile opens a writer,
' and saveAsXMLnode writes the colours back in list order. Name lookups ignore case and return the
' first match, and errors go to MyLog.NewError and the hasError flag rather than being thrown.
Imports System.Xml

Public Class clsColorList
    Public Property hasError As Boolean
    Public Property colors As List(Of clsColor)
    Public Property currentFileName As String

    Public Sub New()
        ' Only the list is created. currentFileName stays Nothing, which VB string comparison
        ' treats as equal to "", so saveToFile called without a name refuses to write.
        Me.colors = New List(Of clsColor)
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New()
        ' A failed file load is logged but does not set hasError, and the list is left empty.
        If Not Me.loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from conge file: " & fileName)
        End If
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsColorList)
        Me.New()
        Me.hasError = anotherclass.hasError
        ' Each colour is rebuilt through the clsColor copy constructor, so the two lists share no
        ' clsColor instances.
        For i As Integer = 0 To anotherclass.colors.Count - 1
            Me.colors.Add(New clsColor(anotherclass.colors(i)))
        Next i
        Me.currentFileName = anotherclass.currentFileName
    End Sub

    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim myXMLdocument As New System.Xml.XmlDocument
            myXMLdocument.XmlResolver = Nothing
            ' Opened for reading only; the Using block releases the file even when parsing throws.
            Using fs As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            myXMLdocument.Load(fs)
            Dim xnode As XmlNode
            ' Only a root named "colors" is loaded. Any other root leaves the list empty, yet the
            ' call returns True and records the file name.
            For Each xnode In myXMLdocument.SelectNodes("*")
                If xnode.Name = "colors" Then
                    If Not Me.loadfromXMLnode(xnode) Then Me.hasError = True
                End If
            Next

            Me.currentFileName = fileName

            fs.Close()
            fs.Dispose()
            End Using

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsColorList.loadfromXMLfile" & vbNewLine _
                           & "Parameter fileName = " & fileName & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean

        Dim childNode As XmlNode
        Dim col As clsColor
        Try
            ' Comment nodes are skipped and unknown elements are logged and skipped. A colour that
            ' reports hasError is left out, and the list's hasError is set.
            For Each childNode In node.ChildNodes
                Select Case childNode.Name
                    Case "#comment"
                        ' Nichts tun
                    Case "color"
                        ' Eine neue Farbe
                        col = New clsColor(childNode)
                        If col.hasError Then
                            Me.hasError = True
                        Else
                            Me.colors.Add(col)
                        End If
                    Case Else
                        MyLog.NewError("clsColorList.loadfromXMLnode: Invalid node name found:" & childNode.Name)
                End Select
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsColorList.loadfromXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean

        Try
            ' An empty fileName falls back to currentFileName; with neither available, False is
            ' returned before any file is created.
            If fileName = "" Then
                ' Zu speichernden Dateinamen herausfinden 
                If Me.currentFileName = "" Then
                    MyLog.NewError("clsColorList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = Me.currentFileName
                End If
            End If

            Dim xmlWriter As XmlTextWriter
            xmlWriter = New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.Indentation = 4

            Dim saved As Boolean = Me.saveAsXMLnode(xmlWriter)

            xmlWriter.Close()

            Return saved
        Catch ex As Exception
            MyLog.NewError("Function: clsColorList.saveToFile" & vbNewLine _
                           & "Parameter fileName = " & fileName & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean

        Try
            ' Unlike the agent list, no comment is written inside the "colors" element;
            ' loadfromXMLnode accepts the output either way.
            xmlWriter.WriteStartElement("colors")
            For i As Integer = 0 To Me.colors.Count - 1
                Me.colors(i).saveAsXMLnode(xmlWriter)
            Next i
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The optional ByRef outlineColor lets callers ask only for the fore and back colours; when it
    ''' is omitted, the line colour goes to a discarded temporary.
    ''' </summary>
    Public Function getColors(ByVal queryname As String, _
                                     ByRef outforecolor As System.Drawing.Color, _
                                     ByRef outbackColor As System.Drawing.Color, _
                                     Optional ByRef outlineColor As Color = Nothing) As Boolean
        For i As Integer = 0 To Me.colors.Count - 1
            ' Case-insensitive, and with duplicate names the first entry wins. On no match the out
            ' parameters are left untouched, an error is logged and False is returned.
            If UCase(Me.colors(i).name) = UCase(queryname) Then
                Me.colors(i).getColors(outforecolor, outbackColor, outlineColor)
                Return True
            End If
        Next i

        MyLog.NewError("Invalid color code found: " & queryname)
        Return False
    End Function

    Public Function getColors(ByVal colIndex As Integer, _
                                     ByRef outforecolor As System.Drawing.Color, _
                                     ByRef outbackColor As System.Drawing.Color, _
                                     ByRef outlineColor As System.Drawing.Color) As Boolean
        ' The valid range is 0 to Count-1. A -1 from getColorIndex, or any other out-of-range
        ' index, returns False without logging.
        If colIndex >= 0 AndAlso colIndex <= Me.colors.Count - 1 Then
            Me.colors(colIndex).getColors(outforecolor, outbackColor, outlineColor)
            Return True
        End If

        Return False
    End Function

    Public Function getBrushesAndPen(ByVal queryname As String, _
                                    ByRef outforecolor As System.Drawing.Brush, _
                                    ByRef outbackColor As System.Drawing.Brush, _
                                    ByRef outlineColor As System.Drawing.Pen) As Boolean
        For i As Integer = 0 To Me.colors.Count - 1
            ' Same lookup as getColors by name, but it yields new Brush and Pen objects that the
            ' caller owns.
            If UCase(Me.colors(i).name) = UCase(queryname) Then
                Me.colors(i).getBrushesAndPen(outforecolor, outbackColor, outlineColor)
                Return True
            End If
        Next i

        MyLog.NewError("Invalid color code found: " & queryname)
        Return False
    End Function

    Public Function getColorIndex(ByVal queryname As String) As Integer
        For i As Integer = 0 To Me.colors.Count - 1
            ' Same case-insensitive first-match rule as getColors; returns -1 on no match without
            ' logging, which pairs with the index overload of getColors.
            If UCase(Me.colors(i).name) = UCase(queryname) Then
                Return i
            End If
        Next i

        Return -1
    End Function


End Class
