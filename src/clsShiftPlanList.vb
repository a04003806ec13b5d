' Holds the shift plans of one file together with the name of the file they came from, and loads
' or saves them as a "shift_plans" XML document. loadfromXMLfile opens the file and passes the
' root element to loadfromXMLnode. That function builds each plan, keeps the plans that loaded
' without error, and folds each plan's type into state through getMaxShiftPlanState. saveToFile
' writes the same layout back, using the remembered file name when none is given.
Option Explicit On
Option Strict On
Public Class clsShiftPlanList
#Region "Properties"

    Private _hasError As Boolean = False
    Public Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Private _validity As Date
    Public Property validity() As Date
        Get
            Return _validity
        End Get
        Set(ByVal value As Date)
            _validity = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at shiftplanType_Undef; loadfromXMLnode combines it with each loaded plan's type.
    ''' </summary>
    Private _state As clsShiftPlan.shiftPlanTypeEnum = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef
    Public Property state() As clsShiftPlan.shiftPlanTypeEnum
        Get
            Return _state
        End Get
        Set(ByVal value As clsShiftPlan.shiftPlanTypeEnum)
            _state = value
        End Set
    End Property


    Private _shiftPlans As List(Of clsShiftPlan)
    Public Property shiftPlans() As List(Of clsShiftPlan)
        Get
            Return _shiftPlans
        End Get
        Set(ByVal value As List(Of clsShiftPlan))
            _shiftPlans = value
        End Set
    End Property

    Private _currentfileName As String
    ''' <summary>
    ''' stores the current file name
    ''' </summary>
    Public Property currentfileName() As String
        Get
            Return _currentfileName
        End Get
        Set(ByVal value As String)
            _currentfileName = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
        Me.shiftPlans = New List(Of clsShiftPlan)
    End Sub

    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New
        If Me.loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherClass As clsShiftPlanList)
        Me.New

        ' Plans are copied one by one with the clsShiftPlan copy constructor; state is copied as
        ' it is, not recomputed from the plans.
        Me.hasError = anotherClass.hasError
        Me.validity = anotherClass.validity
        Me.state = anotherClass.state
        For i As Integer = 0 To anotherClass.shiftPlans.Count - 1
            Me.shiftPlans.Add(New clsShiftPlan(anotherClass.shiftPlans(i)))
        Next
        Me.currentfileName = anotherClass.currentfileName

    End Sub

#End Region

#Region "Functions"


    'saves the class to an xml-file
    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' An empty or omitted name falls back to the name the list was last loaded from, so a
            ' plain saveToFile() overwrites that file.
            If fileName = "" Then fileName = Me.currentfileName

            Dim xmlWriter As New System.Xml.XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            ' True marks the document as standalone in the XML declaration; the indentation
            ' settings affect only layout, not what loadfromXMLfile reads.
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = System.Xml.Formatting.Indented
            xmlWriter.Indentation = 4

            ' Errors inside saveAsXMLnode are logged, and saveToFile then returns False after the
            ' writer is closed.
            Dim saved As Boolean = Me.saveAsXMLnode(xmlWriter)

            xmlWriter.Close()

            Return saved
        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbCrLf & _
                              "Parameter fileName = " & fileName & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try

    End Function

    'saves the class to an xml-file
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shift_plans") 'start element

            For i As Integer = 0 To Me.shiftPlans.Count - 1
                Me.shiftPlans.Item(i).saveAsXMLnode(xmlWriter)
            Next

            xmlWriter.WriteEndElement() 'end element

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try

    End Function

    'loads the class from an xml-file
    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim xmlDoc As New System.Xml.XmlDocument()
            ' With no resolver, external DTDs and entities referenced by the file are not fetched
            ' during loading.
            xmlDoc.XmlResolver = Nothing
            Using fstream As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
            xmlDoc.Load(fstream)
            ' The name is stored only after the file has parsed, so a failed parse keeps the
            ' previous currentfileName.
            Me.currentfileName = fileName

            ' Only a top-level "shift_plans" element is loaded; the XML declaration, comments and
            ' any other root name are passed over silently. Plans are appended to whatever the
            ' list already holds.
            For Each mainnode As Xml.XmlNode In xmlDoc.ChildNodes
                Select Case mainnode.Name
                    Case "shift_plans"
                        If Me.loadfromXMLnode(mainnode) = False Then
                            Me.hasError = True
                            ' The Using block closes the file stream on this early return as well.
                            Return False
                        End If
                End Select
            Next

            End Using
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbCrLf & _
                              "Parameter fileName = " & fileName & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            ' Enumerating the node itself walks its child nodes.
            For Each subnode As Xml.XmlNode In node
                Select Case subnode.Name
                    Case "shift_plan"
                        Dim currentState As Integer
                        Dim newPlan As New clsShiftPlan(subnode)
                        If newPlan.hasError Then
                            Me.hasError = True
                        Else
                            Me.shiftPlans.Add(newPlan)

                            ' The check compares against state before it is updated, so it logs
                            ' when the new plan's type equals the combined state of the earlier
                            ' plans; the plan is added either way.
                            If newPlan.shiftPlanType = Me.state Then
                                MyLog.NewError("Shiftplan list has a double entry for type: " & CStr(Me.state))
                            End If

                            currentState = CInt(Me.state)
                            Me.state = getMaxShiftPlanState(Me.state, newPlan.shiftPlanType)
                        End If
                    Case Else
                        MyLog.NewError("clsShiftPlanList.loadfromXMLnode: Invalid node name found:" & subnode.Name)
                End Select
            Next
            Me.doPlanCalcualtions()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLfile" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function doPlanCalcualtions() As Boolean


        Try
            If Not IsNothing(Me.shiftPlans) AndAlso Me.shiftPlans.Count > 0 Then
            End If

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: doPlanCalcualtions()" & vbCrLf & _
                                   ex.Message & vbCrLf & _
                                   ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Just sets all agents as being in meeting if no shifts are set
    ''' </summary>
    Private Function setMeeting(ByRef myDay As clsShiftPlanDay, ByRef myYesterday As clsShiftPlanDay, ByRef agentlist As clsAgentList) As Boolean

        Try

            ' Holds one flag per agent in mysett.agents, all set to True. The same index i is used
            ' for mysett.agents and for agentlist, so both lists must hold the same agents in the
            ' same order. An empty agent list gives an empty array, and nothing is added.
            Dim isFree(mysett.agents.agents.Count - 1) As Boolean 'default to false
            For i As Integer = 0 To isFree.GetUpperBound(0)
                isFree(i) = True
            Next

            With myDay.agentshifts
                For j As Integer = 0 To .agentshifts.Count - 1
                    ' Every agent with any shift on myDay is marked busy, found by abbreviation
                    ' through getAgentIndex.
                    isFree(getAgentIndex(agentlist, .agentshifts.Item(j).agentAbbr)) = False
                Next

            End With

            For i As Integer = 0 To isFree.GetUpperBound(0)
                If isFree(i) = True Then
                    ' For example, with agents A, B, C where only B has a shift on myDay, A and C
                    ' stay free. Each of them gets a meeting shift (office "Mee", shift "Me")
                    ' dated to myDay, unless hadAgentNightShift reports a night shift on
                    ' myYesterday's date.
                    If hadAgentNightShift(myYesterday.validity, mysett.agents.agents.Item(i).abbreviation) = False Then
                        Dim newShift As New clsAgentShift
                        With newShift
                            .agentAbbr = agentlist.agents.Item(i).abbreviation
                            .officetype = "Mee"
                            .shifttype = "Me"
                            .shiftDate = myDay.validity
                        End With
                        myDay.agentshifts.agentshifts.Add(newShift)
                    End If
                End If
            Next i

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: setMeeting" & vbCrLf & _
                                  ex.Message & vbCrLf & _
                                  ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Return "Shift plan count: " + CStr(Me.shiftPlans.Count)
    End Function

#End Region

End Class
