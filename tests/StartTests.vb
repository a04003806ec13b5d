''' <summary>
''' Jobs J1-J4: start, log in / log off, the log and the help file, through the program's own code.
''' Needs the sample data beside the test assembly (data\whoami.txt, data\MET\..., passwords as in
''' the README: ZXA "master", BRU "ben").
''' </summary>
Public Class StartTests

    ' The program's own form instances (frmLogin, frmLog, ...), as its code uses them.
    Private Shared ReadOnly Property F As Global.Shift_plan.My.MyProject.MyForms
        Get
            Return Global.Shift_plan.My.MyProject.Forms
        End Get
    End Property

    ' Runs a button's Click handler of the form as a click would (the form is not shown).
    Private Shared Sub Click(frm As Form, handler As String)
        CallPrivate(frm, handler, frm, EventArgs.Empty)
    End Sub

    ' J1 / J3: the start writes the event file and every log line also reaches the View Log box.
    <Fact>
    Public Sub StartWritesLogFileAndViewLogBox()
        StartApplicationEMSStuffWithoutLicense()
        MyLog.NewEvent("StartTests line")
        Assert.Contains("StartTests line", File.ReadAllText(MyLog.currentEventFileName))
        Assert.Contains("StartTests line", F.frmLog.rtbLog.Text)
        Assert.Contains("Program started.", F.frmLog.rtbLog.Text)
    End Sub

    ' J1: without the identification file the start gives its message.
    <Fact>
    Public Sub MissingWhoAmIGivesItsMessage()
        Dim keep = whoAmIFilename
        whoAmIFilename = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        Try
            Dim ok As Boolean = True
            Assert.Equal({"Idendification file not found"}, Dialogs(Sub() ok = readWhoAmI()))
            Assert.False(ok)
        Finally
            whoAmIFilename = keep
        End Try
    End Sub

    ' J2: the master logs in through the login form's button, a wrong password is refused with
    ' "Login failed", a plain agent is no master, and log off empties the login.
    <Fact>
    Public Sub LoginFormLogsInRefusesWrongPasswordAndLogsOff()
        StartWithSampleData()
        Dim logIn = Sub(agent As String, pw As String)
                        F.frmLogin.cbUser.SelectedIndex = mysett.agents.getAgentIndex(agent)
                        F.frmLogin.tbPassword.Text = pw
                        Click(F.frmLogin, "btnLogin_Click")
                    End Sub

        Click(F.frmLogin, "btnLogOut_Click")
        Assert.Equal({"Login failed"}, Dialogs(Sub() logIn("ZXA", "wrong")))
        Assert.Equal(-1, loginIndex)

        logIn("ZXA", "master")
        Assert.Equal("ZXA", getCurrentAbbreviation())
        Assert.True(isMasterUser)
        Assert.True(F.frmLogin.btnLogOut.Enabled)
        Assert.Contains("ZXA", File.ReadAllLines(loggedUsersFileName))

        logIn("BRU", "ben")
        Assert.Equal("BRU", getCurrentAbbreviation())
        Assert.False(isMasterUser)
        Assert.DoesNotContain("ZXA", File.ReadAllLines(loggedUsersFileName))

        Click(F.frmLogin, "btnLogOut_Click")
        Assert.Equal(-1, loginIndex)
        Assert.False(F.frmLogin.btnLogOut.Enabled)
        Assert.Equal("Not logged in", F.frmWelcome.lblLoginName.Text)
    End Sub

    ' J4: with the manual absent, Help says "File not found" instead of opening it.
    <Fact>
    Public Sub HelpWithoutManualSaysFileNotFound()
        Dim manual = Path.Combine(Application.StartupPath, "docu", "I-MET-SHP.pdf")
        Dim aside = manual & ".aside"
        If File.Exists(manual) Then File.Move(manual, aside)
        Try
            Assert.Equal({"File not found"}, Dialogs(Sub() CallPrivate(New frmWelcome, "openHelpFile")))
        Finally
            If File.Exists(aside) Then File.Move(aside, manual)
        End Try
    End Sub

    ' J1: the image lists hold every index the code reads (resources of the forms).
    <Fact>
    Public Sub ImageListsHoldEveryIndexTheCodeReads()
        Assert.Equal([Enum].GetValues(GetType(frmMessage.messageTypeEnum)).Length, New frmMessage().imgIcon.Images.Count)
        Assert.Equal(16, New frmCongeWish().imgCongeWish.Images.Count)
        Assert.Equal(6, New frmProjectManager().imaFileTypes.Images.Count)
    End Sub
    ' J25: for the master, the welcome button turns red when an assessment runs out within 120 days.
    <Fact>
    Public Sub CompetenceAssessmentButtonTurnsRedWhenOneExpiresSoon()
        StartWithSampleData()
        Dim ca = mysett.agents.agents.SelectMany(Function(a) a.competenceAssessments).First()
        Dim kept = ca.validDate
        Try
            Assert.True(tryLogin("ZXA", "master"))
            Assert.Equal(Color.Silver, F.frmWelcome.btnCA.BackColor)
            ca.validDate = Date.Today.AddYears(-5)
            displayLogin()
            Assert.Equal(Color.Red, F.frmWelcome.btnCA.BackColor)
        Finally
            ca.validDate = kept
            tryLogin("Off", "")
        End Try
    End Sub

End Class
