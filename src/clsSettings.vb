' Holds the planner's twelve settings sections and moves them between XML files, XML nodes and
' copies of another instance. It also holds the ordered list of agents shown on a shift plan.
' Every constructor first creates empty sections. The XML constructors then rebuild sections from
' a 'settings' element, picking each section by child element name, and afterNew folds section
' error flags into hasError. The copy constructor instead rebuilds each section from the source
' instance. Saving writes the sections in a fixed order inside one 'settings' element, between the
' crypter start and end calls, and recreateAgentOrderOnShiftPlan keeps the agent order in step
' with the agent list through the global modConstants.mysett.
Option Explicit On
Option Strict On
Imports System.Xml

Public Class clsSettings


#Region "Class variables"
    ''' <summary>
    ''' Set when a load step fails or, once afterNew has run, when one of the checked sections
    ''' reports an error; callers read this flag because load failures are logged rather than
    ''' thrown.
    ''' </summary>
    Private _hasError As Boolean = False
    ''' <summary>
    ''' Stored by loadfromXMLfile so saveToFile can be called without a name; while it is empty,
    ''' saveToFile refuses to save without an argument.
    ''' </summary>
    Private _currentFileName As String = ""
    Private _generalsettings As clsgeneralSettings
    Private _shifttypes As clsShiftTypeList
    Private _officetypes As clsOfficeTypeList
    Private _shiftStatistics As clsShiftStatisticsList
    Private _likesettings As clsLikeSettingList
    Private _soTypes As clsSotypeList
    Private _agents As clsAgentList
    ''' <summary>
    ''' Positions of agent abbreviations and date break markers on the shift plan; read and
    ''' maintained by the agent-order functions further down.
    ''' </summary>
    Private _shiftplanagentorder As clsShiftPlanAgentOrder
    Private _congeWishLimiter As clsCongeWishLimiter
    Private _dailyrequirements As clsDailyRequirementsList
    Private _meetings As clsMeetingSettingsList
    Private _workingwishes As clsWorkingWishList
#End Region

#Region "Public properties"
    Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property
    Property currentFileName() As String
        Get
            Return _currentFileName
        End Get
        Set(ByVal value As String)
            _currentFileName = value
        End Set
    End Property
    Property generalsettings() As clsgeneralSettings
        Get
            Return _generalsettings
        End Get
        Set(ByVal value As clsgeneralSettings)
            _generalsettings = value
        End Set
    End Property
    Property shifttypes() As clsShiftTypeList
        Get
            Return _shifttypes
        End Get
        Set(ByVal value As clsShiftTypeList)
            _shifttypes = value
        End Set
    End Property
    Property officetypes() As clsOfficeTypeList
        Get
            Return _officetypes
        End Get
        Set(ByVal value As clsOfficeTypeList)
            _officetypes = value
        End Set
    End Property
    Property shiftStatistics() As clsShiftStatisticsList
        Get
            Return _shiftStatistics
        End Get
        Set(ByVal value As clsShiftStatisticsList)
            _shiftStatistics = value
        End Set
    End Property
    Property likesettings() As clsLikeSettingList
        Get
            Return _likesettings
        End Get
        Set(ByVal value As clsLikeSettingList)
            _likesettings = value
        End Set
    End Property
    Property soTypes() As clsSotypeList
        Get
            Return _soTypes
        End Get
        Set(ByVal value As clsSotypeList)
            _soTypes = value
        End Set
    End Property
    Property agents() As clsAgentList
        Get
            Return _agents
        End Get
        Set(ByVal value As clsAgentList)
            _agents = value
        End Set
    End Property
    Property shiftplanagentorder() As clsShiftPlanAgentOrder
        Get
            Return _shiftplanagentorder
        End Get
        Set(ByVal value As clsShiftPlanAgentOrder)
            _shiftplanagentorder = value
        End Set
    End Property
    Property congeWishLimiter() As clsCongeWishLimiter
        Get
            Return _congeWishLimiter
        End Get
        Set(ByVal value As clsCongeWishLimiter)
            _congeWishLimiter = value
        End Set
    End Property
    Property dailyrequirements() As clsDailyRequirementsList
        Get
            Return _dailyrequirements
        End Get
        Set(ByVal value As clsDailyRequirementsList)
            _dailyrequirements = value
        End Set
    End Property
    Property meetings() As clsMeetingSettingsList
        Get
            Return _meetings
        End Get
        Set(ByVal value As clsMeetingSettingsList)
            _meetings = value
        End Set
    End Property
    Property workingwishes() As clsWorkingWishList
        Get
            Return _workingwishes
        End Get
        Set(ByVal value As clsWorkingWishList)
            _workingwishes = value
        End Set
    End Property
#End Region

#Region "Public Subs / Functions"
    ''' <summary>
    ''' Gives every section an empty instance, so the other constructors, afterNew and the save
    ''' methods can use all twelve without null checks, and a section absent from the XML stays
    ''' empty rather than Nothing.
    ''' </summary>
    Sub New()
        generalsettings = New clsgeneralSettings()
        shifttypes = New clsShiftTypeList()
        officetypes = New clsOfficeTypeList()
        shiftStatistics = New clsShiftStatisticsList()
        likesettings = New clsLikeSettingList()
        soTypes = New clsSotypeList()
        agents = New clsAgentList()
        shiftplanagentorder = New clsShiftPlanAgentOrder()
        congeWishLimiter = New clsCongeWishLimiter()
        dailyrequirements = New clsDailyRequirementsList()
        meetings = New clsMeetingSettingsList()
        workingwishes = New clsWorkingWishList()
    End Sub
    ''' <summary>
    ''' A failed load is logged and flagged, but the object stays usable with whatever sections were
    ''' read; afterNew must run last so that errors raised inside sections during the load are
    ''' included.
    ''' </summary>
    Sub New(ByVal fileName As String)
        MyClass.New()
        If Not loadfromXMLfile(fileName) Then
            MyLog.NewError("Error reading from settings file: " & fileName)
            hasError = True
        End If
        afterNew()
    End Sub
    ''' <summary>
    ''' Same sequence as the file constructor, but for a node that is already parsed, so
    ''' currentFileName stays empty.
    ''' </summary>
    Sub New(ByVal node As XmlNode)
        MyClass.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
        afterNew()
    End Sub
    ''' <summary>
    ''' Builds each section anew from the source instance's section through that section's
    ''' constructor taking an instance; afterNew is not called because hasError is taken over from
    ''' the source as it is.
    ''' </summary>
    Sub New(ByVal anotherClass As clsSettings)
        MyClass.New()
        hasError = anotherClass.hasError
        currentFileName = anotherClass.currentFileName

        generalsettings = New clsgeneralSettings(anotherClass.generalsettings)
        shifttypes = New clsShiftTypeList(anotherClass.shifttypes)
        officetypes = New clsOfficeTypeList(anotherClass.officetypes)
        shiftStatistics = New clsShiftStatisticsList(anotherClass.shiftStatistics)
        likesettings = New clsLikeSettingList(anotherClass.likesettings)
        soTypes = New clsSotypeList(anotherClass.soTypes)
        agents = New clsAgentList(anotherClass.agents)
        shiftplanagentorder = New clsShiftPlanAgentOrder(anotherClass.shiftplanagentorder)
        congeWishLimiter = New clsCongeWishLimiter(anotherClass.congeWishLimiter)
        dailyrequirements = New clsDailyRequirementsList(anotherClass.dailyrequirements)
        meetings = New clsMeetingSettingsList(anotherClass.meetings)
        workingwishes = New clsWorkingWishList(anotherClass.workingwishes)
    End Sub
    ''' <summary>
    ''' Update error status after calling one of the new functions.
    ''' </summary>
    Sub afterNew()
        ' Uses Or, so an earlier failure is never cleared; only the sections named here are
        ' consulted, and each one is read after the load has replaced it.
        hasError = hasError Or
            generalsettings.hasError Or
            shifttypes.hasError Or
            officetypes.hasError Or
            likesettings.hasError Or
            soTypes.hasError Or
            agents.hasError Or
            shiftplanagentorder.hasError Or
            dailyrequirements.hasError
    End Sub
    ''' <summary>
    ''' With no argument the last loaded file name is used; with neither, nothing is written and
    ''' False is returned. Any exception raised while building or writing the XML is logged and also
    ''' gives False.
    ''' </summary>
    Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsCompleteShiftPlan.saveToFile: No file name given")
                    Return False
                End If
                fileName = currentFileName
            End If
            ' The XML is built in memory first; crypter's start and end calls bracket the settings
            ' element, and only the end call receives the target file name.
            Dim crStream As New IO.MemoryStream
            Dim utf8noBOM As New Text.UTF8Encoding(False) 'Supress BOM
            Dim xmlWriter As Xml.XmlTextWriter = New XmlTextWriter(crStream, utf8noBOM)
            crypter.saveXMLfile_start(crStream, xmlWriter)
            saveAsXMLnode(xmlWriter)
            crypter.saveXMLfile_end(crStream, xmlWriter, fileName)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSettings.saveToFile" & vbNewLine &
                           "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes one 'settings' element holding all sections in a fixed order. The Boolean each
    ''' section returns is not checked, so only an exception thrown by a section reaches the catch
    ''' below.
    ''' </summary>
    Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("settings")
            xmlWriter.WriteComment("The complete settings file")

            generalsettings.saveAsXMLnode(xmlWriter)
            shifttypes.saveAsXMLnode(xmlWriter)
            officetypes.saveAsXMLnode(xmlWriter)
            shiftStatistics.saveAsXMLnode(xmlWriter)
            likesettings.saveAsXMLnode(xmlWriter)
            soTypes.saveAsXMLnode(xmlWriter)
            agents.saveAsXMLnode(xmlWriter)
            shiftplanagentorder.saveAsXMLnode(xmlWriter)
            congeWishLimiter.saveAsXMLnode(xmlWriter)
            dailyrequirements.saveAsXMLnode(xmlWriter)
            meetings.saveAsXMLnode(xmlWriter)
            workingwishes.saveAsXMLnode(xmlWriter)

            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            ' crypter.readXMLfile supplies the parsed document. Only a root element named
            ' 'settings' is loaded; any other root is skipped without a log entry and leaves the
            ' empty defaults in place.
            Dim xDoc As Xml.XmlDocument = crypter.readXMLfile(fileName)

            For Each xroot As Xml.XmlNode In xDoc.SelectNodes("*")
                If xroot.Name = "settings" Then
                    ' A failed node load sets hasError, but this method still returns True; its
                    ' return value only reports exceptions, such as a file that cannot be read.
                    hasError = Not loadfromXMLnode(xroot)
                End If
            Next
            ' Reached only when nothing threw, so a read that fails keeps the earlier name.
            currentFileName = fileName

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSettings.loadfromXMLfile" & vbNewLine &
                           "Parameter fileName = " & fileName & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Each known child element replaces its section with a new instance built from that element. A
    ''' section that appears twice keeps the last one, an absent section keeps its current instance,
    ''' comments are skipped, and unknown names are logged without failing the load. Some element
    ''' names differ from the property names, such as 'specialoccurrencetypes' for soTypes and
    ''' 'dailyrequirementslist' for dailyrequirements.
    ''' </summary>
    Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            For Each xSetting As XmlNode In node.ChildNodes
                Select Case xSetting.Name
                    Case "#comment"
                    Case "generalsettings" : generalsettings = New clsgeneralSettings(xSetting)
                    Case "shifttypes" : shifttypes = New clsShiftTypeList(xSetting)
                    Case "officetypes" : officetypes = New clsOfficeTypeList(xSetting)
                    Case "shiftstatisticsblocks" : shiftStatistics = New clsShiftStatisticsList(xSetting)
                    Case "likesettings" : likesettings = New clsLikeSettingList(xSetting)
                    Case "specialoccurrencetypes" : soTypes = New clsSotypeList(xSetting)
                    Case "agents" : agents = New clsAgentList(xSetting)
                    Case "shiftplanagentorder" : shiftplanagentorder = New clsShiftPlanAgentOrder(xSetting)
                    Case "congewishlimiter" : congeWishLimiter = New clsCongeWishLimiter(xSetting)
                    Case "dailyrequirementslist" : dailyrequirements = New clsDailyRequirementsList(xSetting)
                    Case "meetings" : meetings = New clsMeetingSettingsList(xSetting)
                    Case "workingwishes" : workingwishes = New clsWorkingWishList(xSetting)
                    Case Else : MyLog.NewError("clsSettings.loadfromXMLnode: Invalid node name found:" & xSetting.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSettings.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists every office and shift-type pairing the agent may work on inDate. The working period
    ''' covering the date gives the allowed office abbreviations, each is resolved in officetypes,
    ''' and each shift type of that office whose isDatePossible accepts the date yields one
    ''' clsAgentShift. Example: offices A and B, where A has two shift types allowed that day and B
    ''' is no known office type, give two entries, both for A. Without a covering working period the
    ''' list is empty. agentIndex must be a valid index into agents.agents.
    ''' </summary>
    Function getAllPossibleAgentShifts(ByVal agentIndex As Integer, ByVal inDate As Date) As List(Of clsAgentShift)
        Dim rv As New List(Of clsAgentShift) ' Return value
        Dim wpIndex As Integer = agents.agents(agentIndex).workPeriods.getWorkingPeriodIndex(inDate)
        If wpIndex <> -1 Then
            With agents.agents(agentIndex).workPeriods.workingPeriod(wpIndex)
                For i = 0 To .possibleOfficeTypes.possibleOffices.Count - 1
                    Dim officeIndex As Integer = officetypes.getOfficeTypeIndex(.possibleOfficeTypes.possibleOffices(i).officeAbbr)
                    ' Office abbreviations with no matching office type are skipped without a log
                    ' entry.
                    If officeIndex <> -1 Then
                        For j = 0 To officetypes.officetype(officeIndex).possibleShiftTypes.possibleShiftTypes.Count - 1
                            If officetypes.officetype(officeIndex).possibleShiftTypes.possibleShiftTypes(j).isDatePossible(inDate) Then
                                Dim agentShift As New clsAgentShift
                                agentShift.shiftDate = inDate
                                agentShift.officetype = officetypes.officetype(officeIndex).name
                                agentShift.shifttype = officetypes.officetype(officeIndex).possibleShiftTypes.possibleShiftTypes(j).name
                                agentShift.agentAbbr = agents.agents(agentIndex).abbreviation
                                rv.Add(agentShift)
                            End If
                        Next
                    End If
                Next
            End With
        End If
        Return rv
    End Function
    ''' <summary>
    ''' Returns the allowed office abbreviations of the working period covering inDate as they are
    ''' stored, without checking them against officetypes; the list is empty when no period covers
    ''' the date.
    ''' </summary>
    Function getAllAgentOfficesString(ByVal agentIndex As Integer, ByVal inDate As Date) As List(Of String)
        Dim rv As New List(Of String) ' Return value
        Dim wpIndex As Integer = agents.agents(agentIndex).workPeriods.getWorkingPeriodIndex(inDate)
        If wpIndex <> -1 Then
            With agents.agents(agentIndex).workPeriods.workingPeriod(wpIndex)
                For i = 0 To .possibleOfficeTypes.possibleOffices.Count - 1
                    rv.Add(.possibleOfficeTypes.possibleOffices(i).officeAbbr)
                Next
            End With
        End If
        Return rv
    End Function
    ''' <summary>
    ''' Returns every entry of the plan order in stored order, date break markers included.
    ''' </summary>
    Function getAgentOrderOnShiftPlan_Abbr() As List(Of String)
        Dim rv As New List(Of String)
        For i As Integer = 0 To shiftplanagentorder.shiftplanagents.Count - 1
            rv.Add(shiftplanagentorder.shiftplanagents.Item(i).abbreviation)
        Next
        Return rv
    End Function
    ''' <summary>
    ''' Filters the shift plan agent order to include only active agents. 
    ''' </summary>
    ''' <returns>The agents abbreviations in the shift plan agent order.</returns>
    Function getAgentOrderOnShiftPlan_Abbr(ByRef sp As clsShiftPlan, Optional ByVal removeDateBreak As Boolean = True) As List(Of String)
        Dim rv As New List(Of String)
        For i As Integer = 0 To shiftplanagentorder.shiftplanagents.Count - 1
            Dim abbr As String = shiftplanagentorder.shiftplanagents.Item(i).abbreviation
            ' Date break markers are not agents, so they skip the agent lookup and are kept only
            ' when removeDateBreak is False.
            If abbr = agentOrder_dateBreak Then
                If Not removeDateBreak Then
                    rv.Add(abbr)
                End If
            Else
                ' The abbreviation must resolve to an existing agent, since an index of -1 would
                ' fail on the next line; recreateAgentOrderOnShiftPlan removes unknown
                ' abbreviations from the order.
                Dim agentIndex As Integer = agents.getAgentIndex(abbr)
                With modConstants.mysett.agents.agents(agentIndex)
                    ' And does not short-circuit, so both checks run for every agent; an agent is
                    ' kept only if both hold for the plan's validity start and end.
                    If .isAgentActive(sp.validityStart, sp.validityEnd) And .isAgentShownOnShiftPlan(sp.validityStart, sp.validityEnd) Then
                        rv.Add(abbr)
                    End If
                End With
            End If
        Next
        Return rv
    End Function
    ''' <summary>
    ''' Checks the shift plan agent order list for non-existent agents 
    ''' and adds new agents to it.
    ''' If changes were needed true will be returned; false if no changes were needed.
    ''' </summary>
    Function recreateAgentOrderOnShiftPlan() As Boolean
        ' Becomes True as soon as any entry is removed or added, so the caller can tell whether
        ' the order changed and needs saving.
        Dim changesNeeded As Boolean = False
        Dim agentabbr As String
        Dim agentindex As Integer = -1
        With shiftplanagentorder
            Dim i As Integer = 0
            ' The index advances only when nothing was removed, because RemoveAt shifts the next
            ' entry into slot i and advancing would skip it; Count is re-read on every pass for
            ' the same reason.
            Do While i <= .shiftplanagents.Count - 1
                agentabbr = .shiftplanagents(i).abbreviation
                If agentabbr <> modConstants.agentOrder_dateBreak Then
                    agentindex = modConstants.mysett.agents.getAgentIndex(agentabbr)
                    ' Entries are dropped both when the abbreviation is unknown and when it
                    ' belongs to a virtual agent; the log text names only the first case.
                    If agentindex = -1 OrElse modConstants.mysett.agents.agents(agentindex).isVirtualAgent Then
                        .shiftplanagents.RemoveAt(i)
                        MyLog.NewEvent("Removed entry " & agentabbr & " from shift plan agent order. Abbreviation was not found.")
                        changesNeeded = True
                    Else
                        i += 1
                    End If
                Else
                    i += 1
                End If
            Loop

            ' Appends each non-virtual agent still missing from the order at the end, so new
            ' agents follow all existing entries in agent-list order. Example: order [X, break, Y]
            ' with agents Y, W and virtual Z, where X is unknown, becomes [break, Y, W], and True
            ' is returned.
            For i = 0 To modConstants.mysett.agents.agents.Count - 1
                If Not modConstants.mysett.agents.agents(i).isVirtualAgent Then
                    agentabbr = modConstants.mysett.agents.agents(i).abbreviation
                    agentindex = modConstants.mysett.shiftplanagentorder.getAgentShiftPlanOrder(agentabbr)
                    If agentindex = -1 Then
                        modConstants.mysett.shiftplanagentorder.shiftplanagents.Add(New clsShiftPlanAgentOrder.clsShiftPlanAgent(agentabbr))
                        MyLog.NewEvent("Added entry " & agentabbr & " to shift plan agent order. Abbreviation was not in list.")
                        changesNeeded = True
                    End If
                End If
            Next
        End With
        Return changesNeeded
    End Function

#End Region

End Class


''' <summary>
''' Gets the order of the agents on the shift plan
''' </summary>
Public Class clsShiftPlanAgentOrder

#Region "class variables"
    Private _hasError As Boolean
    ''' <summary>
    ''' Each entry is an agent abbreviation or the date break marker; its position in this list is
    ''' its position on the shift plan.
    ''' </summary>
    Private _shiftplanagents As List(Of clsShiftPlanAgent)
#End Region

#Region "Public properties"
    Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property
    Property shiftplanagents() As List(Of clsShiftPlanAgent)
        Get
            Return _shiftplanagents
        End Get
        Set(ByVal value As List(Of clsShiftPlanAgent))
            _shiftplanagents = value
        End Set
    End Property
#End Region

#Region "public subs / functions"
    Sub New()
        shiftplanagents = New List(Of clsShiftPlanAgent)
    End Sub
    Sub New(ByVal node As XmlNode)
        MyClass.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the flag and rebuilds each entry as a new clsShiftPlanAgent, so the copy's list can
    ''' be reordered, grown or shrunk without touching the source list.
    ''' </summary>
    Sub New(ByVal anotherclass As clsShiftPlanAgentOrder)
        MyClass.New()
        hasError = anotherclass.hasError
        For i = 0 To anotherclass.shiftplanagents.Count - 1
            Me.shiftplanagents.Add(New clsShiftPlanAgent(anotherclass.shiftplanagents(i)))
        Next
    End Sub
    ''' <summary>
    ''' Saves the class in xml format to the given xmlwriter
    ''' </summary>
    Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shiftplanagentorder")
            For i = 0 To Me.shiftplanagents.Count - 1
                Me.shiftplanagents(i).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the class data from the given xml node
    ''' </summary>
    Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
        Try
            For Each xfield As XmlNode In node.ChildNodes
                Select Case xfield.Name
                    Case "#comment"
                    Case "shiftplanagent"
                        Dim x As New clsShiftPlanAgent(xfield)
                        ' An entry that failed to load is left out, and the whole order is flagged
                        ' instead; clsSettings.afterNew then picks that flag up.
                        If x.hasError Then
                            hasError = True
                        Else
                            shiftplanagents.Add(x)
                        End If
                    Case Else : MyLog.NewError("clsShiftPlanAgentOrder.loadfromXMLnode: Invalid node name found:" & xfield.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsShiftPlanAgentOrder.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the index of the given abbreviation if found; -1 if not found
    ''' </summary>
    Function getAgentShiftPlanOrder(ByVal abbreviation As String) As Integer
        ' Linear search for an equal string; with duplicate abbreviations the first position is
        ' returned.
        For i = 0 To Me.shiftplanagents.Count - 1
            If abbreviation = Me.shiftplanagents(i).abbreviation Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Turns agl into dense ranks. First each abbreviation gets its position in this order, or -1
    ''' if absent; then positions are renumbered 0, 1, 2 and so on in order, so gaps vanish.
    ''' Example: order [A, B, C, D] and agl [C, A, X] give positions [2, 0, -1] and then ranks [1,
    ''' 0, -1].
    ''' </summary>
    Function getAgentsShiftPlanOrder(ByVal agl As List(Of String)) As List(Of Integer)
        ' Create the list with the sort information
        Dim agselected As New List(Of Integer)
        For i = 0 To agl.Count - 1
            agselected.Add(getAgentShiftPlanOrder(agl.Item(i)))
        Next
        ' Converts the list to the orderindex, that should never be used twice. 
        Dim factor As Integer = 0
        ' Renumbering in place works because factor never exceeds i, so a value already replaced
        ' is below every later i and is never matched again. Equal abbreviations in agl share one
        ' rank, and -1 values are never matched, so they stay -1.
        For i = 0 To Me.shiftplanagents.Count - 1
            Dim b As Boolean = False
            For j = 0 To agselected.Count - 1
                If agselected.Item(j) = i Then
                    agselected.Item(j) = factor
                    b = True
                End If
            Next
            If b Then factor += 1
        Next
        Return agselected
    End Function
    ''' <summary>
    ''' Sorts an given agentlist so that the agent abbreviations 
    ''' appear in the order given by this class
    ''' </summary>
    Sub setShiftPlanAgentOrder(ByRef agl As List(Of String))
        ' Rebuilds agl by rank starting at -1, so abbreviations missing from this order come
        ' first, in their input order. Continuing the example above, [C, A, X] becomes [X, A, C].
        ' Ranks never exceed agl.Count - 1, so the loop bound covers them all, and ByRef hands the
        ' new list to the caller's variable.
        Dim setOrder As List(Of Integer) = getAgentsShiftPlanOrder(agl)
        ' Create the new list according to the set order 
        Dim aglnew As New List(Of String)
        For i = -1 To agl.Count - 1
            For j = 0 To setOrder.Count - 1
                If setOrder.Item(j) = i Then
                    aglnew.Add(agl.Item(j))
                End If
            Next
        Next
        agl = aglnew
    End Sub
    ''' <summary>
    ''' Reports the entry count only, not the abbreviations themselves.
    ''' </summary>
    Overrides Function ToString() As String
        Dim rv As String = ""
        'hasError
        rv &= "hasError = " & hasError & "; "
        'shiftplanagents
        rv &= "List shiftplanagents: " & shiftplanagents.Count & "; "
        Return rv
    End Function
#End Region


    ''' <summary>
    ''' One entry of the order, written as a 'shiftplanagent' element whose only attribute is
    ''' abbreviation.
    ''' </summary>
    Public Class clsShiftPlanAgent

#Region "class variables"
        Private _hasError As Boolean = False
        Private _abbreviation As String = ""
#End Region


#Region "Public properties"
        Property hasError() As Boolean
            Get
                Return _hasError
            End Get
            Set(ByVal value As Boolean)
                _hasError = value
            End Set
        End Property
        Property abbreviation() As String
            Get
                Return _abbreviation
            End Get
            Set(ByVal value As String)
                _abbreviation = value
            End Set
        End Property
#End Region

#Region "public subs / functions"
        Sub New()
        End Sub
        ''' <summary>
        ''' Creates a new instance of this class.
        ''' </summary>
        ''' <param name="agentAbbr">The abbreviation of the agent.</param>
        Sub New(ByVal agentAbbr As String)
            MyClass.New()
            hasError = False
            abbreviation = agentAbbr
        End Sub
        Sub New(ByVal node As XmlNode)
            MyClass.New()
            If Not loadfromXMLnode(node) Then
                MyLog.NewError("Error reading from xml node.")
                hasError = True
            End If
        End Sub
        Sub New(ByVal anotherclass As clsShiftPlanAgentOrder.clsShiftPlanAgent)
            MyClass.New()
            hasError = anotherclass.hasError
            abbreviation = anotherclass.abbreviation
        End Sub
        ''' <summary>
        ''' Saves the class in xml format to the given xmlwriter
        ''' </summary>
        Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
            Try
                xmlWriter.WriteStartElement("shiftplanagent")
                ' loadfromXMLnode reads the value back from this attribute name, so the two names
                ' must stay equal.
                xmlWriter.WriteAttributeString("abbreviation", abbreviation)
                xmlWriter.WriteEndElement()
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Loads the class data from the given xml node
        ''' </summary>
        Function loadfromXMLnode(ByVal node As XmlNode) As Boolean
            Try
                ' Reads attributes only, so child elements are ignored and a missing abbreviation
                ' attribute leaves the empty default. Unknown attributes are logged but do not
                ' fail the load.
                For Each xfield As XmlAttribute In node.Attributes
                    Select Case xfield.Name
                        Case "abbreviation" : abbreviation = xfield.InnerText
                        Case Else : MyLog.NewError("clsShiftPlanAgentOrder.loadfromXMLnode: Invalid node name found:" & xfield.Name)
                    End Select
                Next
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsShiftPlanAgentOrder.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Used for logging and debugging; shows the flag and the abbreviation.
        ''' </summary>
        Overrides Function ToString() As String
            Dim rv As String = ""
            'hasError
            rv &= "hasError = " & hasError & "; "
            'abbreviation
            rv &= "abbreviation = " & abbreviation & "; "
            Return rv
        End Function

#End Region

    End Class
End Class
