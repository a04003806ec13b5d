' Represents a full shift plan for one validity period, made of its start and end dates, its
' settings and a list of individual shift plans, and stores it in a file as a complete_shift_plan
' XML element. Files are read through crypter.readXMLfile and written through
' crypter.saveXMLfile_start and saveXMLfile_end, with saveAsXMLnode called between them and a
' timestamped backup copy taken first. On load, the period read from the element's attributes is
' pushed into every contained plan, and state becomes the highest plan type found.
' checkValidityType then decides whether the period counts as monthly or free.
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class clsCompleteShiftPlan

#Region "Properties"
#Region "hasError"
    ''' <summary>
    ''' Set when an error during operating with the class is detected.
    ''' </summary>
    Public Property hasError As Boolean = False
#End Region

    ''' <summary>
    ''' validityType_monthly is 1 and validityType_free is 2; an object built with the parameterless
    ''' constructor keeps the default 0 until another constructor or a load sets the type.
    ''' </summary>
    Public Enum validityTypeEnum
        validityType_monthly = 1
        validityType_free
    End Enum

    Public Property currentFileName As String = ""

    Public Property validityType As validityTypeEnum

    Public Property validityStart As Date

    Public Property validityEnd As Date

    Public Property shiftplans As clsShiftPlanList

    Public Property planSettings As clsShiftPlanSettings

    Public Property agentCount As Integer = 0

    ''' <summary>
    ''' Starts at the enum's zero value and is raised only during loading, to the largest
    ''' shiftPlanType among the loaded plans.
    ''' </summary>
    Public Property state As clsShiftPlan.shiftPlanTypeEnum

    ''' <summary>
    ''' preceding and following both default to -1; neither they nor agentCount are written to or
    ''' read from XML by this class.
    ''' </summary>
    Public Property preceding As Integer = -1

    Public Property following As Integer = -1

    ''' <summary>
    ''' Holds a list of agent names where the soldes have to be re-calculated before any further process can be made.
    ''' </summary>
    Public Property needsSoldesReloadAgentList As List(Of String)

#End Region


#Region "Subs and Functions"
#Region "New"
    ''' <summary>
    ''' Every other constructor calls this one first, so the agent list, the plan list and the
    ''' settings are never Nothing.
    ''' </summary>
    Public Sub New()
        needsSoldesReloadAgentList = New List(Of String)
        shiftplans = New clsShiftPlanList
        planSettings = New clsShiftPlanSettings
    End Sub
    ''' <summary>
    ''' Widens any date to its whole month: for example, 15 February in a leap year gives a period
    ''' from 1 to 29 February.
    ''' </summary>
    Public Sub New(monthlyValidity As Date)
        Me.New()
        validityStart = New Date(monthlyValidity.Year, monthlyValidity.Month, 1)
        validityEnd = New Date(monthlyValidity.Year, monthlyValidity.Month, Date.DaysInMonth(monthlyValidity.Year, monthlyValidity.Month))
        validityType = validityTypeEnum.validityType_monthly
    End Sub

    ''' <summary>
    ''' validityType is derived from the two dates afterwards rather than passed in.
    ''' </summary>
    Public Sub New(newValidityStart As Date, newValidityEnd As Date)
        Me.New()
        validityStart = newValidityStart
        validityEnd = newValidityEnd
        checkValidityType()
    End Sub

    ''' <summary>
    ''' The plan list and the settings are rebuilt through their own copy constructors rather than
    ''' shared; needsSoldesReloadAgentList stays as the empty list created by Me.New().
    ''' </summary>
    Public Sub New(anotherclass As clsCompleteShiftPlan)
        Me.New()

        hasError = anotherclass.hasError
        currentFileName = anotherclass.currentFileName
        validityType = anotherclass.validityType
        validityStart = anotherclass.validityStart
        validityEnd = anotherclass.validityEnd
        shiftplans = New clsShiftPlanList(anotherclass.shiftplans)
        planSettings = New clsShiftPlanSettings(anotherclass.planSettings)
        agentCount = anotherclass.agentCount
        state = anotherclass.state
        preceding = anotherclass.preceding
        following = anotherclass.following
    End Sub

    ''' <summary>
    ''' currentFileName is set only when the load succeeds; otherwise the error is logged and
    ''' hasError is set.
    ''' </summary>
    Public Sub New(fileName As String)
        Me.New()
        If Not loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from shift plan file: " & fileName)
            hasError = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' For example, 1 April to 30 April passes both comparisons and gives monthly, while 1 April to
    ''' 15 April fails the end-date comparison and gives free.
    ''' </summary>
    Private Sub checkValidityType()
        If validityStart = New Date(validityStart.Year, validityEnd.Month, 1) And _
            validityEnd = New Date(validityStart.Year, validityStart.Month, Date.DaysInMonth(validityStart.Year, validityStart.Month)) Then
            validityType = validityTypeEnum.validityType_monthly
        Else
            validityType = validityTypeEnum.validityType_free
        End If
    End Sub

    ''' <summary>
    ''' An empty fileName falls back to currentFileName; if that is empty too, nothing is written
    ''' and False is returned.
    ''' </summary>
    Public Function saveToFile(Optional fileName As String = "") As Boolean
        Try
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsCompleteShiftPlan.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If

            ' Before any new content is written, an existing file at currentFileName is copied
            ' into shiftPlanBackupFolder, with _bck_ and the current time down to the second added
            ' to its name.
            If File.Exists(currentFileName) Then
                Dim backupFileName As String = shiftPlanBackupFolder & "\" & Path.GetFileNameWithoutExtension(currentFileName) & "_bck_" & DateTime.Now.ToString("dd.MM.yyyy_HH-mm-ss") & ".xml"
                FileCopy(currentFileName, backupFileName)
            End If

            Dim MStream As New MemoryStream
            ' Passing False turns off the UTF-8 byte order mark.
            Dim UTF8 As New UTF8Encoding(False)
            Dim xmlWriter As New XmlTextWriter(MStream, UTF8)

            ' The two crypter calls bracket the XML body; when saveAsXMLnode fails, the method
            ' returns before saveXMLfile_end is called for fileName.
            crypter.saveXMLfile_start(MStream, xmlWriter)
            If Not saveAsXMLnode(xmlWriter) Then Return False
            crypter.saveXMLfile_end(MStream, xmlWriter, fileName)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLfile(fileName As String) As Boolean
        Try
            ' Only top-level children named complete_shift_plan are loaded; a document with none
            ' still returns True and sets currentFileName.
            Dim XMLDoc As XmlDocument = crypter.readXMLfile(fileName)

            For Each node As XmlNode In XMLDoc.ChildNodes
                If node.Name = "complete_shift_plan" Then
                    If Not loadfromXMLnode(node) Then Return False
                End If
            Next
            currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCompleteShiftPlan.loadfromXMLfile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            'Get the shift plan properties:
            For attNum = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(attNum).Name
                    Case "validityStart"
                        validityStart = Date.ParseExact(node.Attributes(attNum).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "validityEnd"
                        validityEnd = Date.ParseExact(node.Attributes(attNum).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case Else
                        MyLog.NewError("clsCompleteShiftPlan.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(attNum).Name)
                End Select
            Next attNum


            ' The attribute loop above runs before any child node is read, so the validity dates
            ' are already set when the shift_plans element copies them into each plan, whatever
            ' the order in the file.
            For Each subnode As XmlNode In node
                Select Case subnode.Name
                    Case "settings"
                        'ingnoring settings, old element!
                    Case "shift_plan_settings"
                        ' Replaces the settings object created by the constructor.
                        planSettings = New clsShiftPlanSettings(subnode)


                    Case "shift_plans"
                        shiftplans.loadfromXMLnode(subnode)
                        ' Each loaded plan is given this object's period, and state ends up as the
                        ' largest shiftPlanType seen across them; state is never lowered here.
                        For i = 0 To shiftplans.shiftPlans.Count - 1
                            shiftplans.shiftPlans(i).validityStart = validityStart
                            shiftplans.shiftPlans(i).validityEnd = validityEnd
                            If shiftplans.shiftPlans(i).shiftPlanType > state Then state = shiftplans.shiftPlans(i).shiftPlanType
                        Next i
                    Case Else
                        MyLog.NewError("clsCompleteShiftPlan.loadfromXMLnode: Invalid node name found:" & subnode.Name)
                End Select
            Next
            ' Runs last so that the type reflects the dates just read.
            checkValidityType()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCompleteShiftPlan.loadfromXMLfile" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("complete_shift_plan")
            xmlWriter.WriteAttributeString("validityStart", validityStart.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("validityEnd", validityEnd.ToString("dd.MM.yyyy"))
            planSettings.saveAsXMLnode(xmlWriter)
            shiftplans.saveAsXMLnode(xmlWriter)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first plan whose type is final, or -1 when there is none.
    ''' </summary>
    Public Function getFinalShiftPlanIndex() As Integer
        For i = 0 To shiftplans.shiftPlans.Count - 1
            If shiftplans.shiftPlans(i).shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final Then
                Return i
            End If
        Next i
        Return -1
    End Function

    Public Overrides Function ToString() As String
        Dim characters As String = ""
        characters &= "hasError = " & CStr(hasError) & "; "
        characters &= "validityStart = " & CStr(validityStart) & "; "
        characters &= "validityEnd = " & CStr(validityEnd) & "; "
        Return characters
    End Function

#End Region


End Class
