''' <summary>
''' J29 (general settings, frmSettings) and J30 (my settings, frmAgentSettings), driven through the
''' forms' own buttons on a copy of the sample data.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    ' The globals as the program's start left them: each test loads a copy of the sample data into
    ' them, and gets them back afterwards for the other test classes.
    Private ReadOnly kept As Object()

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so this runs once per
    ''' test. StartWithSampleData runs first, so kept holds the globals as they stand after it,
    ''' before loadSampleCopy replaces them.
    ''' </summary>
    Public Sub New()
        StartWithSampleData()
        ' The order of this array is the contract with Dispose, which reads it back by position
        ' from 0 to 5.
        kept = {mysett, myVakanzen, myPassList, myCongeList, myExtraSoldes, myShiftPlans}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each global gets back the object kept in the constructor, so later test classes never
        ' see the temporary copy a test loaded or edited.
        mysett = kept(0) : myVakanzen = kept(1) : myPassList = kept(2)
        myCongeList = kept(3) : myExtraSoldes = kept(4) : myShiftPlans = kept(5)
        loginIndex = -1
        ' The module's agent display is rebuilt from the restored agents, so nothing a test added
        ' stays shown there.
        modDisplay.displayAgentList(mysett.agents)
    End Sub

    ' Copies the sample data to a temporary folder and loads it as loadData does, so that saving
    ' never touches the sample files.
    Private Shared Function loadSampleCopy() As String
        ' whoami.txt names the folder under data that holds the sample set; Trim drops a trailing
        ' line break, which would otherwise end up in the path.
        Dim who = File.ReadAllText(Path.Combine(Application.StartupPath, "data", "whoami.txt")).Trim()
        ' The "N" format gives the Guid as 32 hex digits without hyphens, so every call gets a
        ' folder of its own and tests never share files.
        Dim dir = Path.Combine(Path.GetTempPath(), "settingstests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' GetFiles is not recursive, so only the files directly in the sample folder are copied.
        For Each f In Directory.GetFiles(Path.Combine(Application.StartupPath, "data", who))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        whoami = who
        ' An existing log object is kept across tests; one is made only on the first load.
        If MyLog Is Nothing Then MyLog = New cls_LogAndError()
        createKey()
        ' Each list below reads its file from the copied folder, never from the sample folder.
        mysett = New clsSettings(Path.Combine(dir, "settings.xml"))
        myVakanzen = New clsVakanzList(Path.Combine(dir, "holidays.xml"))
        myPassList = New clsPasswordList(Path.Combine(dir, "exClass.dll"))
        myCongeList = New clsCongeWishList(Path.Combine(dir, "congewish.xml"))
        myExtraSoldes = New clsExtraSoldeList(Path.Combine(dir, "extrasoldes.xml"))
        ' No shift plans are read from the copy; the list starts empty.
        myShiftPlans = New List(Of clsCompleteShiftPlan)
        ' mysett must already be built here, because the login index comes from its agents.
        loginIndex = mysett.agents.getAgentIndex(masterUser)
        Return dir
    End Function

    ' The start-up steps of StartApplication that fill frmSettings, then the form is shown.
    Private Shared Function openSettings() As frmSettings
        ' My.Forms hands back the default instance, so tests reuse one form object as long as it
        ' is not disposed; tests therefore Hide it rather than Close it.
        Dim frm = Global.Shift_plan.My.MyProject.Forms.frmSettings
        frm.displayShiftTypeList(mysett.shifttypes)
        frm.displayOfficeTypeList(mysett.officetypes)
        frm.displayAgentList(mysett.agents)
        frm.displayLikeSettingsList(mysett.likesettings)
        frm.displayDailyRequirementsList(mysett.dailyrequirements)
        frm.displayVakanzList(myVakanzen)
        frm.displayGeneralSettings(mysett.generalsettings)
        modDisplay.displayAgentList(mysett.agents)
        frm.displayShiftPlanAgentOrder(mysett.shiftplanagentorder)
        ' The form is shown so its controls exist and are visible before any button is clicked.
        frm.Show()
        Return frm
    End Function

    ' frmMessage shows itself modally; this timer closes each one so the code under test goes on.
    Private Shared Function closeMessages() As System.Windows.Forms.Timer
        ' A Windows Forms timer ticks through the message loop, so it still fires while a modal
        ' frmMessage runs its own loop. With a 100 ms interval, each message is closed within
        ' roughly a tenth of a second.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot first, because closing a form changes
                               ' Application.OpenForms while it is being walked.
                               For Each f In Application.OpenForms.OfType(Of frmMessage)().ToList()
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Sub enterShiftType(frm As frmSettings, abbr As String, startTime As String, Optional endTime As String = "22:00", Optional nextDay As Boolean = False)
        ' The tab is selected first: PerformClick does nothing unless the button can be selected,
        ' and a button on a hidden tab page cannot be.
        frm.tabSettings.SelectedTab = frm.tabShiftTypes
        frm.tbShiftTypeName.Text = "Test " & abbr
        frm.tbShiftTypeAbbreviation.Text = abbr
        frm.tbShiftTypeStart.Text = startTime
        frm.tbShiftTypeEnd.Text = endTime
        frm.chkShiftTypeNextDay.Checked = nextDay
        ' When the fields are refused, no shift type is added and a data error message is shown
        ' instead.
        frm.btnShiftTypeAdd.PerformClick()
    End Sub

    Private Shared Sub saveAndClose(frm As frmSettings)
        ' The save button also lives on its own tab page, which must be selected before the click
        ' takes effect.
        frm.tabSettings.SelectedTab = frm.tabSave
        frm.btnSaveChanges.PerformClick()
        ' The form is hidden, not closed, so the default instance survives for the next test.
        frm.Hide()
    End Sub

    <Fact>
    Public Sub J29_SavedShiftTypeAndWishLimitAreThereAfterReload()
        Dim dir = loadSampleCopy()
        ' The timer starts before the form opens, so every message raised by the clicks or the
        ' save is closed.
        Dim t = closeMessages()
        Dim frm = openSettings()
        enterShiftType(frm, "TL", "14:00")
        frm.tabSettings.SelectedTab = frm.tabOther
        frm.tb_max_agentwishes_per_year.Text = "7"
        saveAndClose(frm)
        t.Stop()

        ' A fresh clsSettings is read from the saved file, so the asserts check what was written
        ' to disk, not what is held in memory.
        Dim reloaded As New clsSettings(Path.Combine(dir, "settings.xml"))
        ' getShiftTypeIndex gives -1 for an abbreviation it does not find.
        Assert.NotEqual(-1, reloaded.shifttypes.getShiftTypeIndex("TL"))
        Assert.Equal(7, reloaded.congeWishLimiter.max_agentwishes_per_year)
    End Sub

    <Fact>
    Public Sub J29_NewAgentLogsInWithInitialPasswordAfterSave()
        loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        frm.tabSettings.SelectedTab = frm.TabAgents
        frm.btnAgentClear.PerformClick()
        frm.tbAgentName.Text = "Neu"
        frm.tbAgentForename.Text = "Nina"
        frm.tbAgentAbbreviation.Text = "NEU"
        frm.tbAgentDOB.Text = "01.02.1990"
        ' A working period is added from the form's current fields before the agent itself is
        ' added.
        frm.btnWorkingPeriodAdd.PerformClick()
        frm.btnAgentAdd.PerformClick()
        ' The initial password is the text after the last ": " in the message body; +2 skips the
        ' colon and the space. For example, a body ending "password: k3x9" gives "k3x9".
        Dim initialPassword = myMessage.messageBody.Substring(myMessage.messageBody.LastIndexOf(": ") + 2)
        saveAndClose(frm)
        t.Stop()

        ' The login list shows an agent as name then forename.
        Assert.Contains("Neu Nina", Global.Shift_plan.My.MyProject.Forms.frmLogin.cbUser.Items.Cast(Of String)())
        Assert.True(changeLogin(mysett.agents.getAgentIndex("NEU"), initialPassword))
    End Sub

    ' Rule (J29): a date of birth that is no day of the calendar is refused with the data problem message.
    <Fact>
    Public Sub AgentBirthDateThatIsNoCalendarDayIsRefused()
        loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        frm.tabSettings.SelectedTab = frm.TabAgents
        ' Selecting the agent's line loads its fields into the boxes before one of them is
        ' changed.
        frm.lbAgents.SelectedIndex = mysett.agents.getAgentIndex("BRU")
        ' There is no 31 February, so the date cannot be parsed into a calendar day.
        frm.tbAgentDOB.Text = "31.02.1980"
        frm.btnAgentChange.PerformClick()
        ' The timer is stopped before the asserts; myMessage keeps its title after its form has
        ' been closed.
        t.Stop()
        frm.Hide()
        Assert.Equal("Problem with data", myMessage.messageTitle)
    End Sub

    ' J29: an agent's short abbreviation is shown, and a changed one is saved; Change keeps his offices.
    <Fact>
    Public Sub J29_AgentShortAbbreviationShownAndSavedOfficesKept()
        Dim dir = loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        frm.tabSettings.SelectedTab = frm.TabAgents
        frm.lbAgents.SelectedIndex = mysett.agents.getAgentIndex("BRU")
        ' In the sample data, the agent BRU has the short abbreviation BB.
        Assert.Equal("BB", frm.tbAgentAbbreviationShort.Text)
        frm.tbAgentAbbreviationShort.Text = "BX"
        frm.btnAgentChange.PerformClick()
        saveAndClose(frm)
        t.Stop()

        Dim reloaded As New clsSettings(Path.Combine(dir, "settings.xml"))
        Assert.Equal("BX", reloaded.agents.agents(reloaded.agents.getAgentIndex("BRU")).abbreviationShort)
        ' The VB date literal is month/day/year, so this is 1 December 2026.
        Assert.True(reloaded.agents.agents(reloaded.agents.getAgentIndex("BRU")).workPeriods.isWorkingInOffice(#12/1/2026#, "Pik"))
    End Sub

    <Fact>
    Public Sub OfficeKeepsAShiftTypeAddedInTheSameSession()
        loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        enterShiftType(frm, "TX", "14:00")
        frm.tabSettings.SelectedTab = frm.tabOfficeTypes
        frm.lbOfficeType.SelectedIndex = 0
        ' The new shift type is taken to be the grid's last row; its first cell is ticked.
        frm.dgvOfficeTypes.Rows(frm.dgvOfficeTypes.Rows.Count - 1).Cells(0).Value = True
        frm.btnOfficeTypeChange.PerformClick()
        frm.Hide()
        t.Stop()

        ' The check reads the form's in-memory office list, because nothing is saved in this test.
        Assert.NotEqual(-1, frm.shown_OfficeTypeList.officetype(0).possibleShiftTypes.getPossibleShiftIndex("TX"))
    End Sub

    <Fact>
    Public Sub AddedDailyRequirementLineIsSaved()
        Dim dir = loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        frm.tabSettings.SelectedTab = frm.tabRequirements
        frm.lbRequirements.SelectedIndex = 0
        ' The line count is taken before the add, so the reload must show exactly one more.
        Dim lines = mysett.dailyrequirements.dailyrequirements(0).requirement.Count
        frm.cbRequirementOffice.SelectedIndex = 0
        frm.cbRequirementShift.SelectedIndex = 0
        frm.btnRequirementAdd.PerformClick()
        saveAndClose(frm)
        t.Stop()

        Dim reloaded As New clsSettings(Path.Combine(dir, "settings.xml"))
        Assert.Equal(lines + 1, reloaded.dailyrequirements.dailyrequirements(0).requirement.Count)
    End Sub

    <Fact>
    Public Sub ShiftTypeWithBadTimeGivesDataErrorAndIsNotAdded()
        loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        Dim count = frm.lbShiftType.Items.Count
        ' "7:00" is refused, while the "14:00" entered by other tests is accepted.
        enterShiftType(frm, "TB", "7:00")
        frm.Hide()
        t.Stop()

        Assert.Equal("Data error(s).", myMessage.messageTitle)
        Assert.Equal(count, frm.lbShiftType.Items.Count)
    End Sub

    ' J29: a shift type that ends at midnight of the next day keeps its end when it is changed.
    <Fact>
    Public Sub ShiftTypeEndingAtMidnightKeepsItsEndWhenChanged()
        loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        ' The shift ends at 00:00 on the next day.
        enterShiftType(frm, "TM", "16:00", "00:00", True)
        Dim index = frm.shown_ShiftTypeList.getShiftTypeIndex("TM")
        frm.lbShiftType.SelectedIndex = index
        frm.btnShiftTypeChange.PerformClick()
        frm.Hide()
        t.Stop()

        ' The end is 1440 minutes (24 × 60) from the start day's midnight, not 0, so the shift
        ' does not end before it starts.
        Assert.Equal(1440, frm.shown_ShiftTypeList.shifttype(index).endMin)
    End Sub

    ' Rules (J29): a box that must hold a number refuses other text with a message, changing and saving
    ' nothing; a click on a header of the requirements grid selects no requirement.
    <Fact>
    Public Sub BadNumbersAndHeaderClicksAreRefused()
        Dim dir = loadSampleCopy()
        Dim t = closeMessages()
        Dim frm = openSettings()
        frm.tabSettings.SelectedTab = frm.tabOfficeTypes
        Dim offices = frm.shown_OfficeTypeList.officetype.Count
        ' An empty box holds no number, so the add must be refused with a format error.
        frm.tbCA_ValidMonths.Text = ""
        frm.btnOfficeTypeAdd.PerformClick()
        Assert.Equal(offices, frm.shown_OfficeTypeList.officetype.Count)
        Assert.Equal("Error in format.", myMessage.messageTitle)
        frm.tabSettings.SelectedTab = frm.tabRequirements
        frm.lbRequirements.SelectedIndex = 0
        ' A row index of -1 is the DataGridView column header row, so this is a click on the
        ' header of column 1.
        CallPrivate(frm, "dgvRequirements_CellClick", frm.dgvRequirements, New DataGridViewCellEventArgs(1, -1))
        enterShiftType(frm, "TN", "14:00")
        frm.tabSettings.SelectedTab = frm.tabOther
        frm.tb_max_agentwishes_per_year.Text = ""
        ' myMessage is cleared, so the title asserted below can only come from the save attempt.
        myMessage = Nothing
        saveAndClose(frm)
        t.Stop()

        Assert.Equal("Error in format.", myMessage.messageTitle)
        ' Because the save was refused, the shift type TN never reached the file.
        Assert.Equal(-1, New clsSettings(Path.Combine(dir, "settings.xml")).shifttypes.getShiftTypeIndex("TN"))
    End Sub

    <Fact>
    Public Sub J30_ResetThenChangedOwnPasswordLogsIn()
        Dim dir = loadSampleCopy()
        Dim t = closeMessages()
        ' The agent index found below is used directly as the index in cbResetPasswordAgent.
        modDisplay.displayAgentList(mysett.agents)
        Dim agent = mysett.agents.getAgentIndex("BRU")
        Dim frm = Global.Shift_plan.My.MyProject.Forms.frmAgentSettings
        frm.Show()
        ' The master resets the agent's password (master tools), the file is written at once.
        Assert.True(tryLogin("ZXA", "master"))
        frm.tbAgentTools.SelectedTab = frm.tab_Mas_Tools
        frm.TabControl1.SelectedTab = frm.tabResetPassword
        ' Going through -1 first makes the next assignment a real change, so the selection handler
        ' fires even if that agent was already selected.
        frm.cbResetPasswordAgent.SelectedIndex = -1
        frm.cbResetPasswordAgent.SelectedIndex = agent
        frm.tbPasswordReset.Text = "reset-1"
        frm.btnResetPassword.PerformClick()
        ' The agent then logs in with it and changes it in My settings.
        Assert.True(tryLogin("BRU", "reset-1"))
        frm.tbAgentTools.SelectedTab = frm.tabPassword
        frm.tbOldPassword.Text = "reset-1"
        frm.tbNewPassword.Text = "mine-2"
        frm.tbNewPasswordConfirm.Text = "mine-2"
        frm.btnConfirm.PerformClick()
        frm.Hide()
        t.Stop()

        ' The password list is read again from the copied file, which proves both changes were
        ' written there.
        myPassList = New clsPasswordList(Path.Combine(dir, "exClass.dll"))
        Assert.True(changeLogin(agent, "mine-2"))
        Assert.False(changeLogin(agent, "reset-1"))
    End Sub

    <Fact>
    Public Sub AgentWithoutOpinionsSavesTheStartValuesNotThePreviousAgents()
        loadSampleCopy()
        ' FindIndex gives the first agent with any opinion other than 4, and the next line gives
        ' the first agent with no opinions at all.
        Dim withLikes = mysett.agents.agents.FindIndex(Function(a) a.agentlikeSettings.likeSetting.Any(Function(l) l.opinion <> 4))
        Dim without = mysett.agents.agents.FindIndex(Function(a) a.agentlikeSettings.likeSetting.Count = 0)
        Dim frm = Global.Shift_plan.My.MyProject.Forms.frmAgentSettings
        frm.Show()
        frm.tbAgentTools.SelectedTab = frm.tabLikes
        ' Two log-ins in one session (displayLogin shows each agent's opinions), then the second saves.
        frm.displayAgentLikes(mysett.agents.agents(withLikes).agentlikeSettings)
        ' The second display follows the first in the same form, so any state left over from the
        ' first agent would carry into this one.
        frm.displayAgentLikes(mysett.agents.agents(without).agentlikeSettings)
        ' Saving acts for the logged-in agent, so the login is pointed at the agent without
        ' opinions.
        loginIndex = without
        frm.btnSaveOpinions.PerformClick()
        frm.Hide()

        ' After the save, that agent has opinions, and every one of them holds the start value 4.
        Assert.NotEmpty(mysett.agents.agents(without).agentlikeSettings.likeSetting)
        Assert.All(mysett.agents.agents(without).agentlikeSettings.likeSetting, Sub(l) Assert.Equal(4, l.opinion))
    End Sub

End Class
