' Holds one agent's mail settings (names, address, which PDF and XLSX files to make, a row index
' and extra text) and converts them to and from a single agentemail XML element whose attributes
' carry every field. clsAgentEmailList builds one instance per agentemail child through the
' XmlNode constructor and writes each back with saveAsXMLnode, so attribute names must match
' between the save and load methods. A failure to read a node is signalled through hasError rather
' than an exception.
Option Strict On

Imports System.Xml

Public Class clsAgentEmail
    ''' <summary>
    ''' Set to True only by the XmlNode constructor when loading fails; the list class leaves out
    ''' records that carry it.
    ''' </summary>
    Public Property hasError As Boolean
    Public Property agentAbbr As String
    Public Property agentFullName As String
    Public Property createPDF As Boolean
    Public Property createXLSX As Boolean
    Public Property pdfFileName As String
    Public Property xlsxFileName As String
    Public Property agentEmail As String
    Public Property sendEmail As Boolean
    Public Property rowIndex As Integer
    Public Property additionalText As String

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Attributes missing from the node keep their defaults: Nothing for strings, False for flags
    ''' and 0 for rowIndex.
    ''' </summary>
    Public Sub New(node As XmlNode)
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies every property one by one; strings are immutable, so later changes to either object
    ''' do not affect the other.
    ''' </summary>
    Public Sub New(anotherclass As clsAgentEmail)
        Me.New()
        hasError = anotherclass.hasError
        agentAbbr = anotherclass.agentAbbr
        agentFullName = anotherclass.agentFullName
        createPDF = anotherclass.createPDF
        createXLSX = anotherclass.createXLSX
        pdfFileName = anotherclass.pdfFileName
        xlsxFileName = anotherclass.xlsxFileName
        agentEmail = anotherclass.agentEmail
        sendEmail = anotherclass.sendEmail
        rowIndex = anotherclass.rowIndex
        additionalText = anotherclass.additionalText
    End Sub

    ''' <summary>
    ''' Expects the writer to be positioned where an element may start, such as inside the
    ''' agentemaillist element opened by the list class. Flags are written as "1" or "0" and
    ''' rowIndex as decimal text, e.g. createPDF True and rowIndex 3 give createpdf="1" and
    ''' rowindex="3".
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("agentemail")
            xmlWriter.WriteAttributeString("agentabbr", agentAbbr)
            xmlWriter.WriteAttributeString("agentfullname", agentFullName)
            xmlWriter.WriteAttributeString("createpdf", CStr(IIf(createPDF, "1", "0")))
            xmlWriter.WriteAttributeString("pdffilename", pdfFileName)
            xmlWriter.WriteAttributeString("createxlsx", CStr(IIf(createXLSX, "1", "0")))
            xmlWriter.WriteAttributeString("xlsxfilename", xlsxFileName)
            xmlWriter.WriteAttributeString("agentemail", agentEmail)
            xmlWriter.WriteAttributeString("sendemail", CStr(IIf(sendEmail, "1", "0")))
            xmlWriter.WriteAttributeString("rowindex", CStr(rowIndex))
            xmlWriter.WriteAttributeString("additionaltext", additionalText)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentEmail.saveAsXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Matches attributes by name, so their order in the file does not matter and an unknown
    ''' attribute is only logged. A flag is True only for the exact text "1", so "true" or "yes"
    ''' reads as False. A non-numeric rowindex makes CInt throw, and the method returns False after
    ''' earlier attributes have already been assigned.
    ''' </summary>
    Private Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For ctr As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(ctr).Name
                    Case "agentabbr"
                        agentAbbr = node.Attributes(ctr).InnerText()
                    Case "agentfullname"
                        agentFullName = node.Attributes(ctr).InnerText()
                    Case "createpdf"
                        createPDF = node.Attributes(ctr).InnerText() = "1"
                    Case "pdffilename"
                        pdfFileName = node.Attributes(ctr).InnerText()
                    Case "createxlsx"
                        createXLSX = node.Attributes(ctr).InnerText() = "1"
                    Case "xlsxfilename"
                        xlsxFileName = node.Attributes(ctr).InnerText()
                    Case "agentemail"
                        agentEmail = node.Attributes(ctr).InnerText()
                    Case "sendemail"
                        sendEmail = node.Attributes(ctr).InnerText() = "1"
                    Case "rowindex"
                        rowIndex = CInt(node.Attributes(ctr).InnerText())
                    Case "additionaltext"
                        additionalText = node.Attributes(ctr).InnerText()
                    Case Else
                        'ignore
                        MyLog.NewError("clsAgentEmail.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(ctr).Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Single-line dump for logging; flags appear as True or False, not as the "1" or "0" used in
    ''' the XML.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String = ""
        result &= "hasError = " & CStr(hasError) & "; "
        result &= "agentAbbr = " & agentAbbr & "; "
        result &= "agentFullName = " & agentFullName & "; "
        result &= "createPDF = " & CStr(createPDF) & "; "
        result &= "pdfFileName = " & pdfFileName & "; "
        result &= "createXLSX = " & CStr(createXLSX) & "; "
        result &= "xlsxFileName = " & xlsxFileName & "; "
        result &= "agentEmail = " & agentEmail & "; "
        result &= "sendEmail = " & CStr(sendEmail) & "; "
        result &= "rowIndex = " & CStr(rowIndex) & "; "
        result &= "additionalText = " & additionalText & "; "
        Return result
    End Function

End Class
