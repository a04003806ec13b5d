' Describes one named colour scheme of foreground, background and line colours, plus a
' three-character colorContents code that says which of them apply. Its state comes from the
' attributes of one "color" XML element through the node constructor, and saveAsXMLnode writes the
' same attributes back, while getColors and getBrushesAndPen hand the colours to drawing code.
Imports System.Xml

Public Class clsColor
    Public Property hasError As Boolean
    Public Property name As String
    Public Property description As String
    Public Property colorContents As String
    Public Property forecolor As System.Drawing.Color
    Public Property backcolor As System.Drawing.Color
    Public Property linecolor As System.Drawing.Color
    Public Property isShiftColor As Boolean
    Public ReadOnly Property hasForeColor As Boolean
        Get
            Return _hasForeColor
        End Get
    End Property
    ''' <summary>
    ''' The three flags are private, so they change only through loadfromXMLnode or the copy
    ''' constructor; assigning colorContents afterwards leaves them as they were.
    ''' </summary>
    Private _hasForeColor As Boolean
    Public ReadOnly Property hasBackColor As Boolean
        Get
            Return _hasBackColor
        End Get
    End Property
    Private _hasBackColor As Boolean
    Public ReadOnly Property hasLineColor As Boolean
        Get
            Return _hasLineColor
        End Get
    End Property
    Private _hasLineColor As Boolean

    Public Sub New()
        Me.colorContents = ""
        ' Defaults that stay in effect when the XML omits a colour attribute: black text on white
        ' with a grey line.
        Me.forecolor = Color.Black
        Me.backcolor = Color.White
        Me.linecolor = Color.Gray
        Me.isShiftColor = False
        Me._hasForeColor = False
        Me._hasBackColor = False
        Me._hasLineColor = False
    End Sub

    Public Sub New(ByVal node As XmlNode)
        Me.New()
        ' Failures inside loadfromXMLnode surface through hasError, which clsColorList checks
        ' before adding the colour.
        If Not Me.loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsColor)
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.name = anotherclass.name
        Me.description = anotherclass.description
        Me.colorContents = anotherclass.colorContents
        Me.forecolor = anotherclass.forecolor
        Me.backcolor = anotherclass.backcolor
        Me.linecolor = anotherclass.linecolor
        Me.isShiftColor = anotherclass.isShiftColor
        Me._hasForeColor = anotherclass._hasForeColor
        Me._hasBackColor = anotherclass._hasBackColor
        Me._hasLineColor = anotherclass._hasLineColor
    End Sub


    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("color")

            xmlWriter.WriteAttributeString("name", Me.name)
            xmlWriter.WriteAttributeString("colorcontents", Me.colorContents)
            ' Colours are stored as "R,G,B" decimal triples and alpha is dropped, so a colour with
            ' alpha 128 and RGB 10,20,30 is saved as "10,20,30" and reloads fully opaque.
            xmlWriter.WriteAttributeString("forecolor", getColorRGBString(Me.forecolor))
            xmlWriter.WriteAttributeString("backcolor", getColorRGBString(Me.backcolor))
            xmlWriter.WriteAttributeString("linecolor", getColorRGBString(Me.linecolor))
            ' Written as "1" or "0" to match the loader, which treats only "1" as True.
            xmlWriter.WriteAttributeString("isshiftcolor", IIf(Me.isShiftColor, "1", "0"))
            xmlWriter.WriteAttributeString("description", Me.description)

            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            ' Attributes vom übergeordneten Node laden
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes.Item(i).Name
                    Case "name"
                        Me.name = node.Attributes.Item(i).InnerText
                    Case "colorcontents"
                        Me.colorContents = node.Attributes.Item(i).InnerText
                        ' Each Like pattern requires exactly three characters, one position per
                        ' colour. "FB-" sets fore and back but not line, while "F" or "FBLX" sets
                        ' none.
                        Me._hasForeColor = Me.colorContents Like "F??"
                        Me._hasBackColor = Me.colorContents Like "?B?"
                        Me._hasLineColor = Me.colorContents Like "??L"
                    Case "forecolor"
                        ' The parts are converted implicitly to integers. Fewer than three parts,
                        ' a non-numeric part, or a value outside 0 to 255 throws, and the Catch
                        ' turns that into a False result and therefore hasError.
                        Dim rgb As String() = Split(node.Attributes.Item(i).InnerText, ",")
                        Me.forecolor = Color.FromArgb(rgb(0), rgb(1), rgb(2))
                    Case "backcolor"
                        Dim rgb As String() = Split(node.Attributes.Item(i).InnerText, ",")
                        Me.backcolor = Color.FromArgb(rgb(0), rgb(1), rgb(2))
                    Case "linecolor"
                        Dim rgb As String() = Split(node.Attributes.Item(i).InnerText, ",")
                        Me.linecolor = Color.FromArgb(rgb(0), rgb(1), rgb(2))
                    Case "isshiftcolor"
                        Me.isShiftColor = node.Attributes.Item(i).InnerText = "1"
                    Case "description"
                        Me.description = node.Attributes.Item(i).InnerText
                    Case Else
                        ' Unknown attributes are logged but do not fail the load.
                        MyLog.NewError("clsColor.loadfromXMLnode: Invalid attribute name found:" & node.Attributes.Item(i).Name)
                End Select
            Next i

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsColor.loadfromXMLnode" & vbNewLine _
                           & ex.Message & vbNewLine _
                           & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function getColorRGBString(ByVal col As System.Drawing.Color) As String
        Return col.R & "," & col.G & "," & col.B
    End Function

    Public Sub getColors(ByRef outforecolor As System.Drawing.Color, ByRef outbackColor As System.Drawing.Color, ByRef outlineColor As System.Drawing.Color)
        outforecolor = Me.forecolor
        outbackColor = Me.backcolor
        outlineColor = Me.linecolor
    End Sub

    Public Sub getBrushesAndPen(ByRef outforecolor As System.Drawing.Brush, ByRef outbackColor As System.Drawing.Brush, ByRef outlineColor As System.Drawing.Pen)
        ' Each call allocates new GDI+ objects that the caller owns; Brush and Pen are
        ' IDisposable.
        outforecolor = New SolidBrush(Me.forecolor)
        outbackColor = New SolidBrush(Me.backcolor)
        outlineColor = New Pen(Me.linecolor)
    End Sub

    Public Overrides Function ToString() As String
        Dim strout As String = ""
        strout &= "hasError = " & Me.hasError & "; "
        strout &= "name = " & Me.name & "; "
        strout &= "description = " & Me.description
        Return strout
    End Function
End Class
