''' <summary>
''' Serves as the application's start menu: loading the form starts the application, and each
''' feature is reachable from both a button and a picture box whose handlers do the same thing. Most
''' feature handlers hide this form, open the target form modally, and show this form again once
''' that dialog closes. The log, statistics, working wishes, competence assessment, extra shift work
''' and clock forms open on top of it without hiding it. A timer does periodic housekeeping: it
''' flushes the log, checks for a command file and reads the logged users.
''' </summary>
Public Class frmWelcome
    Private Sub frmWelcome_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When allowedToClose is False the close is cancelled, but ExitApplication on the next
        ' line still runs, so every close attempt goes through the exit routine.
        If (allowedToClose = False) Then e.Cancel = True
        ExitApplication()
    End Sub

    Private Sub frmWelcome_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' StartApplication runs in Load, so it finishes before the form is first displayed.
        StartApplication()
    End Sub

    Private Sub btnShiftPlan_Click(sender As Object, e As EventArgs) Handles btnShiftPlan.Click
        ' ShowDialog blocks until the shift plan form closes, so Me.Show runs only afterwards. The
        ' same hide, modal open, show sequence repeats in the paired handlers below.
        Me.Hide()
        frmShiftPlan.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pbShiftPlan_Click(sender As Object, e As EventArgs) Handles pbShiftPlan.Click
        Me.Hide()
        frmShiftPlan.ShowDialog()
        Me.Show()
    End Sub


    Private Sub btnCongePlan_Click(sender As Object, e As EventArgs) Handles btnCongePlan.Click
        Me.Hide()
        ' openCongePlan is called with its default, so it opens the conge form modally and this
        ' form stays hidden until that form closes.
        openCongePlan()
        Me.Show()
    End Sub

    Private Sub pbCongePlan_Click(sender As Object, e As EventArgs) Handles pbCongePlan.Click
        Me.Hide()
        openCongePlan()
        Me.Show()
    End Sub

    Private Sub btnExtraSolde_Click(sender As Object, e As EventArgs) Handles btnExtraSolde.Click
        Me.Hide()
        frmExtraSoldes.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pbExtraSolde_Click(sender As Object, e As EventArgs) Handles pbExtraSolde.Click
        Me.Hide()
        frmExtraSoldes.ShowDialog()
        Me.Show()
    End Sub
   
    Private Sub btnSpecialOccurrences_Click(sender As Object, e As EventArgs) Handles btnSpecialOccurrences.Click
        Me.Hide()
        frmSpecialOccurrences.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pcSpecialOccurrences_Click(sender As Object, e As EventArgs) Handles pcSpecialOccurrences.Click
        Me.Hide()
        frmSpecialOccurrences.ShowDialog()
        Me.Show()
    End Sub

    Private Sub btnMeetings_Click(sender As Object, e As EventArgs) Handles btnMeetings.Click
        Me.Hide()
        frmMeetings.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pbMeetings_Click(sender As Object, e As EventArgs) Handles pbMeetings.Click
        Me.Hide()
        frmMeetings.ShowDialog()
        Me.Show()
    End Sub

    Private Sub btnProjectManager_Click(sender As Object, e As EventArgs) Handles btnProjectManager.Click
        Me.Hide()
        frmProjectManagerOverview.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pbProjectManager_Click(sender As Object, e As EventArgs) Handles pbProjectManager.Click
        Me.Hide()
        frmProjectManagerOverview.ShowDialog()
        Me.Show()
    End Sub

    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        Me.Hide()
        ' The flag is set before ShowDialog on every open, so frmSettings opens in its general
        ' mode whichever path reached it.
        frmSettings.settingsAreGeneral = True
        frmSettings.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pbSettings_Click(sender As Object, e As EventArgs) Handles pbSettings.Click
        Me.Hide()
        frmSettings.settingsAreGeneral = True
        frmSettings.ShowDialog()
        Me.Show()
    End Sub


    Private Sub btnAgentSettings_Click(sender As Object, e As EventArgs) Handles btnAgentSettings.Click
        Me.Hide()
        frmAgentSettings.ShowDialog()
        Me.Show()
    End Sub

    Private Sub pbAgentSettings_Click(sender As Object, e As EventArgs) Handles pbAgentSettings.Click
        Me.Hide()
        frmAgentSettings.ShowDialog()
        Me.Show()
    End Sub

    Private Sub btnLog_Click(sender As Object, e As EventArgs) Handles btnLog.Click
        ' No Hide here, so the log form opens modally over the visible menu.
        frmLog.ShowDialog()
    End Sub

    Private Sub pbLog_Click(sender As Object, e As EventArgs) Handles pbLog.Click
        frmLog.ShowDialog()
    End Sub

    Private Sub btnStatistics_Click(sender As Object, e As EventArgs) Handles btnStatistics.Click
        frmStatistics.ShowDialog()
    End Sub

    Private Sub pbStatistics_Click(sender As Object, e As EventArgs) Handles pbStatistics.Click
        frmStatistics.ShowDialog()
    End Sub

    Private Sub btnHelp_Click_(sender As Object, e As EventArgs) Handles btnHelp.Click
        openHelpFile()
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        openHelpFile()
    End Sub

    Private Sub openHelpFile()
        Dim fileName As String

        ' The manual is looked up in the docu folder under the folder the executable was started
        ' from.
        fileName = Application.StartupPath & "\docu\I-MET-SHP.pdf"

        ' If the file is absent, an error message shows the full path that was tried, and
        ' startWithShell is never called.
        If IO.File.Exists(fileName) Then
            startWithShell(fileName)
        Else : myMessage = New frmMessage("e", "File not found", "File not found: " & vbCrLf & vbCrLf & fileName, Nothing)
        End If
    End Sub

    Private Sub pbWorkingWishes_Click(sender As Object, e As EventArgs) Handles pbWorkingWishes.Click
        frmWorkingWishes.ShowDialog()
    End Sub

    Private Sub btnWorkingWishes_Click(sender As Object, e As EventArgs) Handles btnWorkingWishes.Click
        frmWorkingWishes.ShowDialog()
    End Sub

    Private Sub picCA_Click(sender As Object, e As EventArgs) Handles picCA.Click
        frmCompetenceAssessments.ShowDialog()
    End Sub

    Private Sub btnCA_Click(sender As Object, e As EventArgs) Handles btnCA.Click
        frmCompetenceAssessments.ShowDialog()
    End Sub

    Private Sub pbESW_Click(sender As Object, e As EventArgs) Handles pbESW.Click
        frmExtraShiftWork.ShowDialog()
    End Sub

    Private Sub btnESW_Click(sender As Object, e As EventArgs) Handles btnESW.Click
        frmExtraShiftWork.ShowDialog()
    End Sub

    Private Sub pbDinClock_Click(sender As Object, e As EventArgs) Handles pbDinClock.Click
        frmMyDinClock.ShowDialog()
    End Sub

    Private Sub btnDinClock_Click(sender As Object, e As EventArgs) Handles btnDinClock.Click
        frmMyDinClock.ShowDialog()
    End Sub


    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Ends through the same routine that the FormClosing handler calls.
        ExitApplication()
    End Sub

    Private Sub pbExit_Click(sender As Object, e As EventArgs) Handles pbExit.Click
        ExitApplication()
    End Sub

    ''' <summary>
    ''' Fills frmCongeWish with three consecutive month displays, starting at the current month, all
    ''' built on a copy of the conge list, then shows the form. It opens modally by default and
    ''' modelessly when showDialog is False.
    ''' </summary>
    Public Sub openCongePlan(Optional ByVal showDialog As Boolean = True)
        'Initiate the conge list
        Dim newMonth1 As Date, newMonth2 As Date
        'mycongeList()"Conge" worden opgesteld, aan de hand van "vakanzen".

        earliestPossibleCongeDay = getEarliestPossibleCongeDay()

        ' All three month displays receive temp_myCongeList rather than myCongeList, so they work
        ' on one shared copy.
        temp_myCongeList = New clsCongeWishList(myCongeList) 'Maakt een replica van mycongelist

        ' DateAdd moves the date to the last valid day when needed. For example, 31 January gives
        ' 28 or 29 February for month two and 31 March for month three.
        newMonth1 = DateAdd(DateInterval.Month, 1, Date.Now)
        newMonth2 = DateAdd(DateInterval.Month, 2, Date.Now)

        'maand 1
        frmCongeWish.myMonth1 = New clsMonthDisplay(Date.Now, frmCongeWish.Panel0, temp_myCongeList, mySpecialOccurrences, myVakanzen, loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)

        'maand 2
        frmCongeWish.myMonth2 = New clsMonthDisplay(newMonth1, frmCongeWish.Panel1, temp_myCongeList, mySpecialOccurrences, myVakanzen, loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)

        'maand 3
        frmCongeWish.myMonth3 = New clsMonthDisplay(newMonth2, frmCongeWish.Panel2, temp_myCongeList, mySpecialOccurrences, myVakanzen, loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)

        'print de months
        If Not IsNothing(frmCongeWish.myMonth1) Then frmCongeWish.myMonth1.displayForUser(loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
        If Not IsNothing(frmCongeWish.myMonth2) Then frmCongeWish.myMonth2.displayForUser(loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
        If Not IsNothing(frmCongeWish.myMonth3) Then frmCongeWish.myMonth3.displayForUser(loginIndex, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
        ' showOffscreenConge is called only after all three months have been drawn.
        frmCongeWish.showOffscreenConge()

        ' Show returns at once, so with showDialog False the caller continues while the conge form
        ' is still open.
        If showDialog Then
            frmCongeWish.ShowDialog()
        Else : frmCongeWish.Show()
        End If

    End Sub

    Private Sub tslChangeUser_Click(sender As Object, e As EventArgs) Handles tslChangeUser.Click
        changeUser()
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        changeUser()
    End Sub

    ''' <summary>
    ''' Builds a new password list with one entry per configured agent, writes it to fileName, and
    ''' then shows every initial password together in one message. With no agents, the saved list is
    ''' empty and the message lists nothing.
    ''' </summary>
    Private Sub createNewPasswordFile(ByVal fileName As String)
        Dim newPasswordList As New clsPasswordList
        Dim i As Integer
        Dim initialPasswords As String = ""

        ' Each agent gets a random initial password, shown once, as an agent added in the
        ' settings does.
        For i = 0 To mysett.agents.agents.Count - 1
            Dim initialPassword As String = frmSettings.createInitialPassword()
            newPasswordList.passwords.Add(New clsPassword(mysett.agents.agents(i).abbreviation, initialPassword))
            ' The displayed text pairs each abbreviation with its password, one per line.
            initialPasswords &= mysett.agents.agents(i).abbreviation & ": " & initialPassword & vbCrLf
        Next

        ' The file is written before the passwords are displayed.
        newPasswordList.saveToFile(fileName)
        myMessage = New frmMessage("i", "Initial passwords", "The initial passwords are:" & vb2CrLf & initialPasswords, Nothing)
    End Sub

    Private Sub timGeneral_Tick(sender As Object, e As EventArgs) Handles timGeneral.Tick
        ' The label is visible only while the current second is 0, 1 or 2.
        lblGandalf.Visible = Date.Now.Second < 3

        ' This runs on every tick that falls within second 5, so how often the log is flushed each
        ' minute depends on the timer interval.
        If Date.Now.Second = 5 Then
            'write the log info
            flushLog()
        End If

        ' Seconds 0, 3, 6 and so on up to 57 qualify, which gives 20 checks a minute if the timer
        ' ticks once a second.
        If Date.Now.Second Mod 3 = 0 Then
            CheckForCommandFile()
            'get the logged users
            readLoggedUsers()
        End If
    End Sub

End Class
