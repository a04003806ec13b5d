Imports System.Reflection

''' <summary>
''' Congé plan (J17-J19). The month view is driven through its own handlers; private members are
''' reached by reflection. Sample data is loaded with the program's own loader.
''' </summary>
Public Class CongeTests
    Implements IDisposable

    ' Saving the congé plan copies the working list into myCongeList: the started program's list
    ' is given back after each test for the other test classes.
    Private ReadOnly keptCongeList As clsCongeWishList

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it after the test, so the list kept
    ''' here is the one from this fresh start, and it is put back when the test is over.
    ''' </summary>
    Public Sub New()
        StartWithSampleData()
        keptCongeList = myCongeList
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        myCongeList = keptCongeList
    End Sub

    ''' <summary>
    ''' Each test then starts from the sample data with an empty working congé list, so counts such
    ''' as Assert.Single see only the entries the test adds itself.
    ''' </summary>
    Private Shared Sub loadSampleData()
        StartWithSampleData()
        temp_myCongeList = New clsCongeWishList
        waitForCongeEnd = False
    End Sub

    Private Shared Function field(target As Object, name As String) As Object
        ' Reads a private instance field by name; a misspelt name makes GetField return Nothing,
        ' and the test then stops at GetValue with a NullReferenceException.
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>Month shown in a 400 x 660 panel (20 px per row), mouse moved onto day row "day".</summary>
    Private Shared Function showMonthAndHover(month As Date, day As Integer, agentIndex As Integer) As clsMonthDisplay
        Dim pnl As New Panel With {.Size = New Size(400, 660)}
        Dim md As New clsMonthDisplay(month, pnl, temp_myCongeList, New clsSpecialOccurrenceList, New clsVakanzList, agentIndex)
        Shift_plan.My.MyProject.Forms.frmCongeWish.myMonth1 = md
        ' The panel is not placed on any form, so the picture box is given the panel's size by
        ' hand before the resize handler runs; 660 px gives 33 rows of 20 px.
        CType(field(md, "picDisplay"), PictureBox).Size = pnl.Size
        CallPrivate(md, "handler_mainPanel_Resize", Nothing, EventArgs.Empty)
        ' The pointer is put in the middle of row day + 1: for day 14 that is y = 15 * 20 + 10 =
        ' 310, inside pixels 300 to 319.
        CallPrivate(md, "handler_picDisplay_MouseMove", Nothing, New MouseEventArgs(MouseButtons.None, 0, 100, (day + 1) * 20 + 10, 0))
        Return md
    End Function

    Private Shared Function firstWednesday(month As Date) As Date
        Dim d As New Date(month.Year, month.Month, 1)
        ' Steps forward to the first Wednesday on or after the 1st: June 2030 begins on a
        ' Saturday, so it gives 5 June 2030.
        Do While d.DayOfWeek <> DayOfWeek.Wednesday
            d = d.AddDays(1)
        Loop
        Return d
    End Function

    <Fact>
    Sub J17_MonthDrawsCongesAndCountsOffscreen()
        loadSampleData()
        Dim agent As String = mysett.agents.agents(0).abbreviation
        Dim list As New clsCongeWishList
        ' One approved congé falls before May, one inside it and one after, so each of the three
        ' counts below sees exactly one.
        For Each period In {({#3/4/2030#, #3/6/2030#}), ({#5/13/2030#, #5/15/2030#}), ({#7/1/2030#, #7/2/2030#})}
            list.addConge(New clsConge With {.agent = agent, .startDate = period(0), .endDate = period(1),
                                             .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Approved})
        Next
        Dim holidays As New clsVakanzList
        holidays.Vakanz.Add(New clsVakanz With {.name = "Test", .startDate = #5/20/2030#, .endDate = #5/24/2030#})

        Dim bmp As New Bitmap(400, 660)
        Dim md As New clsMonthDisplay(#5/1/2030#, bmp, list, New clsSpecialOccurrenceList, holidays, -1)
        bmp = md.getBitmap(bmp.Width, bmp.Height)

        Assert.Equal(1, md.beforeConges)
        Assert.Equal(1, md.monthConges)
        Assert.Equal(1, md.afterConges)
        ' Rows are 20 px: day 14 is row 15, day 16 row 17.
        Dim rowHasApproved = Function(y As Integer) Enumerable.Range(0, bmp.Width).Any(Function(x) bmp.GetPixel(x, y).ToArgb() = Color.LightGreen.ToArgb())
        ' y = 310 is the middle of day 14's row, inside the congé of 13 to 15 May; day 16 is the
        ' first day after that congé.
        Assert.True(rowHasApproved(15 * 20 + 10))
        Assert.False(rowHasApproved(17 * 20 + 10))
    End Sub

    <Fact>
    Sub J18_AgentPutsSingleDayCongeAndOverlapIsRefused()
        loadSampleData()
        loginIndex = mysett.agents.getAgentIndex("BRU")
        isMasterUser = False
        earliestPossibleCongeDay = Date.Today
        ' Two months ahead keeps the chosen day well after earliestPossibleCongeDay, which was
        ' just set to today.
        Dim day As Date = firstWednesday(Date.Today.AddMonths(2))
        Dim md = showMonthAndHover(day, day.Day, loginIndex)

        ' The click acts on the day under the pointer, so the new congé must start on the hovered
        ' day.
        CallPrivate(md, "handler_mnu_CongeSingleDay_Click", Nothing, EventArgs.Empty)
        Assert.Single(temp_myCongeList.conges.conge)
        Assert.Equal("BRU", temp_myCongeList.conges.conge(0).agent)
        Assert.Equal(day, temp_myCongeList.conges.conge(0).startDate)

        ' The second try on the same day is refused with its message.
        Assert.NotEmpty(Dialogs(Sub() CallPrivate(md, "handler_mnu_CongeSingleDay_Click", Nothing, EventArgs.Empty)))
        Assert.Single(temp_myCongeList.conges.conge)
    End Sub

    ' J18: after a change of user the congé count is that of the agent now logged in.
    <Fact>
    Sub J18_ChangeOfUserCountsTheNewAgentsCongeLeft()
        loadSampleData()
        showMonthAndHover(#12/1/2026#, 1, -1)
        For Each who In {({"BRU", "ben"}), ({"ALB", "anna"})}
            ' The same display stays open while two agents log in in turn; the form's count must
            ' follow each of them for the year of the shown month, 2026.
            Assert.True(tryLogin(who(0), who(1)))
            Assert.Equal(getAgentCongeLeftHours(who(0), 2026), Shift_plan.My.MyProject.Forms.frmCongeWish.agentCongeLeft)
        Next
    End Sub

    <Fact>
    Sub J19_ToolsSearchFindsCongesOfThePeriod()
        loadSampleData()
        ' Only BRU's congé lies in May; DAN's, in July, is outside the searched period, so one
        ' result is expected.
        temp_myCongeList.addConge(New clsConge With {.agent = "BRU", .startDate = #5/13/2030#, .endDate = #5/15/2030#})
        temp_myCongeList.addConge(New clsConge With {.agent = "DAN", .startDate = #7/1/2030#, .endDate = #7/2/2030#})
        Dim tools As New frmCongeWishTools
        tools.cbPeriod.Checked = True
        ' Period dates are typed day first, as dd.MM.yyyy.
        tools.tbPeriodStart.Text = "01.05.2030"
        tools.tbPeriodEnd.Text = "31.05.2030"
        tools.chkWishes.Checked = False

        CallPrivate(tools, "btnOK_Click", Nothing, EventArgs.Empty)

        Assert.Equal("(1 results)", tools.lblEntries.Text)
        Assert.Contains("BRU: 13.05.2030 - 15.05.2030", tools.rtbQueryResults.Text)
    End Sub

    <Fact>
    Sub WishLimitPerMonthHidesAvailabilities()
        loadSampleData()
        loginIndex = mysett.agents.getAgentIndex("BRU")
        isMasterUser = False
        earliestPossibleCongeDay = Date.Today
        Dim day As Date = firstWednesday(Date.Today.AddMonths(2))
        temp_myCongeList.wishes.wish.Add(New clsWish With {.agent = "BRU", .wishDate = day.AddDays(1)})
        Dim savedLimit = mysett.congeWishLimiter.max_agentwishes_per_month
        ' With a limit of one, the wish already put on the next day fills the month; the shared
        ' setting is given back in Finally for the other tests.
        mysett.congeWishLimiter.max_agentwishes_per_month = 1
        Try
            Dim md = showMonthAndHover(day, day.Day, loginIndex)
            Assert.True(CBool(field(md, "toomany_agentwishes_per_month")))
            CallPrivate(md, "arrangeDropDownMenu")
            Assert.False(CType(field(md, "mnu_Availabilities"), ToolStripMenuItem).Available)
        Finally
            mysett.congeWishLimiter.max_agentwishes_per_month = savedLimit
        End Try
    End Sub

    <Fact>
    Sub RequestedWorkdaysSkipPublicHolidaysAndWeekend()
        ' 29.04.2030 to 05.05.2030: 1 May is a public holiday, so Mon, Tue, Thu and Fri count.
        Assert.Equal(4, countIntervalWorkDays(#4/29/2030#, #5/5/2030#))
    End Sub

    <Fact>
    Sub CongesTouchingOnOneDayOverlap()
        ' Both end days belong to a period: 10 to 12 and 12 to 14 share the 12th, while 10 to 11
        ' ends the day before 12 to 14 starts.
        Assert.True(doPeriodsInterfere(#5/10/2030#, #5/12/2030#, #5/12/2030#, #5/14/2030#))
        Assert.False(doPeriodsInterfere(#5/10/2030#, #5/11/2030#, #5/12/2030#, #5/14/2030#))
    End Sub
End Class
