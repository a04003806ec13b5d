' Holds the program-wide shared state (current login index, list of logged users, display flags,
' in-memory log buffer) and the routines that start and end the program, switch the logged-in user
' and rebuild which panels, menus and controls the forms show for that user. StartApplication
' loads the data and fills the forms, then ends with a logoff through tryLogin, so the program
' starts with nobody logged in. Login and logoff both go through tryLogin, which checks the
' password with changeLogin, updates loginIndex and the shared logged-users file, then calls
' displayLogin to rebuild the UI for the new rights. Log lines collect in internLog and reach the
' log file only through flushLog, which ExitApplication calls just before ending the process. Many
' routines index mysett.agents.agents with loginIndex, where -1 means nobody is logged in, so that
' case is checked before indexing.
Option Strict On
Imports System.Windows.Forms

Module modGeneral

    ''' <summary>
    ''' StartApplication keeps the state at Busy through the whole startup sequence and the initial
    ''' logoff, and sets Ready only at the end; the field's default of Busy covers the time before
    ''' StartApplication runs.
    ''' </summary>
    Public Enum programStateEnum
        programState_Ready = 1
        programState_Busy = 2
    End Enum


    Public dataKey() As Byte
    Public crypter As clsCryptoStuff = New clsCryptoStuff
    Public programState As programStateEnum = programStateEnum.programState_Busy
    ''' <summary>
    ''' Built once when the module initialises, from the product version of the running assembly.
    ''' </summary>
    Public ProgramNameWithVersion As String = "Shift Plan " + Application.ProductVersion
    Public MyLog As cls_LogAndError
    ''' <summary>
    ''' Index into mysett.agents.agents of the current user, or -1 when nobody is logged in; the
    ''' code here checks for -1 before indexing with it.
    ''' </summary>
    Public loginIndex As Integer = -1
    ''' <summary>
    ''' tryLogin sets isMasterUser when the new user's abbreviation equals this value; master status
    ''' unlocks panels, menus and tools throughout displayLogin.
    ''' </summary>
    Public masterUser As String = "ZXA"
    Public isMasterUser As Boolean = False
    ''' <summary>
    ''' Set by a successful tryLogin to the abbreviation of the user who was logged in before, or to
    ''' an empty string when nobody was.
    ''' </summary>
    Public lastUserLoggedIn As String = ""
    ''' <summary>
    ''' ExitApplication sets this to True just before End; while it is False, ExitApplication first
    ''' disposes the tray icon and copies the buffered log lines into MyLog.
    ''' </summary>
    Public allowedToClose As Boolean = False
    ''' <summary>
    ''' Abbreviations of the users currently logged in, mirrored in loggedUsersFileName;
    ''' readLoggedUsers replaces the list from the file, while addLoggedUser and killLoggedUser
    ''' change it and rewrite the file.
    ''' </summary>
    Public loggedUsers As List(Of String)
    Public waitForCongeEnd As Boolean = False
    Public newCongeStart As Date
    Public newCongeIsCet As Boolean
    Public newCongeEnd As Date
    Public displayLastShiftPlan As Boolean = False
    Public displayAgentHours As Boolean = True
    Public displayPrimes As Boolean = False
    Public displayShiftCounter As Boolean = False
    Public myMessage As frmMessage = New frmMessage
    ''' <summary>
    ''' Counted up by displayLogin for each visible welcome panel and read by resizeWelcomeForm to
    ''' work out how many rows of five panels the welcome form needs.
    ''' </summary>
    Private panelsVisible As Integer = 0
    Public currentYearCC_hours As Integer = -1
    ''' <summary>
    ''' Buffer of timestamped lines built by log and written out by flushLog; StartApplication
    ''' creates it, so log must not be called before that.
    ''' </summary>
    Public internLog As List(Of String)
    Public ticksPerMs As Integer
    Public testMode As Boolean = False
    Public startupError_files As List(Of String)
    Public sw_Idle As Stopwatch
    Public myHotFolders As clsHotFolder
    Public cetAddonMinutesLimit As Integer = 600
    Public primesMinutesLimit As Integer = 600
    ''' <summary>
    ''' Filled by doCompetenceAssessmentChecks with the abbreviations of office types that require a
    ''' competence assessment.
    ''' </summary>
    Public competenceAssessmentOffices As List(Of String)

    ''' <summary>
    ''' The order matters: internLog must exist before anything logs, the data must be loaded before
    ''' the forms display it, and readLoggedUsers must run before showLoggedUsers and before the
    ''' logoff at the end, because both read loggedUsers. The elapsed time is logged before the
    ''' logoff, so it covers loading and display only.
    ''' </summary>
    Public Sub StartApplication()
        Dim StpW As Stopwatch = New Stopwatch
        StpW.Start()
        ' Set to Busy again here so the state is Busy for the whole run even if the routine is
        ' entered while Ready.
        programState = programStateEnum.programState_Busy
        internLog = New List(Of String)
        StartApplicationEMSStuffWithoutLicense()

        loadConstantsAndData()
        createNecessarySubFolders()
        arrangeForms()
        frmSettings.displayShiftTypeList(mysett.shifttypes)
        frmSettings.displayOfficeTypeList(mysett.officetypes)
        frmSettings.displayAgentList(mysett.agents)
        frmSettings.displayLikeSettingsList(mysett.likesettings)
        frmSettings.displayDailyRequirementsList(mysett.dailyrequirements)
        frmSettings.displayVakanzList(myVakanzen)
        frmSettings.displayGeneralSettings(mysett.generalsettings)
        frmMeetings.displayMeetingList(frmMeetings.tvMeetings, myMeetings)
        frmSpecialOccurrences.displaySOList(frmSpecialOccurrences.tvSO, mySpecialOccurrences)
        frmSpecialOccurrences.displaySOTypeList(mysett.soTypes)
        modDisplay.displayAgentList(mysett.agents)
        frmSettings.displayShiftPlanAgentOrder(mysett.shiftplanagentorder)
        frmExtraSoldes.displayExtraSoldesList(myExtraSoldes)
        readLoggedUsers()
        showLoggedUsers()
        modInputOutput.loadShiftPlansFromArchive(shiftPlanArchiveFolder)
        MyLog.NewEvent("StartApplication completed in: " & getLazyMicros(StpW.ElapsedTicks))
        StpW.Stop()

        ' Goes through the "Off" branch of tryLogin, so the forms get the not-logged-in layout
        ' from displayLogin before the state becomes Ready.
        tryLogin("Off", "", False)
        programState = programStateEnum.programState_Ready
    End Sub
    ''' <summary>
    ''' For each special occurrence and each entry of myShiftPlans, this walks the inner plans whose
    ''' validity overlaps the occurrence, then their days inside the occurrence period. It tags each
    ''' shift of an agent on the occurrence's agent list whose link is still "1" with the occurrence
    ''' name. Example: an occurrence covering three days for agent A; A's shift on the middle day,
    ''' still linked "1", gets the occurrence name and the entry is saved, while a shift already
    ''' linked to another occurrence keeps that link.
    ''' </summary>
    Private Sub resetSO_shifts()
        Dim shiftplanHasInconsistencies As Boolean

        For soIndex As Integer = 0 To mySpecialOccurrences.specialOccurrences.Count - 1
            For spIndex As Integer = 0 To myShiftPlans.Count - 1
                With myShiftPlans(spIndex).shiftplans
                    ' Reset once per myShiftPlans entry, not per inner plan, so one save covers
                    ' every inner plan of that entry that changed.
                    shiftplanHasInconsistencies = False
                    For spYearIndex As Integer = 0 To .shiftPlans.Count - 1
                        With .shiftPlans(spYearIndex)
                            ' The overlap test skips a whole inner plan before any of its days are
                            ' looked at.
                            If doPeriodsInterfere(mySpecialOccurrences.specialOccurrences(soIndex).startDate, mySpecialOccurrences.specialOccurrences(soIndex).endDate, .validityStart, .validityEnd) Then
                                For spMonthIndex As Integer = 0 To .days.days.Count - 1
                                    With .days.days(spMonthIndex)
                                        If isdayInPeriod(.validity, mySpecialOccurrences.specialOccurrences(soIndex).startDate, mySpecialOccurrences.specialOccurrences(soIndex).endDate) Then
                                            For agentIndex As Integer = 0 To .agentshifts.agentshifts.Count - 1
                                                With .agentshifts.agentshifts(agentIndex)
                                                    If mySpecialOccurrences.specialOccurrences(soIndex).agentList.Contains(.agentAbbr) Then
                                                        If .specialOccurrenceLink = "1" Then 'Not linked yet
                                                            .specialOccurrenceLink = mySpecialOccurrences.specialOccurrences(soIndex).name
                                                            shiftplanHasInconsistencies = True
                                                        End If
                                                    End If
                                                End With
                                            Next
                                        End If
                                    End With
                                Next
                            End If
                        End With
                    Next
                    ' The entry is written only when at least one shift was tagged, so entries
                    ' with no change are not rewritten.
                    If shiftplanHasInconsistencies Then myShiftPlans(spIndex).saveToFile("")
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only the PDF output folder is created here; Directory.CreateDirectory also creates any
    ''' missing parent folders.
    ''' </summary>
    Public Sub createNecessarySubFolders()
        If Not IO.Directory.Exists(pdfOutputFolder) Then
            IO.Directory.CreateDirectory(pdfOutputFolder)
        End If
    End Sub

    ''' <summary>
    ''' The instance file holds the abbreviation of the user who has write access. If it has
    ''' content, a read-only message is shown and False is returned; otherwise the file is claimed
    ''' with the current user's abbreviation. When nobody is logged in, True is returned without
    ''' writing the file.
    ''' </summary>
    Public Function setInstance() As Boolean
        Dim otherInstance As String = getInstance()

        If otherInstance <> "" Then
            myMessage = New frmMessage("i", "Another login detected", "Another user (" & otherInstance & ") is currently using the program." & vbNewLine &
                                       "You are on Read Only mode.", Nothing)
            Return False
        Else
            If loginIndex <> -1 Then
                IO.File.WriteAllText(instanceFileName, mysett.agents.agents(loginIndex).abbreviation)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the file's text as it is, with no trimming, or an empty string when the file does
    ''' not exist.
    ''' </summary>
    Public Function getInstance() As String
        If IO.File.Exists(instanceFileName) Then
            Return IO.File.ReadAllText(instanceFileName)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The login dialog opens only when startup recorded no file errors; startupError_files must
    ''' already have been created, because its Count is read here.
    ''' </summary>
    Public Sub changeUser()
        If startupError_files.Count = 0 Then
            frmLogin.StartPosition = FormStartPosition.CenterScreen
            frmLogin.ShowDialog()
        Else
            showLoadDataError()
        End If
    End Sub



    ''' <summary>
    ''' Builds lines in the form "dd.MM.yyyy HH:mm; ABC: text", with "---" in place of the
    ''' abbreviation when nobody is logged in. The line is only buffered in memory until flushLog
    ''' writes it.
    ''' </summary>
    Public Sub log(ByVal logtext As String)
        Dim timetext As String
        timetext = Date.Now.ToString("dd.MM.yyyy HH:mm; ")
        If loginIndex = -1 Then
            timetext &= "---"
        Else
            timetext &= mysett.agents.agents(loginIndex).abbreviation
        End If
        internLog.Add(timetext & ": " & logtext)
    End Sub

    ''' <summary>
    ''' Maps -1 to an empty string so logoff and exit paths can pass loginIndex directly; any other
    ''' index is used without a range check.
    ''' </summary>
    Public Function getAgentAbbreviation(ByVal agentindex As Integer) As String
        If agentindex = -1 Then
            Return ""
        Else
            Return mysett.agents.agents(agentindex).abbreviation
        End If
    End Function

    Public Function getCurrentAbbreviation() As String
        Return getAgentAbbreviation(loginIndex)
    End Function

    ''' <summary>
    ''' The "Off" abbreviation first logs the user off: it removes the current user from the
    ''' logged-users list, marks the login dialog as OK, clears the master flag and the index, and
    ''' refreshes the display. In every case the abbreviation is then resolved to an index and
    ''' passed to the index overload.
    ''' </summary>
    Public Function tryLogin(ByVal agentAbbreviation As String, ByVal password As String, Optional ByVal feedback As Boolean = False) As Boolean
        If agentAbbreviation = "Off" Then
            log("Logged off")
            killLoggedUser(getUserAbbreviation())
            frmLogin.DialogResult = DialogResult.OK
            isMasterUser = False
            loginIndex = -1
            displayLogin()
        End If
        Dim AgentIndex As Integer = mysett.agents.getAgentIndex(agentAbbreviation)
        Return tryLogin(AgentIndex, password, feedback)
    End Function
    ''' <summary>
    ''' On success the order matters: lastUserLoggedIn and killLoggedUser must read the old
    ''' loginIndex before it is replaced, and only then is the new user added, the master flag
    ''' computed and the UI rebuilt. A wrong password is logged and reported only when feedback is
    ''' True; a negative index returns False and does nothing else.
    ''' </summary>
    Public Function tryLogin(ByVal agentIndex As Integer, ByVal password As String, Optional ByVal feedback As Boolean = False) As Boolean
        If agentIndex > -1 Then
            If changeLogin(agentIndex, password) Then
                Dim tempAgentAbbreviation As String = getAgentAbbreviation(agentIndex)
                log("Logged in as user: " & tempAgentAbbreviation)
                If feedback Then frmLogin.DialogResult = DialogResult.OK
                If loginIndex = -1 Then
                    lastUserLoggedIn = ""
                Else
                    lastUserLoggedIn = mysett.agents.agents(loginIndex).abbreviation
                End If
                ' When nobody was logged in this passes an empty string; List.Remove then removes
                ' nothing, but killLoggedUser still rewrites the file and the status labels.
                killLoggedUser(getAgentAbbreviation(loginIndex))
                loginIndex = agentIndex
                addLoggedUser(tempAgentAbbreviation)
                isMasterUser = (mysett.agents.agents(agentIndex).abbreviation = masterUser)
                displayLogin()
                Return True
            Else
                If feedback Then
                    log("Tried to logged with wrong password as user: " & getAgentAbbreviation(agentIndex))
                    myMessage = New frmMessage("e", "Login failed", "Wrong passowrd", Nothing)
                End If
                Return False
            End If
        End If
        Return False
    End Function
    Public Function changeLogin(ByVal agentAbbreviation As String, ByVal password As String) As Boolean
        Dim AgentIndex As Integer = mysett.agents.getAgentIndex(agentAbbreviation)
        If AgentIndex <> -1 Then
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only the first myPassList entry whose abbreviation matches decides the result; later entries
    ''' for the same agent are never reached, and an agent with no entry gets False.
    ''' </summary>
    Public Function changeLogin(ByVal agentIndex As Integer, ByVal password As String) As Boolean
        Dim passListIndex As Integer
        If agentIndex <> -1 Then
            For passListIndex = 0 To myPassList.passwords.Count - 1
                If myPassList.passwords(passListIndex).agentAbbr = mysett.agents.agents(agentIndex).abbreviation Then
                    If password = myPassList.passwords(passListIndex).password Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds every part of the UI that depends on the user for the current loginIndex and
    ''' isMasterUser: the login text on all forms, which welcome panels show and how many, the
    ''' competence-assessment warning colour, the shift plan menu and archive tree, the conge, extra
    ''' solde and agent settings controls, the Din clock agent list, the welcome form size, and
    ''' working wishes. It runs after every login and logoff, so any new control that depends on the
    ''' user's rights must be refreshed here.
    ''' </summary>
    Public Sub displayLogin()
        Dim logintext As String = "Not logged in"
        If loginIndex <> -1 Then
            logintext = mysett.agents.agents(loginIndex).name & " " & mysett.agents.agents(loginIndex).foreName
        End If
        If isMasterUser Then logintext &= " (Master user)"
        frmSettings.tslLogin.Text = logintext
        frmExtraSoldes.tslLogin.Text = logintext
        frmWelcome.tslLogin.Text = logintext
        frmCongeWish.tslCongeUser.Text = logintext
        frmShiftPlan.tslLogin.Text = logintext
        frmWorkingWishes.tslLogin.Text = logintext
        frmWelcome.lblLoginName.Text = logintext
        If loginIndex <> -1 Then
            ' Setting SelectedIndex to loginIndex relies on both agent combo boxes listing the
            ' agents in the same order as mysett.agents.agents.
            frmExtraSoldes.cbExtraSoldeFilterAgent.SelectedIndex = loginIndex
            frmExtraSoldes.cbExtraSoldeAgent.SelectedIndex = loginIndex
            frmAgentSettings.lblName.Text = "Personal settings for " & mysett.agents.agents(loginIndex).name & " " & mysett.agents.agents(loginIndex).foreName
        Else
            frmExtraSoldes.cbExtraSoldeFilterAgent.SelectedIndex = -1
            frmExtraSoldes.cbExtraSoldeAgent.SelectedIndex = -1
        End If
        frmExtraSoldes.displayExtraSoldesList(myExtraSoldes)
        frmAgentSettings.tabPrimes.Visible = isPrimesCalculatorAvailable

        With frmLogin
            .btnLogOut.Enabled = Not (loginIndex = -1)
        End With

        With frmWelcome
            ' Each competence assessment of each agent expires caValidity months after its
            ' validDate, taken from its office type. Fewer than 120 days left turns the button
            ' red; an expired assessment gives a negative day count, so it counts too. Example: a
            ' validity of 12 months and an assessment made 10 months ago leaves about 60 days,
            ' which is below 120, so the button turns red.
            If isCompetenceAssessor() Or isShiftplanManager() Then
                Dim newCA As Boolean = False
                Dim dt As Integer
                Dim dd As Date
                For i As Integer = 0 To mysett.agents.agents.Count - 1
                    With mysett.agents.agents(i)
                        For j As Integer = 0 To .competenceAssessments.Count - 1
                            With .competenceAssessments(j)
                                Dim index As Integer = mysett.officetypes.getOfficeTypeIndex(.office)
                                If index <> -1 Then
                                    Dim period As Long = mysett.officetypes.officetype(index).caValidity
                                    dd = DateAdd(DateInterval.Month, period, .validDate)
                                    dt = CInt(DateDiff(DateInterval.Day, DateTime.Now, dd))
                                    If dt < 120 Then
                                        newCA = True
                                    End If
                                Else
                                    newCA = False
                                End If
                            End With
                        Next
                    End With
                Next
                If newCA Then
                    .picCA.BackColor = Color.Red
                    .btnCA.BackColor = Color.Red
                Else
                    .picCA.BackColor = Color.FromArgb(224, 224, 224)
                    .btnCA.BackColor = Color.Silver
                End If
            Else    '12.06.2020
                .picCA.BackColor = Color.FromArgb(224, 224, 224)
                .btnCA.BackColor = Color.Silver
            End If

            If loginIndex = -1 Then
                .flpLoginData.BackColor = Color.Red
                .lblLoginName.ForeColor = Color.DarkRed
            Else
                .flpLoginData.BackColor = Color.Gray
                .lblLoginName.ForeColor = Color.Black
            End If
            ' The counter is reset and then raised by one for each panel shown; the settings block
            ' adds 3 for settings, log and statistics. The final +3 matches the three panels shown
            ' with no condition: special occurrences, help and exit.
            panelsVisible = 0
            If isShiftPlanManagerAvailable Or isShiftplanManager() Or isMasterUser Then
                .pnlShiftPlan.Visible = True
                panelsVisible += 1
            Else
                .pnlShiftPlan.Visible = False
            End If
            If isCongeManagerAvailable Or isMasterUser Then
                .pnlCongePlan.Visible = True
                panelsVisible += 1
            Else
                .pnlCongePlan.Visible = False
            End If
            ' "Not loginIndex = -1" is read as Not (loginIndex = -1), because = binds tighter than
            ' Not; And evaluates both sides, which only matters if a called function has side
            ' effects.
            If Not loginIndex = -1 And (isExtraSoldeManagerAvailable Or isMasterUser) Then
                .pnlExtraSolde.Visible = True
                panelsVisible += 1
            Else
                .pnlExtraSolde.Visible = False
            End If
            If Not loginIndex = -1 And (isProjectManagerAvailable Or isMasterUser) Then
                .pnlProjectManager.Visible = True
                panelsVisible += 1
            Else
                .pnlProjectManager.Visible = False
            End If
            If isMeetingManager() Or isMasterUser Then
                .pnlMeetings.Visible = True
                panelsVisible += 1
            Else
                .pnlMeetings.Visible = False
            End If

            If Not loginIndex = -1 And (isExtraShiftWorkAvailable Or isMasterUser) Then
                .pnlESW.Visible = True
                panelsVisible += 1
            Else
                .pnlESW.Visible = False
            End If
            If isCompetenceAssessor() Or isMasterUser Then
                .pnlCompetenceAssessmant.Visible = True
                panelsVisible += 1
            Else
                .pnlCompetenceAssessmant.Visible = False
            End If
            If isSettingsManager() Or isMasterUser Then
                .pnlSettings.Visible = True
                .pnlLog.Visible = True
                .pnlStatistics.Visible = True
                panelsVisible += 3
            Else
                .pnlSettings.Visible = False
                .pnlLog.Visible = False
                .pnlStatistics.Visible = False
            End If
            If Not loginIndex = -1 Then
                .pnlAgentSettings.Visible = True
                panelsVisible += 1
            Else
                .pnlAgentSettings.Visible = False
            End If
            .pnlSpecialOccurrences.Visible = True
            .pnlHelp.Visible = True
            If Not loginIndex = -1 And isWorkingWishesAvailable() Then
                .pnlWorkingWishes.Visible = True
                panelsVisible += 1
            Else
                .pnlWorkingWishes.Visible = False
            End If
            If loginIndex <> -1 Then
                .pnlDinClock.Visible = True
                panelsVisible += 1
            Else
                .pnlDinClock.Visible = False
            End If

            .pnlExit.Visible = True
            panelsVisible += 3

            .lblCongePending.Visible = isCongeManager() Or isMasterUser
            .lblExtraSoldePending.Visible = isExtraSoldeManager() Or isMasterUser

        End With
        ' The menu is rebuilt from the new rights before the archive tree is redrawn; the third
        ' argument gives the tree the manager or master view.
        doShiftPlanMenuDisplay()
        With frmShiftPlan
            displayCompleteShiftPlanArchiveInTreeView(.tvShiftPlans, myShiftPlans, isMasterUser Or isShiftplanManager())
        End With
        frmCongeWish.pnlCongeFilter.Visible = (loginIndex <> -1) AndAlso isCongeManager()
        frmCongeWish.btnTools.Visible = Not loginIndex = -1

        With frmCongeWishTools
            .pnlMasterAction.Visible = isMasterUser Or isCongeManager()
        End With

        With frmAgentSettings
            .lblTestUserPassword.Visible = (Not loginIndex = -1) AndAlso (mysett.agents.agents(loginIndex).abbreviation = "XXX")
            ' The tabs are cleared and added again on each call, so the master tools tab goes away
            ' after a logoff or a change of user; the order is fixed, with notes, password, conge
            ' and likes first and master tools last.
            .tbAgentTools.TabPages.Clear()

            .tbAgentTools.TabPages().Add(.tabNotes)
            .tbAgentTools.TabPages().Add(.tabPassword)
            .tbAgentTools.TabPages().Add(.tab_Conge)
            .tbAgentTools.TabPages().Add(.tabLikes)
            If loginIndex <> -1 Then .displayAgentLikes(mysett.agents.agents(loginIndex).agentlikeSettings)
            If loginIndex <> -1 AndAlso isMasterUser Then
                .tbAgentTools.TabPages().Add(.tab_Mas_Tools)
            End If
        End With
        With frmExtraSoldes
            .pnlExtraSoldeBottomLeft.Visible = True
            ' The controls for choosing an agent and the panel for managers are open only to
            ' logged-in extra solde managers or to the master user.
            .pnlExtraSoldeHod.Visible = ((Not loginIndex = -1) AndAlso isExtraSoldeManager()) Or isMasterUser

            .cbExtraSoldeFilterAgent.Enabled = ((Not loginIndex = -1) AndAlso isExtraSoldeManager()) Or isMasterUser
            .btnExtraSoldeFilterNoAgent.Enabled = ((Not loginIndex = -1) AndAlso isExtraSoldeManager()) Or isMasterUser
            .cbExtraSoldeAgent.Enabled = ((Not loginIndex = -1) AndAlso isExtraSoldeManager()) Or isMasterUser
        End With
        With frmSelectColumns
            ' The wider form makes room for the master list of visible users, which only managers
            ' and the master user see.
            If isMasterUser Or isShiftplanManager() Then
                .Width = 414
                .clbMasterVisibleUsers.Visible = True
            Else
                .Width = 222
                .clbMasterVisibleUsers.Visible = False
            End If
        End With
        With frmMyDinClock
            ' Built in the same "ABBR: full name" format as the list items so that IndexOf can
            ' find it; when nobody is logged in it is empty and IndexOf returns -1, which clears
            ' the selection.
            Dim ownItem As String = If(loginIndex = -1, "", mysett.agents.agents(loginIndex).abbreviation & ": " & mysett.agents.agents(loginIndex).getFullName)
            With .cbDinClockAgent
                .Items.Clear()
                If (isMasterUser Or isShiftplanManager() Or isCongeManager()) Then  '14.06.2020
                    For i As Integer = 0 To mysett.agents.agents.Count - 1
                        If Not mysett.agents.agents(i).isVirtualAgent Then
                            .Items.Add(mysett.agents.agents(i).abbreviation & ": " & mysett.agents.agents(i).getFullName)
                        End If
                    Next
                    ' For managers the list leaves out virtual agents, so the own entry is looked up
                    ' by its text.
                    .SelectedIndex = .Items.IndexOf(ownItem)
                Else
                    If Not (loginIndex = -1) Then
                        .Items.Add(mysett.agents.agents(loginIndex).abbreviation & ": " & mysett.agents.agents(loginIndex).getFullName)
                        .SelectedIndex = 0
                    End If
                End If
            End With

            ' Managers get their own entry selected, or no selection when their own agent is
            ' virtual and therefore not in the list; other users get the single entry they have,
            ' if any.
            If isMasterUser Or isShiftplanManager() Or isCongeManager() Then
                .cbDinClockAgent.SelectedIndex = .cbDinClockAgent.Items.IndexOf(ownItem)
            Else
                If .cbDinClockAgent.Items.Count > 0 Then
                    .cbDinClockAgent.SelectedIndex = 0
                End If
            End If
            .btnEntervaluesMaster.Visible = isMasterUser Or isShiftplanManager()
            .btnCreatePrimesSheetMaster.Visible = isMasterUser Or isShiftplanManager()
            .dgvDinQuery.Rows.Clear() ' the rows were the previous user's; Apply filters shows the new user's
        End With

        ' Runs after panelsVisible has its final value for this login.
        resizeWelcomeForm()

        ' The month displays exist only once the conge form has created them; each one is redrawn
        ' for the new user, and the remaining conge is recomputed whenever the first display
        ' exists.
        If Not IsNothing(frmCongeWish.myMonth1) Then frmCongeWish.myMonth1.displayForUser(loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
        If Not IsNothing(frmCongeWish.myMonth2) Then frmCongeWish.myMonth2.displayForUser(loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
        If Not IsNothing(frmCongeWish.myMonth3) Then frmCongeWish.myMonth3.displayForUser(loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
        If Not IsNothing(frmCongeWish.myMonth1) Then frmCongeWish.redoCongeLeft()

        ' A January run still uses the previous year for working wishes.
        Dim currentYear As Integer = DateTime.Now.Year
        If DateTime.Now.Month = 1 Then currentYear -= 1

        If loginIndex <> -1 Then
            frmWorkingWishes.reArrangeForm(currentYear, mysett.agents.agents(loginIndex).abbreviation)
            frmWorkingWishes.displayAgentWishes(mysett.agents.agents(loginIndex).abbreviation)
        Else
            frmWorkingWishes.DialogResult = DialogResult.Cancel ' ends its ShowDialog; under Mono Hide() leaves the forms below disabled
        End If

    End Sub

    ''' <summary>
    ''' The flags are VS (a plan is shown), M (shift plan manager or master), CV (M with a plan
    ''' shown), U (logged in with a plan shown) and G (same as VS). Save is open to managers viewing
    ''' a plan, or to anyone when the plan shown is not locked, and PDF items also need
    ''' pdfPrinterIsAvailable. Example: a logged-in user who is not a manager, viewing an unlocked
    ''' plan, gets the user, general and Save items but none of the manager items.
    ''' </summary>
    Public Sub doShiftPlanMenuDisplay()
        Dim visible_VS As Boolean
        Dim visible_CV As Boolean
        Dim visible_M As Boolean
        Dim visible_G As Boolean
        Dim visible_U As Boolean
        With frmShiftPlan
            .mnuShiftplan.Visible = True

            visible_VS = Not IsNothing(currentlyShownShiftPlan)

            visible_M = (isShiftplanManager() Or isMasterUser)
            visible_CV = (visible_M And Not IsNothing(currentlyShownShiftPlan))

            visible_U = (Not loginIndex = -1) And visible_VS '-> Do show if user is logged in.
            visible_G = visible_VS
            .mnuShiftplan_New.Visible = visible_M
            .mnuShiftplan_DeleteAll.Visible = visible_CV
            .mnuShiftplan_Newbar.Visible = visible_CV
            .mnuShiftplan_Save.Visible = (visible_CV) OrElse (Not IsNothing(currentlyShownShiftPlan) AndAlso Not currentlyShownShiftPlan.isLocked)
            .mnuShiftplan_SaveBar.Visible = (visible_CV) OrElse (Not IsNothing(currentlyShownShiftPlan) AndAlso Not currentlyShownShiftPlan.isLocked)

            .mnuShiftplan_U_PrintPreview.Text = "Shift Plan (" & getUserAbbreviation() & ") - Print Preview"
            .mnuShiftplan_U_PrintPreview.Visible = visible_U
            .mnuShiftplan_U_Print.Text = "Shift Plan (" & getUserAbbreviation() & ") - Print"
            .mnuShiftplan_U_Print.Visible = visible_U
            .mnuShiftplan_U_PDF.Text = "Shift Plan (" & getUserAbbreviation() & ") - Create PDF file"
            .mnuShiftplan_U_PDF.Visible = visible_U And pdfPrinterIsAvailable
            .mnuShiftplan_U_Excel.Text = "Shift Plan (" & getUserAbbreviation() & ") - Create Excel file"
            .mnuShiftplan_U_Excel.Visible = visible_U
            ' Besides managers and the master user, one fixed abbreviation also gets the Excel
            ' export with all data.
            .CreateExcelFileWithAllDataToolStripMenuItem.Visible = (isShiftplanManager() Or isMasterUser) OrElse ((loginIndex <> -1) AndAlso (mysett.agents.agents(loginIndex).abbreviation = "ZXB"))
            .mnuShiftplan_UserBar.Visible = visible_U

            .mnuShiftplan_G_PrintPreview.Visible = visible_G
            .mnuShiftplan_G_Print.Visible = visible_G
            .mnuShiftplan_G_PDF.Visible = (visible_G And pdfPrinterIsAvailable)
            .mnuShiftplan_GeneralBar.Visible = visible_G

            .mnuShiftplan_M_Email_all.Visible = visible_CV And pdfPrinterIsAvailable
            .mnuShiftplan_M_Cet.Visible = visible_CV
            .mnuShiftplan_M_Prim.Visible = visible_CV
            .mnuShiftplan_M_Nuits.Visible = visible_CV
            .mnuShiftplan_MasterAllBar.Visible = visible_CV
            .mnuShiftplan_M_PrintPreview.Visible = visible_CV
            .mnuShiftplan_M_Print.Visible = visible_CV
            .mnuShiftplan_M_PDF.Visible = visible_CV And pdfPrinterIsAvailable
            .mnuShiftplan_MasterBar.Visible = visible_CV

            .mnuShiftplan_Exit.Visible = True

            .mnuImport.Visible = visible_CV
            .mnuComments.Visible = False
            .mnuTest.Visible = visible_CV
            .mnuTools.Visible = visible_CV
            .mnuLock.Visible = visible_CV
            .mnuDisplay.Visible = visible_CV
            .mnuUndo.Visible = visible_U
        End With
    End Sub

    ''' <summary>
    ''' Height is 292 plus the login strip's height plus 233 for each extra row of five panels,
    ''' using integer division. Example: 12 panels gives (12-1)\5 = 2 extra rows, so 292 + strip +
    ''' 466; 5 panels gives no extra row. The width is fixed and the strip is made 111 pixels
    ''' narrower, then the form is centred.
    ''' </summary>
    Private Sub resizeWelcomeForm()
        Dim tempHeight As Integer
        Dim tempWidth As Integer

        With frmWelcome
            tempHeight = 292 + frmWelcome.flpLoginData.Height + ((panelsVisible - 1) \ 5) * 233
            tempWidth = 1121

            frmWelcome.flpLoginData.Size = New Size(tempWidth - 111, 48)
            frmWelcome.Height = tempHeight
            frmWelcome.Width = tempWidth
        End With
        centerFormOnScreen(frmWelcome)
    End Sub

    ''' <summary>
    ''' Overwrites the file (append is False) with one abbreviation per line; any exception is only
    ''' logged as an event, and the in-memory list stays as it is.
    ''' </summary>
    Public Sub writeLoggedUsers()
        Dim myStream As IO.StreamWriter
        Try
            myStream = My.Computer.FileSystem.OpenTextFileWriter(loggedUsersFileName, False)
            For i As Integer = 0 To loggedUsers.Count - 1
                myStream.WriteLine(loggedUsers(i))
            Next

            myStream.Close()
        Catch ex As Exception
            MyLog.NewEvent("Error writing logged users file.")
        End Try
    End Sub

    ''' <summary>
    ''' List.Remove takes out only the first matching entry; the file and the status labels are
    ''' rewritten even when the name was not in the list.
    ''' </summary>
    Public Sub killLoggedUser(ByVal agentabbr As String)
        loggedUsers.Remove(agentabbr)
        writeLoggedUsers()
        showLoggedUsers()
    End Sub

    ''' <summary>
    ''' Duplicates are never added, and when the name is already present the file is left untouched.
    ''' </summary>
    Public Sub addLoggedUser(ByVal agentabbr As String)
        If Not loggedUsers.Contains(agentabbr) Then
            loggedUsers.Add(agentabbr)
            writeLoggedUsers()
            showLoggedUsers()
        End If
    End Sub

    ''' <summary>
    ''' Works on a copy so that removing the current user's own abbreviation leaves the shared list
    ''' unchanged; the same text goes to the status label of each of the six forms.
    ''' </summary>
    Private Sub showLoggedUsers()
        Dim tmpList As List(Of String) = New List(Of String)(loggedUsers)
        Dim logintext As String = ""
        If loginIndex <> -1 Then tmpList.Remove(getUserAbbreviation())
        logintext = ""
        If tmpList.Count = 0 Then
            logintext = " No other users are logged in"
        Else
            logintext = " Other logged users: " & getStringFromListOfString(tmpList)
        End If
        For Each tsl As ToolStripStatusLabel In {frmSettings.tslLoggedUsers, frmExtraSoldes.tslLoggedUsers, frmWelcome.tslLoggedUsers,
                                                 frmCongeWish.tslLoggedUsers, frmShiftPlan.tslLoggedUsers, frmWorkingWishes.tslLoggedUsers}
            tsl.Text = logintext
        Next
    End Sub

    ''' <summary>
    ''' Replaces the list on each call, so names written by other running copies of the program are
    ''' picked up. A missing file leaves an empty list and logs an event; a read error is logged,
    ''' and the list keeps the lines read before the failure.
    ''' </summary>
    Public Sub readLoggedUsers()
        loggedUsers = New List(Of String)
        Try
            If IO.File.Exists(loggedUsersFileName) Then
                Dim template As String
                Dim myStream As New IO.StreamReader(loggedUsersFileName)
                Do While myStream.Peek <> -1
                    template = myStream.ReadLine
                    loggedUsers.Add(template)
                Loop
                myStream.Close()
                myStream.Dispose()
            Else
                MyLog.NewEvent("No logged users file found file.")
            End If

        Catch ex As Exception
            MyLog.NewError("Error accessing logged users file.")
        End Try
    End Sub

    Public Sub doVersionCheck()
        frmWelcome.lblOffice.Text = whoami
    End Sub

    ''' <summary>
    ''' Collects the abbreviations of office types that require a competence assessment, then checks
    ''' each agent from index 1 whose current working period has hours. For each possible office of
    ''' that period that is in the list, it searches the agent's assessments for one of that office.
    ''' getWorkingPeriodIndex must return a valid index, because it is used directly to index
    ''' workPeriods.
    ''' </summary>
    Public Sub doCompetenceAssessmentChecks()
        competenceAssessmentOffices = New List(Of String)
        Dim offAbbr As String
        Dim workingPeriodIndex As Integer
        For i As Integer = 1 To mysett.officetypes.officetype.Count - 1 'Starting at  1, so the Pikett office will not be checked. This has to be changed, when Pikett office gets a CA 21.04.2020
            If mysett.officetypes.officetype(i).requiresCompetenceAssessment Then
                competenceAssessmentOffices.Add(mysett.officetypes.officetype(i).abbreviation)
            End If
        Next

        For i As Integer = 1 To mysett.agents.agents.Count - 1
            workingPeriodIndex = mysett.agents.agents(i).getWorkingPeriodIndex(DateTime.Now)
            If mysett.agents.agents(i).workPeriods.workingPeriod(workingPeriodIndex).hoursPerWeek > 0 Then ' Actually working
                For j As Integer = 0 To mysett.agents.agents(i).workPeriods.workingPeriod(workingPeriodIndex).possibleOfficeTypes.possibleOffices.Count - 1
                    offAbbr = mysett.agents.agents(i).getWorkingPeriod(DateTime.Now).possibleOfficeTypes.possibleOffices.Item(j).officeAbbr
                    If competenceAssessmentOffices.Contains(offAbbr) Then
                        Dim found = False
                        For k As Integer = 0 To mysett.agents.agents(i).competenceAssessments.Count - 1
                            If mysett.agents.agents(i).competenceAssessments(k).office = offAbbr Then
                                found = True
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Centres within the primary screen's working area using its width and height. Example: a
    ''' working area 1920 wide and a form 1121 wide give 799/2 = 399.5, which CInt rounds to even,
    ''' giving 400; a form larger than the area gets a negative position.
    ''' </summary>
    Private Sub centerFormOnScreen(ByVal frm As Form)
        Dim toWait As New Drawing.Rectangle
        toWait = Screen.PrimaryScreen.WorkingArea

        Dim lng_diffX As Integer = toWait.Width - frm.Width
        Dim lng_diffY As Integer = toWait.Height - frm.Height

        lng_diffX = CInt(lng_diffX / 2)
        lng_diffY = CInt(lng_diffY / 2)

        frm.Location = New Point(lng_diffX, lng_diffY)
    End Sub

    ''' <summary>
    ''' The steps run in order: the log buffer is copied into MyLog, temporary files are removed,
    ''' queued shift plan PDFs are built and handed to the hot folders, the queue is written out,
    ''' and the user is logged out. Only then is allowedToClose set, the log flushed and the process
    ''' ended with End, which stops it at once without running further form events.
    ''' </summary>
    Public Sub ExitApplication() '09.2019
        If Not allowedToClose Then
            frmShiftPlan.notIcon.Dispose()
            ' The same lines are written to the log file again later by flushLog, because
            ' internLog is not cleared here.
            For i As Integer = 0 To internLog.Count - 1
                MyLog.NewEvent(internLog(i))
            Next
        End If

        killTempFiles()
        If pdfPrinterIsAvailable And myHotFolders.isOneFolderAvailable Then
            ' In test mode no PDFs are built, but the queue is still cleared below, because
            ' clearing depends only on the printer and hot folder check.
            If recreateShiftPlanPDF.Count > 0 And Not testMode Then
                Dim hotFolderDir As String = Application.StartupPath & "\data\temp"
                For j As Integer = 0 To recreateShiftPlanPDF.Count - 1
                    Dim index As Integer = 0
                    Dim shiftPlan As clsShiftPlan = getShiftPlan(recreateShiftPlanPDF(j), index)
                    ' The file name comes from the month and year of the plan's validity start, so
                    ' each PDF in the temp folder is named after the month its plan starts in.
                    Dim newFileName As String = "Shiftplan_" & shiftPlan.validityStart.ToString("MM.yyyy") & ".pdf"
                    Dim fileName As String = hotFolderDir & "\" & newFileName
                    createPDFshiftplan(shiftPlan, "", fileName)
                Next
                myHotFolders.addFolderToHotFolder(hotFolderDir, "*", False)
            End If
            recreateShiftPlanPDF.Clear()
        End If
        writeRecreatedShiftPlanPDF()
        log(getAgentAbbreviation(loginIndex) & " terminated the program.")
        killLoggedUser(getAgentAbbreviation(loginIndex))
        allowedToClose = True
        flushLog()
        End
    End Sub

    ''' <summary>
    ''' Appends the buffered lines to logfilename and then starts a new empty buffer, so no line is
    ''' written twice; nothing here catches file errors, so they reach the caller.
    ''' </summary>
    Public Sub flushLog()
        Dim myStream As IO.StreamWriter
        myStream = My.Computer.FileSystem.OpenTextFileWriter(logfilename, True)
        For i As Integer = 0 To internLog.Count - 1
            myStream.WriteLine(internLog(i))
        Next
        myStream.Close()
        internLog = New List(Of String)
    End Sub

    ''' <summary>
    ''' The sender must be a Button, or CType throws; an unknown button name leaves the title and
    ''' message empty, and the message form is still shown.
    ''' </summary>
    Public Sub showHelp(ByVal sender As Object)
        Dim buttonName As String = CType(sender, Button).Name
        Dim message As String = ""
        Dim title As String = ""

        Select Case buttonName
            Case "btnHelp_esPrimes"
                title = "EXplanation on prime hours display"
                message = "Enter here the prime hours (if any) of the extra solde" & vbNewLine & vbNewLine &
                            "1TDI: sunday primes" & vbNewLine &
                            "1TFE: free day primes" & vbNewLine &
                            "1TDI: night primes" & vbNewLine &
                            "1TDI: saturday primes" & vbNewLine & vbNewLine &
                            "Please note: The primes hours have to be listed seperately." & vbNewLine &
                            "i.e.: Working extra hours on Friday from 20h to 24h would give you:" & vbNewLine &
                            "Extra solde: 4 and 1TNU: 2"
            Case "btnHelp_CongeOverview"
                title = "Explanation on conge overview"
                message = ("This diagram shows your congé usage over the current year (blue line)." & vbNewLine &
                            "The green line shows the days of congé you got for one year." & vbNewLine &
                            "The red line show the minimum of 25 days congé you have to take within one year.")
        End Select

        myMessage = New frmMessage("i", title, message, Nothing)
    End Sub


    ''' <summary>
    ''' A busy wait that keeps pumping the message loop, so the UI stays responsive and event
    ''' handlers can run during the wait. The loop runs at least once and stops only when the
    ''' elapsed time is more than the request, so a request of 0 still makes one DoEvents pass.
    ''' </summary>
    Public Sub waitMs(ByVal milliseconds As Long)
        Dim stpWatch As Stopwatch = New Stopwatch
        stpWatch.Start()
        Do
            Application.DoEvents()
        Loop While stpWatch.ElapsedMilliseconds <= milliseconds
        stpWatch.Stop()
        stpWatch = Nothing
    End Sub

End Module
