' Holds the settings of one office type and turns them into an officetype XML element and back;
' the list class writes and reads these elements one at a time. Every constructor runs the
' parameterless one first, so possibleShiftTypes always starts as an empty list before anything is
' loaded or copied. If the node constructor's load fails, the object is kept but hasError is set,
' and the list uses that flag to decide whether to keep the entry.
Imports System.Xml

Public Class clsOfficeType
    Public Property hasError As Boolean = False
    Public Property name As String
    Public Property abbreviation As String
    Public Property isOperational As Boolean
    Public Property isWorkingOffice As Boolean
    Public Property isRestricted As Boolean
    Public Property requiresCompetenceAssessment As Boolean
    ''' <summary>
    ''' Number of days or other units is not stated in the code; on load a nonzero value also sets
    ''' requiresCompetenceAssessment, which is never written to XML on its own.
    ''' </summary>
    Public Property caValidity As Integer
    Public Property possibleShiftTypes As clsPossibleShiftTypeList

    '-------------------------------------------------------------
    '--Constructors
    '-------------------------------------------------------------
    Public Sub New()
        possibleShiftTypes = New clsPossibleShiftTypeList
    End Sub
    Public Sub New(node As XmlNode)
        ' The empty shift type list made here stays in place when the node has no
        ' possibleshifttypes child.
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    Public Sub New(ByVal anotherClass As clsOfficeType)
        Me.New()
        hasError = anotherClass.hasError
        name = anotherClass.name
        abbreviation = anotherClass.abbreviation
        isOperational = anotherClass.isOperational
        isWorkingOffice = anotherClass.isWorkingOffice
        isRestricted = anotherClass.isRestricted
        requiresCompetenceAssessment = anotherClass.requiresCompetenceAssessment
        caValidity = anotherClass.caValidity
        ' The copy gets its own list object through the list's copy constructor instead of sharing
        ' the source's list.
        possibleShiftTypes = New clsPossibleShiftTypeList(anotherClass.possibleShiftTypes)
    End Sub

    '-------------------------------------------------------------
    '--Save and load functions
    '-------------------------------------------------------------
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("officetype")
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteStartElement("abbreviation") : xmlWriter.WriteString(abbreviation) : xmlWriter.WriteEndElement()
            ' Booleans are written as "1" or "0", and loadfromXMLnode treats only the exact text
            ' "1" as true.
            xmlWriter.WriteStartElement("restricted") : xmlWriter.WriteString(CStr(IIf(isRestricted, "1", "0"))) : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("workingoffice") : xmlWriter.WriteString(CStr(IIf(isWorkingOffice, "1", "0"))) : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("operational") : xmlWriter.WriteString(CStr(IIf(isOperational, "1", "0"))) : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("cavalidity") : xmlWriter.WriteString(CStr(caValidity)) : xmlWriter.WriteEndElement()
            ' The shift type list writes its own element inside officetype, so it must come before
            ' the closing WriteEndElement.
            possibleShiftTypes.saveAsXMLnode(xmlWriter)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function
    Public Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            'Attributes
            Dim ia As Integer
            For ia = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(ia).Name
                Case "name" : name = node.Attributes(ia).InnerText
                ' An unknown attribute is only logged and does not make the load return False.
                Case Else : MyLog.NewError("clsOfficeTypes.loadfromXMLnode: Invalid attribute name found: " & node.Attributes(ia).Name)
                End Select
            Next

            'Children
            Dim CH As XmlNode
            Dim tmp As Integer
            For Each CH In node.ChildNodes
                Select Case CH.Name
                Case "abbreviation" : abbreviation = CH.InnerText
                Case "restricted" : isRestricted = (CH.InnerText = "1")
                Case "workingoffice" : isWorkingOffice = (CH.InnerText = "1")
                Case "operational" : isOperational = (CH.InnerText = "1")
                ' For example, "0" gives caValidity 0 with no assessment and "12" gives 12 with
                ' assessment; non-numeric text makes CInt throw, the Catch returns False, and the
                ' node constructor then sets hasError.
                Case "cavalidity" : tmp = CInt(CH.InnerText) : requiresCompetenceAssessment = Not (tmp = 0) : caValidity = tmp
                ' This replaces the empty list made by the constructor rather than adding to it.
                Case "possibleshifttypes" : possibleShiftTypes = New clsPossibleShiftTypeList(CH)
                Case Else : MyLog.NewError("clsOfficeTypes.loadfromXMLnode: Invalid node name found: " & CH.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function

    '-------------------------------------------------------------
    '--Useful functions
    '-------------------------------------------------------------
    Public Function getPossibleShiftTypeIndex(ByVal abbr As String) As Integer
        Dim i As Integer
        ' Matches on the shift type's name, not its displayed text, and returns the first matching
        ' index, or -1 when none matches.
        For i = 0 To possibleShiftTypes.possibleShiftTypes.Count - 1
            If possibleShiftTypes.possibleShiftTypes(i).name = abbr Then Return i
        Next
        Return -1
    End Function

    '-------------------------------------------------------------
    '--Overwritten functions
    '-------------------------------------------------------------
    Public Overrides Function ToString() As String
        Return "Office type: " & name
    End Function
End Class
