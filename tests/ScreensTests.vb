Imports System.Reflection

''' <summary>
''' Jobs J20-J28: extra soldes, special occurrences, meetings, projects, working wishes, competence
''' assessments, extra shift work, Din Clock and statistics, through the forms' own code.
''' </summary>
Public Class ScreensTests

    Private Shared Function Field(o As Object, name As String) As Object
        Return o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
    End Function

    ' J20: each format of the date filter help sets the period.
    <Fact>
    Public Sub ExtraSoldeDateFilterReadsEachHelpFormat()
        Dim f As New frmExtraSoldes
        For Each c In {({"2017", "01.01.2017", "31.12.2017"}), ({"04.2018", "01.04.2018", "30.04.2018"}),
                       ({"12.12.2016", "12.12.2016", "12.12.2016"}), ({"23.05.2016 - 31.01.2019", "23.05.2016", "31.01.2019"})}
            CallPrivate(f, "setDateFilter", c(0))
            Assert.Equal(c(1), CDate(Field(f, "_filterStart")).ToString("dd.MM.yyyy"))
            Assert.Equal(c(2) & " 23:59:59.9999999", CDate(Field(f, "_filterEnd")).ToString("dd.MM.yyyy HH:mm:ss.fffffff"))
        Next
    End Sub

    ' J20: an entry needs an agent, a comment, an amount other than 0 and must not be too late.
    <Fact>
    Public Sub ExtraSoldeEntryRefusesEachGap()
        loginIndex = -1 : isMasterUser = False
        Dim f As New frmExtraSoldes
        Dim check = Function() CBool(CallPrivate(f, "areExtraSoldeEntriesOK"))
        Assert.Equal({"Data entry error"}, Dialogs(Sub() Assert.False(check())))
        f.cbExtraSoldeAgent.Items.Add("BRU") : f.cbExtraSoldeAgent.SelectedIndex = 0
        f.tbExtraSoldeAgentComment.Text = " "
        Assert.Equal({"Data entry error"}, Dialogs(Sub() Assert.False(check())))
        f.tbExtraSoldeAgentComment.Text = "night call" : f.tbExtraSoldeAmount.Text = "0"
        Assert.Equal({"Data entry error"}, Dialogs(Sub() Assert.False(check())))
        f.tbExtraSoldeAmount.Text = "1.5"
        f.datExtraSolde.Value = Date.Now.AddMonths(-2)
        Assert.Equal({"Extra solde entry too late"}, Dialogs(Sub() Assert.False(check())))
        f.datExtraSolde.Value = Date.Now
        Assert.Empty(Dialogs(Sub() Assert.True(check())))
    End Sub

    ' J21: a special occurrence needs a name, a type and agents.
    <Fact>
    Public Sub SpecialOccurrenceRefusesMissingNameAndType()
        Dim f As New frmSpecialOccurrences
        Assert.Equal({"Data error"}, Dialogs(Sub() Assert.False(f.isDataOk())))
        f.tbSOName.Text = "Seminar"
        Assert.Equal({"Data error"}, Dialogs(Sub() Assert.False(f.isDataOk())))
    End Sub

    ' J21: an agent can be in one special occurrence at a time; names are unique.
    <Fact>
    Public Sub SpecialOccurrenceListFindsSameNameAndOverlap()
        StartWithSampleData()
        Dim abbr As String = mysett.agents.agents(1).abbreviation
        Dim list As New clsSpecialOccurrenceList
        Dim so As New clsSpecialOccurrence With {.name = "Seminar", .startDate = #3/2/2026#, .endDate = #3/6/2026#}
        so.agentList.Add(abbr)
        list.specialOccurrences.Add(so)
        Dim other As New clsSpecialOccurrence With {.name = "Course", .startDate = #3/6/2026#, .endDate = #3/9/2026#}
        other.agentList.Add(abbr)
        Dim names As List(Of String) = Nothing
        Assert.True(list.soNameExists("Seminar"))
        Assert.Equal(0, list.doesSOInterfere(other, names))
        Assert.Equal({mysett.agents.agents(1).getFullName}, names)
        other.startDate = #3/7/2026#
        Assert.Equal(-1, list.doesSOInterfere(other, names))
    End Sub

    ' J22: a meeting needs a location and a number of minutes.
    <Fact>
    Public Sub MeetingRefusesNoLocationAndBadMinutes()
        Dim f As New frmMeetings
        Assert.Equal({"Data entry error"}, Dialogs(Sub() Assert.False(f.areEntriesOK())))
        f.cbMeetingsLocation.Items.Add("Room 1") : f.cbMeetingsLocation.SelectedIndex = 0
        f.cbMeetingType.Text = "Team" : f.tbMeetingMinutes.Text = "ninety"
        Assert.Equal({"Data entry error"}, Dialogs(Sub() Assert.False(f.areEntriesOK())))
        f.tbMeetingMinutes.Text = "90"
        Assert.True(f.areEntriesOK())
    End Sub

    ' J22: a meeting of the same date and type is already there.
    <Fact>
    Public Sub MeetingListFindsSameDateAndType()
        Dim list As New clsMeetingList
        list.meetings.Add(New clsMeeting With {.meetingdate = #5/13/2026#, .meetingname = "Team"})
        Assert.True(list.doesMeetingExist(New clsMeeting With {.meetingdate = #5/13/2026#, .meetingname = "Team"}))
        Assert.False(list.doesMeetingExist(New clsMeeting With {.meetingdate = #5/13/2026#, .meetingname = "Training"}))
    End Sub

    ' J23: a project without a name is refused.
    <Fact>
    Public Sub ProjectWithoutNameIsRefused()
        Dim kept As clsProjectList = myProjects
        myProjects = New clsProjectList
        Dim f As New frmProjectManagerOverview
        Dim titles = Dialogs(Sub() CallPrivate(f, "btnProjectCreateNew_Click", f, EventArgs.Empty))
        Assert.Contains("project name needed", titles)
        Assert.Empty(myProjects.projects)
        myProjects = kept
    End Sub

    ' J23: a Cancel in the action point dialog does not drop the next action point.
    <Fact>
    Public Sub ActionPointAfterCancelIsKept()
        Dim f As New frmProjectManagerActionPoint With {.cancelled = True}
        Dialogs(Sub() f.loadActionPoint(New clsProjectActionPoint With {.name = "Call", .agents = New List(Of String)}))
        Assert.False(f.cancelled)
    End Sub

    ' J23: Cancel on return after an earlier save still hands that save back to the overview.
    <Fact>
    Public Sub ProjectSavedThenCancelOnReturnIsStillSaved()
        Dim f As New frmProjectManager With {.loadedProject = New clsProject}
        f.tbCreated.Text = "01.12.2026"
        f.cbDeadLine.Checked = False
        CallPrivate(f, "savechanges")
        f.tbAgents.Text = "BRU,CAR"
        Dialogs(Sub() CallPrivate(f, "btnReturn_Click", f, EventArgs.Empty),
                Function(d)
                    CType(d.Controls.Find("btn_Answer_2_Cancel", True)(0), Button).PerformClick()
                    Return True
                End Function)
        Assert.True(f.saveAfterQuit)
    End Sub

    ' J24: a ticked end-of-year shift is kept as the agent's working wish.
    <Fact>
    Public Sub WorkingWishTickedIsStored()
        StartWithSampleData()
        Dim f As New frmWorkingWishes
        f.reArrangeForm(2026, "BRU")
        Dim boxes = DirectCast(Field(f, "checkBoxList"), List(Of CheckBox))
        boxes(0).Checked = True
        CallPrivate(f, "btnOk_Click", f, EventArgs.Empty)
        Dim f2 As New frmWorkingWishes
        f2.reArrangeForm(2026, "BRU")
        f2.displayAgentWishes("BRU")
        Assert.True(DirectCast(Field(f2, "checkBoxList"), List(Of CheckBox))(0).Checked)
    End Sub

    ' J28: every display type of the statistics fills a row per agent of the plans.
    <Fact>
    Public Sub StatisticsFillsEachDisplayType()
        StartWithSampleData()
        Dim f As New frmStatistics
        f.cbDisplayType.Items.AddRange({"raw", "count", "ratio", "conge", "sick", "wishes"})
        f.datStartDate.Value = #12/1/2026# : f.datEndDate.Value = #12/31/2026#
        For i As Integer = 0 To 5
            f.cbDisplayType.SelectedIndex = i
            CallPrivate(f, "btnCalculate_Click", f, EventArgs.Empty)
            Assert.True(f.dgvPrimes.Rows.Count >= 4, "display " & i)
        Next
    End Sub

    ' J26: the minutes of extra shift work are checked while typing.
    <Fact>
    Public Sub ExtraShiftWorkMinutesAreChecked()
        Dim f As New frmExtraShiftWork
        f.tbWorkMinutes.Text = "135"
        Assert.Equal("= 2h 15min", f.lblMinutes.Text)
        f.tbWorkMinutes.Text = "0"
        Assert.Equal(" value cannot be zero", f.lblMinutes.Text)
        f.tbWorkMinutes.Text = "x"
        Assert.Equal(" value has error", f.lblMinutes.Text)
        Assert.False(CBool(CallPrivate(f, "isFormDataOK")))
    End Sub

    ' J27: the six formats of the Din Clock filter help, and other text refused.
    <Fact>
    Public Sub DinClockFilterReadsSixFormatsAndRefusesOther()
        Dim f As New frmMyDinClock
        For Each c In {({"2023", "01.01.2023", "31.12.2023"}), ({"2023 - 2024", "01.01.2023", "31.12.2024"}),
                       ({"07.2023", "01.07.2023", "31.07.2023"}), ({"07.2023 - 11.2023", "01.07.2023", "30.11.2023"}),
                       ({"12.07.2023", "12.07.2023", "12.07.2023"}), ({"01.12.2023 - 20.12.2023", "01.12.2023", "20.12.2023"})}
            Assert.True(CBool(CallPrivate(f, "setStartAndEndDate", c(0))))
            Assert.Equal(c(1) & c(2), CDate(Field(f, "startDate")).ToString("dd.MM.yyyy") & CDate(Field(f, "endDate")).ToString("dd.MM.yyyy"))
        Next
        Assert.False(CBool(CallPrivate(f, "setStartAndEndDate", "July 2023")))
        Assert.False(CBool(CallPrivate(f, "setStartAndEndDate", "07.2023 - 12.07.2023")))
        Assert.Equal("20.12.2023", CDate(Field(f, "endDate")).ToString("dd.MM.yyyy"))
    End Sub

    ' J27: after a change of user the Din Clock grid holds none of the previous user's rows.
    <Fact>
    Public Sub DinClockChangeOfUserLeavesNoRowsOfThePreviousUser()
        StartWithSampleData()
        Dim f = Global.Shift_plan.My.MyProject.Forms.frmMyDinClock
        Assert.True(tryLogin("BRU", "ben"))
        CallPrivate(f, "btnApplyFilters_Click", f, EventArgs.Empty)
        Assert.NotEqual(0, f.dgvDinQuery.Rows.Count)
        Assert.True(tryLogin("DAN", "dana"))
        Assert.Equal(0, f.dgvDinQuery.Rows.Count)
    End Sub

    ' J27: the monthly primes show one set of agent rows and one total row, however often Calculate is pressed.
    <Fact>
    Public Sub DinClockMonthlyPrimesCalculatedTwiceShowOneSet()
        StartWithSampleData()
        Dim f As New frmMyDinClockMonthlyPrimes(#12/1/2026#, #12/31/2026#)
        CallPrivate(f, "frmMyDinClockMonthlyPrimes_Load", f, EventArgs.Empty)
        CallPrivate(f, "btnCalculate_Click", f, EventArgs.Empty)
        Dim rows = f.dgvMonthlyPrimes.Rows.Count
        CallPrivate(f, "btnCalculate_Click", f, EventArgs.Empty)
        Assert.Equal(rows, f.dgvMonthlyPrimes.Rows.Count)
    End Sub

    ' Rule (J27): a Din Clock entry inside the night counts its own minutes as night, and none as Saturday.
    <Fact>
    Public Sub DinClockNightEntryCountsOnlyItsOwnMinutes()
        StartWithSampleData()
        Dim p As clsPrimes.clsPrimesDetail = Nothing
        Call New clsPrimes().getPrimesFor_DinClock(#1/2/2027#, 60, 200, p)
        Assert.Equal({140, 0}, {p.p1TNU, p.p1TSA})
    End Sub

    ' J27: cancelling the edit of a day's clock times keeps them.
    <Fact>
    Public Sub DinClockEditCancelledKeepsTheTimes()
        StartWithSampleData()
        Dim f = Global.Shift_plan.My.MyProject.Forms.frmMyDinClock
        Assert.True(tryLogin("ZXA", "master"))
        f.cbDinClockAgent.SelectedIndex = f.cbDinClockAgent.Items.Cast(Of Object).ToList().FindIndex(Function(x) x.ToString().StartsWith("BRU:"))
        CallPrivate(f, "btnApplyFilters_Click", f, EventArgs.Empty)
        Dim entries = CType(Field(f, "temp_LoadedDinEntries"), List(Of clsDinClockDataLine))
        Dim r = entries.FindIndex(Function(x) x IsNot Nothing AndAlso x.times.Count > 0)
        Dim times = entries(r).times.ToArray()
        f.dgvDinQuery.CurrentCell = f.dgvDinQuery(11, r)
        Dialogs(Sub() CallPrivate(f, "dgvDinQuery_MouseClick", f.dgvDinQuery, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
        Assert.Equal(times, entries(r).times.ToArray())
    End Sub

    ' J27: Din Clock data saved with a key reads back with the same key.
    <Fact>
    Public Sub DinClockDataReadsBackWithItsKey()
        If MyLog Is Nothing Then MyLog = New cls_LogAndError
        Dim file As String = Path.Combine(Path.GetTempPath(), "dyncat_test.dll")
        Dim key As Byte() = Enumerable.Range(1, 32).Select(Function(i) CByte(i)).ToArray()
        Dim data As New clsDinClockData
        data.dinAgentShift.Add(New clsDinClockDataLine With {.agentAbbr = "BRU", .entryDate = #7/3/2023#, .times = New List(Of Integer)})
        Assert.True(data.saveToXmlFile(file, key))
        Dim back As New clsDinClockData(file, key)
        Assert.False(back.hasError)
        Assert.Equal("BRU", back.dinAgentShift.Single().agentAbbr)
    End Sub

    ' Writes one element with the class's own saveAsXMLnode and gives it back as a node.
    Private Shared Function saved(write As Func(Of Xml.XmlTextWriter, Boolean)) As Xml.XmlNode
        Dim sw As New StringWriter
        Dim w As New Xml.XmlTextWriter(sw)
        Assert.True(write(w))
        w.Flush()
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(sw.ToString())
        Return doc.DocumentElement
    End Function

    ' Rule (J6, J23, J25, J27): dates written day first read back the same under a culture that puts the month first.
    <Fact>
    Public Sub DatesWrittenDayFirstReadBackUnderAMonthFirstCulture()
        StartWithSampleData()
        Dim ap As New clsProjectActionPoint With {.created = #3/20/2026#, .deadline = #4/25/2026#, .agents = New List(Of String)}
        Dim ps As New clsShiftPlanSettings
        ps.meetings.Add(#4/25/2026#)
        Dim dl As New clsDinClockDataLine With {.agentAbbr = "BRU", .entryDate = #3/20/2026#, .times = New List(Of Integer)}
        Dim nodes = {saved(Function(w) ap.saveAsXMLnode(w)), saved(Function(w) New clsShiftPlanDay(#3/20/2026#).saveAsXMLnode(w)), saved(Function(w) ps.saveAsXMLnode(w)),
                     saved(Function(w) New clsCompetenceAssessment("Obs", #3/20/2026#).saveAsXMLnode(w)), saved(Function(w) dl.saveAsXMLnode(w))}
        Dim kept = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Dim ap2 As New clsProjectActionPoint(nodes(0))
            Assert.Equal({#3/20/2026#, #4/25/2026#}, {ap2.created, ap2.deadline})
            Assert.Equal(#3/20/2026#, New clsShiftPlanDay(nodes(1)).validity)
            Assert.Equal(#4/25/2026#, New clsShiftPlanSettings(nodes(2)).meetings.Single())
            Assert.Equal(#3/20/2026#, New clsCompetenceAssessment(nodes(3)).validDate)
            Assert.Equal(#3/20/2026#, New clsDinClockDataLine(nodes(4)).entryDate)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kept
        End Try
    End Sub

    ' J25: an assessment of an office no longer in the settings expires on its valid date.
    <Fact>
    Public Sub CompetenceOfARemovedOfficeExpiresOnItsValidDate()
        StartWithSampleData()
        Dim a As New clsAgent
        a.competenceAssessments.Add(New clsCompetenceAssessment("Gone", Date.Today.AddDays(-3)))
        Assert.Equal(-3L, a.getCaExpiries().Single())
    End Sub

    ' Rule (J27): the minutes a flexible-hours agent clocks before the earliest login are cut off once.
    <Fact>
    Public Sub DinClockEarlyLoginOfFlexibleHoursIsCutOnce()
        StartWithSampleData()
        Dim office = mysett.officetypes.officetype.First(Function(o) Not o.isOperational AndAlso o.possibleShiftTypes.possibleShiftTypes.Count > 0)
        Dim agent = mysett.agents.agents.First(Function(a) a.getWorkingPeriod(#3/18/2027#) IsNot Nothing AndAlso a.getWorkingPeriod(#3/18/2027#).hoursPerWeek > 0)
        Dim wp = agent.getWorkingPeriod(#3/18/2027#)
        Dim flexible = wp.hasHoraireMobile
        wp.hasHoraireMobile = True
        Dim line As New clsDinClockDataLine With {.agentAbbr = agent.abbreviation, .entryDate = #3/18/2027#, .times = New List(Of Integer) From {360, 960}}
        myDinData.dinAgentShift.Add(line)
        Try
            Dim shift As New clsAgentShift(agent.abbreviation, office.abbreviation, office.possibleShiftTypes.possibleShiftTypes(0).name, #3/18/2027#)
            Assert.Equal(960 - horMob_EarliestLogin, New clsPrimes().getPrimes(shift, line).cet)
        Finally
            myDinData.dinAgentShift.Remove(line)
            wp.hasHoraireMobile = flexible
        End Try
    End Sub

    ' J27: a shift in the plan that matches no shift type lasts 0 minutes, and the filter still fills the grid.
    <Fact>
    Public Sub DinClockFilterWithAShiftOfNoKnownType()
        StartWithSampleData()
        If getShiftPlan("rel_12.2026_Release", 0) Is Nothing Then loadShiftPlansFromArchive(shiftPlanArchiveFolder)
        Dim unknown As New clsAgentShift("BRU", "Obs", "ZZ", #12/9/2026#)
        Dim shifts = getShiftPlan("rel_12.2026_Release", 0).days.days(8).agentshifts.agentshifts
        shifts.Add(unknown)
        Try
            Assert.Equal(0, unknown.getDuration())
            Dim f = Global.Shift_plan.My.MyProject.Forms.frmMyDinClock
            Assert.True(tryLogin("BRU", "ben"))
            CallPrivate(f, "btnApplyFilters_Click", f, EventArgs.Empty)
            Assert.NotEqual(0, f.dgvDinQuery.Rows.Count)
        Finally
            shifts.Remove(unknown)
        End Try
    End Sub

End Class
