' Represents one congé of an agent: a date range with a comment, an entry date, a CET flag and an
' HOD approval state, stored as a conge XML element. A checksum built from the agent, the three
' dates and the comment is written with every save. When a loaded element has no checksum, the
' constructor computes one and marks the congé approved. Helpers report its length in days,
' whether it falls only on non-working days according to getDaytype, and the approval state as a
' letter or a word. The letters that saveAsXMLnode writes are the ones loadfromXMLnode maps back.
Imports System.Xml

Public Class clsConge

#Region "Properties"
#Region "hasError"
    ''' <summary>
    ''' Set when an error during operating with the class is detected.
    ''' </summary>
    Public Property hasError As Boolean = False
#End Region

    Public Property agent As String = ""

    Public Property startDate As Date

    Public Property endDate As Date

    ''' <summary>
    ''' Counts both ends: a start on the 3rd and an end on the 5th gives DateDiff 2 plus 1, so 3
    ''' days; an end before the start gives 0 or less.
    ''' </summary>
    Public ReadOnly Property lenght As Integer
        Get
            Return CInt(DateDiff(DateInterval.Day, startDate, endDate) + 1)
        End Get
    End Property

    Public Property comment As String

    Public Property entryDate As Date

    Public Property isCetConge As Boolean = False

    ''' <summary>
    ''' The values run from 1 to 4, so an unset 0 falls into the q case of getHodApprovalString.
    ''' </summary>
    Public Enum clsCongeHodApproval
        Conge_HodApp_Pending = 1
        Conge_HodApp_Ongoing
        Conge_HodApp_Approved
        Conge_HodApp_Declined
    End Enum


    Public Property hodApproval As clsCongeHodApproval = clsCongeHodApproval.Conge_HodApp_Pending

    ''' <summary>
    ''' Returns one letter by default, which is the form saved to XML, and the full word when
    ''' fulltext is set. Any value outside the four states gives q, which the loader does not map
    ''' and only logs, leaving the state at Pending.
    ''' </summary>
    Public ReadOnly Property getHodApprovalString(Optional fulltext As Boolean = False) As String
        Get
            Select Case hodApproval
                Case clsCongeHodApproval.Conge_HodApp_Pending
                    Return IIf(fulltext, "Pending", "P")
                Case clsCongeHodApproval.Conge_HodApp_Ongoing
                    Return IIf(fulltext, "Ongoing", "O")
                Case clsCongeHodApproval.Conge_HodApp_Approved
                    Return IIf(fulltext, "Approved", "A")
                Case clsCongeHodApproval.Conge_HodApp_Declined
                    Return IIf(fulltext, "Declined", "D")
                Case Else
                    Return "q"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Holds the colIndex of a congé. Is used with DGV of settings far request and HOD approval.
    ''' </summary>
    Public Property dis_ColIndex As Integer = -1

    ''' <summary>
    ''' If this congé needs to be linked to another congé, here are the linkinks stored.
    ''' </summary>
    Public Property linkedTo As List(Of Integer)


#Region "checksum"
    ''' <summary>Helps determinating if the conges are approved (unchanged) between different requests
    ''' "Agent", "startDate", "endDate", "entryDate", "comment"</summary>
    Public Property checksum As String = ""
#End Region

    ''' <summary>
    ''' Walks every day from startDate to endDate inclusive and stops at the first workday or half
    ''' free day; a range whose end is before its start checks no day and gives True.
    ''' </summary>
    Public ReadOnly Property isOnlyWeekend As Boolean
        Get
            For i As Long = 0 To DateDiff(DateInterval.Day, startDate, endDate)
                Dim currDayType As clsShiftPlanDay.dayTypeEnum = getDaytype(startDate.AddDays(i))
                If currDayType = clsShiftPlanDay.dayTypeEnum.dayType_Workday Or currDayType = clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf Then
                    Return False
                End If
            Next i
            Return True
        End Get
    End Property

#End Region

#Region "New..."
    Public Sub New()
        linkedTo = New List(Of Integer)
    End Sub

    ''' <summary>
    ''' A node without a checksum attribute is treated as an already approved congé: a fresh
    ''' checksum is calculated and hodApproval is set to Approved, overriding any hod_approval read
    ''' from the node.
    ''' </summary>
    Public Sub New(node As XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        Else
            If checksum = "" Then
                checksum = getChecksum()
                hodApproval = clsCongeHodApproval.Conge_HodApp_Approved
            End If
        End If
    End Sub
    ''' <summary>
    ''' linkedTo is copied into a new list, so changing the copy's links leaves the source
    ''' untouched.
    ''' </summary>
    Public Sub New(anotherclass As clsConge)
        Me.New()
        hasError = anotherclass.hasError
        agent = anotherclass.agent
        startDate = anotherclass.startDate
        endDate = anotherclass.endDate
        comment = anotherclass.comment
        entryDate = anotherclass.entryDate
        isCetConge = anotherclass.isCetConge
        hodApproval = anotherclass.hodApproval
        dis_ColIndex = anotherclass.dis_ColIndex
        linkedTo = New List(Of Integer)(anotherclass.linkedTo)
        checksum = anotherclass.checksum
    End Sub

#End Region

    ''' <summary>
    ''' Applies the same day-type test as isOnlyWeekend but visits every day without stopping early,
    ''' so it gives the same result.
    ''' </summary>
    Public Function hasCongeOnlyWeekendsOrFreedays() As Boolean
        Dim hasOnlyFreedays As Boolean = True
        Dim currCongeDate As Date = startDate
        While currCongeDate <= endDate
            Dim currDayType As clsShiftPlanDay.dayTypeEnum = getDaytype(currCongeDate)
            If currDayType = clsShiftPlanDay.dayTypeEnum.dayType_Workday Or currDayType = clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf Then
                hasOnlyFreedays = False
            End If
            currCongeDate = currCongeDate.AddDays(1)
        End While

        Return hasOnlyFreedays
    End Function

    ''' <summary>
    ''' The dates go in as dd.MM.yyyy text, so the input does not depend on the current culture;
    ''' hodApproval, isCetConge and linkedTo are not part of it.
    ''' </summary>
    Public Function getChecksum() As String
        Dim checker As New cls_Checksum
        checker.addObjects(agent, startDate.ToString("dd.MM.yyyy"), endDate.ToString("dd.MM.yyyy"), _
                             entryDate.ToString("dd.MM.yyyy"), comment, Nothing)

        Return checker.checksumHex
    End Function

    ''' <summary>
    ''' dis_ColIndex and linkedTo are not written, so a reloaded congé has -1 and an empty link
    ''' list.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("conge")
            xmlWriter.WriteAttributeString("agent", agent)
            ' Boolean.ToString writes True or False, and the loader treats only the exact text
            ' True as set.
            xmlWriter.WriteAttributeString("cet", isCetConge.ToString)
            xmlWriter.WriteAttributeString("startDate", startDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("endDate", endDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("entryDate", entryDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("comment", comment)
            xmlWriter.WriteAttributeString("hod_approval", getHodApprovalString())
            ' The checksum is recalculated from the current values at save time, not taken from
            ' the checksum property.
            xmlWriter.WriteAttributeString("checksum", getChecksum)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unknown attributes and unknown approval letters are logged but do not fail the load. The
    ''' dd.MM.yyyy dates are parsed with that exact format, independent of the current culture.
    ''' </summary>
    Private Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For attNum = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(attNum).Name
                    Case "agent"
                        agent = node.Attributes(attNum).InnerText
                    Case "cet"
                        isCetConge = node.Attributes(attNum).InnerText = "True"
                    Case "startDate"
                        startDate = Date.ParseExact(node.Attributes(attNum).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "endDate"
                        endDate = Date.ParseExact(node.Attributes(attNum).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "entryDate"
                        entryDate = Date.ParseExact(node.Attributes(attNum).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "comment"
                        comment = node.Attributes(attNum).InnerText
                    Case "hod_approval"
                        Select Case node.Attributes(attNum).InnerText
                            Case "P"
                                hodApproval = clsCongeHodApproval.Conge_HodApp_Pending
                            Case "O"
                                hodApproval = clsCongeHodApproval.Conge_HodApp_Ongoing
                            Case "A"
                                hodApproval = clsCongeHodApproval.Conge_HodApp_Approved
                            Case "D"
                                hodApproval = clsCongeHodApproval.Conge_HodApp_Declined
                            Case Else
                                MyLog.NewError("clsConge.loadfromXMLnode: Invalid hod approval string found:" & node.Attributes(attNum).InnerText)
                        End Select

                    Case "checksum"
                        ' The stored value is kept exactly as read; the constructor computes a new
                        ' one only when this is still empty after loading.
                        checksum = node.Attributes(attNum).InnerText

                    Case Else
                        MyLog.NewError("clsConge.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(attNum).Name)
                End Select
            Next attNum
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Dim str As String
        str = ""
        str = str & "dI = " & CStr(dis_ColIndex) & "; "
        str = str & "agent = " & agent & "; "
        str = str & "startDate = " & CStr(startDate) & "; "
        str = str & "endDate = " & CStr(endDate) & "; "
        str = str & "comment = " & comment & "; "
        str = str & "entryDate = " & CStr(entryDate) & "; "
        Return str
    End Function

End Class
