' Holds one competence assessment, an office abbreviation paired with a date, and moves it to and
' from a competenceassessment XML element whose two attributes are office and validdate. Objects
' are built from an XML node, from a copy of another object, or from an office and a date. The
' node constructor logs an error and sets hasError when loading fails. saveAsXMLnode writes the
' same attribute names that the loader reads back.
Imports System.Xml

Public Class clsCompetenceAssessment

#Region "Properties"
    Public Property hasError As Boolean

    Public Property office As String

    Public Property validDate As Date

#End Region

#Region "New"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loading fails only on an exception, such as a validdate that is not in dd.MM.yyyy form; an
    ''' attribute missing from the node just leaves its default value.
    ''' </summary>
    Public Sub New(node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(anotherclass As clsCompetenceAssessment)
        Me.New()
        hasError = anotherclass.hasError
        office = anotherclass.office
        validDate = anotherclass.validDate
    End Sub

    Public Sub New(officeAbbr As String, inDate As Date)
        Me.New()
        office = officeAbbr
        validDate = inDate
    End Sub

#End Region


    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("competenceassessment")
            xmlWriter.WriteAttributeString("office", office)
            ' The date is written day-first as dd.MM.yyyy, and the loader reads it back in that
            ' format, whatever the current culture.
            xmlWriter.WriteAttributeString("validdate", validDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCompetenceAssessment.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Attributes are matched by exact name; an unknown one is logged and skipped, and the load
    ''' still returns True.
    ''' </summary>
    Private Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For attNum = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(attNum).Name
                    Case "office"
                        office = node.Attributes(attNum).InnerText
                    Case "validdate"
                        validDate = Date.ParseExact(node.Attributes(attNum).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case Else
                        MyLog.NewError("clsCompetenceAssessment.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(attNum).Name)
                End Select
            Next attNum
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCompetenceAssessment.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the office abbreviation in the application's office types and returns that entry's
    ''' name, so the result depends on getOffice finding an entry for it.
    ''' </summary>
    Public Function getDisplayString() As String
        Return mysett.officetypes.getOffice(office).name
    End Function

    Public Overrides Function ToString() As String
        Dim str As String
        str = ""
        str = str & "office = " & office & "; "
        ' CStr formats the date with the current culture, unlike the fixed dd.MM.yyyy format used
        ' in the XML.
        str = str & "validDate = " & CStr(validDate) & "; "
        Return str
    End Function

End Class
