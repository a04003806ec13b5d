' Models one special occurrence type as five text values: name, abbreviation, standard office,
' standard shift and colour value. It maps them to and from the attributes of a single
' "specialoccurrencetype" element. The node constructor reads the attributes and sets hasError
' only if that parse throws. The copy constructor copies each property.
Option Explicit On
Option Strict On

Imports System.Xml

Public Class clsSotype
    ''' <summary>
    ''' The node constructor sets this when parsing fails, and the copy constructor carries it over.
    ''' </summary>
    Public Property hasError As Boolean
    Public Property name As String
    Public Property abbr As String
    Public Property standardOffice As String
    Public Property standardShift As String
    Public Property colorValue As String

#Region "Construction"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Construct with an XML node
    ''' </summary>
    Public Sub New(node As XmlNode)
        ' False comes only from an exception, for example a node whose Attributes collection is
        ' Nothing, as for non-element nodes.
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Construct with another instance of this class
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsSotype)
        ' Strings are immutable, so copying the references gives a copy that cannot be changed
        ' through the source object.
        hasError = anotherclass.hasError
        name = anotherclass.name
        abbr = anotherclass.abbr
        standardOffice = anotherclass.standardOffice
        standardShift = anotherclass.standardShift
        colorValue = anotherclass.colorValue
    End Sub
#End Region

    ''' <summary>
    ''' Save as XML to an XmlWriter
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("specialoccurrencetype")
            ' Attribute names written here must match the Select Case labels in loadfromXMLnode
            ' for a save-then-load round trip to restore every property.
            xmlWriter.WriteAttributeString("abbr", abbr)
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteAttributeString("standardoffice", standardOffice)
            xmlWriter.WriteAttributeString("standardshift", standardShift)
            xmlWriter.WriteAttributeString("colorvalue", colorValue)
            xmlWriter.WriteEndElement()
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsSotype.saveAsXMLnode" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function loadfromXMLnode(node As System.Xml.XmlNode) As Boolean
        Try
            ' An attribute absent from the node leaves its property at Nothing, and an unknown
            ' attribute is logged without setting hasError.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "abbr"
                        abbr = node.Attributes(i).InnerText
                    Case "name"
                        Me.name = node.Attributes(i).InnerText
                    Case "standardoffice"
                        standardOffice = node.Attributes(i).InnerText
                    Case "standardshift"
                        standardShift = node.Attributes(i).InnerText
                    Case "colorvalue"
                        colorValue = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsSotype.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSotype.loadfromXMLnode" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each of hasError and four properties is followed by "; ", and colorValue is not included.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim theString As String = ""

        theString = theString & "hasError = " & Me.hasError & "; "
        theString = theString & "name = " & Me.name & "; "
        theString = theString & "abbr = " & Me.abbr & "; "
        theString = theString & "standardoffice = " & Me.standardOffice & "; "
        theString = theString & "standardshift = " & Me.standardShift & "; "

        Return theString
    End Function
End Class
