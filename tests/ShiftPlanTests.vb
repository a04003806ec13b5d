''' <summary>
''' Shift plan screen (J6-J11, J15, J16) through frmShiftPlan's own handlers (the form is not shown),
''' with the sample plan of December 2026 opened as a click in the tree opens it. Modal dialogs are
''' answered by a timer, as a user would.
''' </summary>
Public Class ShiftPlanTests

    Private Const SamplePlan As String = "rel_12.2026_Release"

    Private Shared ReadOnly Property Plan As frmShiftPlan
        Get
            Return Global.Shift_plan.My.MyProject.Forms.frmShiftPlan
        End Get
    End Property

    ' Runs a handler of frmShiftPlan as a click on sender would.
    Private Shared Sub Click(handler As String, Optional sender As Object = Nothing)
        CallPrivate(Plan, handler, If(sender, Plan), EventArgs.Empty)
    End Sub

    Private Shared Sub AllControls(c As Control, list As List(Of Control))
        For Each child As Control In c.Controls
            list.Add(child)
            AllControls(child, list)
        Next
    End Sub

    ' A control of the dialog by its name pattern or its text.
    Private Shared Function Find(frm As Form, name As String) As Control
        Dim list As New List(Of Control)
        AllControls(frm, list)
        Return list.First(Function(c) c.Name Like name OrElse c.Text = name)
    End Function

    ''' <summary>Sample data loaded, logged in as the master, the sample plan opened from the tree.</summary>
    Private Shared Function OpenPlan(Optional name As String = SamplePlan, Optional node As String = "2026_12_") As clsShiftPlan
        StartWithSampleData()
        If getShiftPlan(SamplePlan, 0) Is Nothing Then loadShiftPlansFromArchive(shiftPlanArchiveFolder)
        loginIndex = mysett.agents.getAgentIndex("ZXA")
        isMasterUser = True
        Plan.changesNotSaved = False
        CallPrivate(Plan, "tvShiftPlans_NodeMouseClick", Plan,
            New TreeNodeMouseClickEventArgs(New TreeNode With {.Name = node & name}, MouseButtons.Left, 1, 0, 0))
        Return currentlyShownShiftPlan
    End Function

    Private Shared Function ShiftOf(sp As clsShiftPlan, day As Integer, agent As String) As clsAgentShift
        Return sp.days.days(day).getUserShifts(agent)(0)
    End Function

    ' J6: a typed shift goes into the plan, marks it unsaved; undo and redo swap it back and forth.
    <Fact>
    Sub J6_ShiftTypedUndoneAndRedone()
        Dim sp = OpenPlan()
        Dim before = ShiftOf(sp, 2, "BRU").shifttype
        Dim newShift As New clsAgentShift("BRU", "Obs", If(before = "N", "M", "N"), sp.days.days(2).validity)
        CallPrivate(Plan, "insertAgentShift", sp.days.days(2).getUserShifts("BRU"), New List(Of clsAgentShift) From {newShift}, True)
        Assert.Equal(newShift.shifttype, ShiftOf(sp, 2, "BRU").shifttype)
        Assert.True(Plan.changesNotSaved)
        CallPrivate(Plan, "executeUndo")
        Assert.Equal(before, ShiftOf(sp, 2, "BRU").shifttype)
        CallPrivate(Plan, "executeRedo")
        Assert.Equal(newShift.shifttype, ShiftOf(sp, 2, "BRU").shifttype)
    End Sub

    ' J6: a shift typed into a cell is stored when the cell is left; cells merely passed through
    ' afterwards keep their shifts.
    <Fact>
    Sub J6_TypedShiftStoredOnceOnLeavingItsCell()
        Dim sp = OpenPlan()
        Dim grid = Plan.dgvShiftPlan
        Dim col = dgvShiftPlanCol_agentIndex.IndexOf(mysett.agents.getAgentIndex("BRU"))
        Dim passed = {ShiftOf(sp, 8, "BRU").shifttype, ShiftOf(sp, 9, "BRU").shifttype}
        grid.CurrentCell = grid(col, gridRowIndexForDay(6))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.Back))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.N Or Keys.Shift))
        For Each d In {8, 9, 6}
            grid.CurrentCell = grid(col, gridRowIndexForDay(d))
        Next
        Assert.Equal("N", ShiftOf(sp, 6, "BRU").shifttype)
        Assert.Equal(passed, {ShiftOf(sp, 8, "BRU").shifttype, ShiftOf(sp, 9, "BRU").shifttype})
    End Sub

    ' J6: after a move with the Down arrow, a key edits the text of the cell entered, not that of the
    ' cell left (which had been typed in).
    <Fact>
    Sub J6_KeyAfterArrowDownEditsTheEnteredCell()
        Dim sp = OpenPlan()
        Dim grid = Plan.dgvShiftPlan
        grid.CurrentCell = grid(dgvShiftPlanCol_agentIndex.IndexOf(mysett.agents.getAgentIndex("BRU")), gridRowIndexForDay(16))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.Delete))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.M Or Keys.Shift))
        CallPrivate(grid, "ProcessDataGridViewKey", New KeyEventArgs(Keys.Down))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.Oemcomma Or Keys.Shift))
        CallPrivate(grid, "ProcessDataGridViewKey", New KeyEventArgs(Keys.Up))
        Assert.Equal({"A", "-"}, sp.days.days(17).getUserShifts("BRU").Select(Function(s) s.shifttype).ToArray())
    End Sub

    ' J6: a shift typed and not yet left is stored when the grid loses the focus (to the Save button).
    <Fact>
    Sub J6_TypedShiftStoredWhenTheGridLosesTheFocus()
        Dim sp = OpenPlan()
        Dim grid = Plan.dgvShiftPlan
        grid.CurrentCell = grid(dgvShiftPlanCol_agentIndex.IndexOf(mysett.agents.getAgentIndex("BRU")), gridRowIndexForDay(19))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.Delete))
        CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.A Or Keys.Shift))
        CallPrivate(grid, "OnLeave", EventArgs.Empty)
        Assert.Equal("A", ShiftOf(sp, 19, "BRU").shifttype)
    End Sub

    ' J6: the keys of a read-only agent change no shift.
    <Fact>
    Sub J6_ReadOnlyAgentsKeysChangeNoShift()
        Dim sp = OpenPlan()
        Dim grid = Plan.dgvShiftPlan
        Dim before = ShiftOf(sp, 12, "BRU").shifttype
        grid.CurrentCell = grid(dgvShiftPlanCol_agentIndex.IndexOf(mysett.agents.getAgentIndex("BRU")), gridRowIndexForDay(12))
        mysett.agents.agents(loginIndex).isReadOnlyAgent = True
        Try
            CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(Keys.Delete))
            CallPrivate(Plan, "dgvShiftPlan_KeyDown", grid, New KeyEventArgs(If(before = "N", Keys.M, Keys.N) Or Keys.Shift))
            CallPrivate(grid, "OnLeave", EventArgs.Empty)
        Finally
            mysett.agents.agents(loginIndex).isReadOnlyAgent = False
        End Try
        Assert.Equal(before, ShiftOf(sp, 12, "BRU").shifttype)
    End Sub

    ' J7: the shift selector returns the clicked shift with the comment picked in the comment editor.
    <Fact>
    Sub J7_ShiftSelectorWithNewComment()
        Dim sp = OpenPlan()
        Dim agent = mysett.agents.agents(mysett.agents.getAgentIndex("BRU"))
        Dim commentEditorOpened As Boolean = False
        Dim selector As clsShiftSelector = Nothing
        Dialogs(Sub() selector = New clsShiftSelector(mysett.officetypes, mysett.shifttypes, agent, sp.days.days(2).validity, False,
                                                      sp.days.days(2).getUserShifts("BRU"), New Point(10, 10), True),
                Function(f)
                    If f.Name = "frm_temp_Comments" Then
                        Find(f, "TextBox1").Text = "Late bus"
                        Find(f, "txtCommentBody").Text = "Arrives at 7"
                        CType(Find(f, "btnCommentNew"), Button).PerformClick()
                        Dim lb = CType(Find(f, "lbComments"), ListBox)
                        lb.SelectedIndex = lb.Items.Count - 1
                        CType(Find(f, "btnCommentOK"), Button).PerformClick()
                    ElseIf Not commentEditorOpened Then
                        ' Posted, so that this tick ends before the comment editor's dialog runs.
                        f.BeginInvoke(New Action(AddressOf CType(Find(f, "Change..."), Button).PerformClick))
                        commentEditorOpened = True
                    Else
                        CType(Find(f, "shiftType_*"), Button).PerformClick()
                    End If
                    Return True
                End Function)
        Assert.False(selector.cancelled)
        Assert.Equal("BRU", selector.outAgentShifts(0).agentAbbr)
        Assert.Equal("Late bus", selector.outAgentShifts(0).comment)
        Assert.Contains(sp.comments, Function(c) c.name = "Late bus")
    End Sub

    ' J7: leaving the comment editor without a choice and then closing the selector keeps the
    ' shift's stored comment.
    <Fact>
    Sub J7_ClosedSelectorKeepsTheStoredComment()
        Dim sp = OpenPlan()
        Dim agent = mysett.agents.agents(mysett.agents.getAgentIndex("BRU"))
        ShiftOf(sp, 3, "BRU").comment = "Early train"
        Dim commentEditorOpened As Boolean = False
        Dim selector As clsShiftSelector = Nothing
        Dialogs(Sub() selector = New clsShiftSelector(mysett.officetypes, mysett.shifttypes, agent, sp.days.days(3).validity, False,
                                                      sp.days.days(3).getUserShifts("BRU"), New Point(10, 10), True),
                Function(f)
                    If f.Name = "frm_temp_Comments" OrElse commentEditorOpened Then Return False
                    f.BeginInvoke(New Action(AddressOf CType(Find(f, "Change..."), Button).PerformClick))
                    commentEditorOpened = True
                    Return True
                End Function)
        Assert.True(commentEditorOpened)
        Assert.Equal("Early train", ShiftOf(sp, 3, "BRU").comment)
    End Sub

    ' J8: "Select..." adds the clicked supervisor; "same as day before" copies the list.
    <Fact>
    Sub J8_WarningSupervisorsSelectedAndCopied()
        Dim sp = OpenPlan()
        currentSelectedDayIndex = 4
        sp.days.days(4).warningsupervisors = New clsWarningSupervisors()
        Dialogs(Sub() Click("handler_tsi_select"),
                Function(f)
                    CType(Find(f, "btn_Super_0"), Button).PerformClick()
                    CType(Find(f, "btn_OK"), Button).PerformClick()
                    Return True
                End Function)
        Assert.Equal(1, sp.days.days(4).warningsupervisors.warningSupervisor.Count)

        currentSelectedDayIndex = 5
        sp.days.days(5).warningsupervisors = New clsWarningSupervisors()
        Click("handler_tsi_daybefore")
        Assert.Equal(sp.days.days(4).warningsupervisors.warningSupervisor, sp.days.days(5).warningsupervisors.warningSupervisor)
        Assert.True(Plan.changesNotSaved)
    End Sub

    ' J8 rule: Cancel leaves the day's supervisors as they were.
    <Fact>
    Sub J8_CancelKeepsTheDaysSupervisors()
        Dim sp = OpenPlan()
        currentSelectedDayIndex = 6
        sp.days.days(6).warningsupervisors = New clsWarningSupervisors()
        Dialogs(Sub() Click("handler_tsi_select"),
                Function(f)
                    CType(Find(f, "btn_Super_0"), Button).PerformClick()
                    CType(Find(f, "btn_Cancel"), Button).PerformClick()
                    Return True
                End Function)
        Assert.Empty(sp.days.days(6).warningsupervisors.warningSupervisor)
    End Sub

    ' J9: a new month, all shifts deleted (plan marked unsaved), saved: archive file and backup
    ' written, and the file read back has no shifts.
    <Fact>
    Sub J9_DeleteAllAndSaveWritesArchiveAndBackup()
        OpenPlan()
        Dim csp = createNewCompleteShiftPlan(#1/1/2031#)
        Dim sp As New clsShiftPlan(#1/1/2031#, "rel_01.2031_Test", Nothing)
        sp.days.days(0).agentshifts.agentshifts.Add(New clsAgentShift("BRU", "Obs", "M", #1/1/2031#))
        csp.shiftplans.shiftPlans.Add(sp)
        myShiftPlans.Add(csp)
        Dim backups = Directory.GetFiles(shiftPlanBackupFolder).Length
        Try
            Assert.True(csp.saveToFile(""))
            OpenPlan("rel_01.2031_Test", "2031_01_")
            Dialogs(Sub() Click("mnuShiftplan_DeleteAll_Click"))
            Assert.True(Plan.changesNotSaved)
            Assert.Contains("Save successful.", Dialogs(Sub() Click("mnuShiftplan_Save_Click")))
            Assert.False(Plan.changesNotSaved)
            Assert.True(Directory.GetFiles(shiftPlanBackupFolder).Length > backups)
            Dim reread As New clsCompleteShiftPlan(csp.currentFileName)
            Assert.Empty(reread.shiftplans.shiftPlans(0).days.days(0).agentshifts.agentshifts)
        Finally
            myShiftPlans.Remove(csp)
            File.Delete(csp.currentFileName)
        End Try
    End Sub

    ' J9: a new plan built from its validity has every day of its month (it had one day, 01.01.0001).
    <Fact>
    Sub J9_NewPlanHasEveryDayOfItsMonth()
        OpenPlan()
        Dim sp As New clsShiftPlan(#2/1/2027#, "rel_02.2027_Test", Nothing)
        Assert.Equal(28, sp.days.days.Count)
        Assert.Equal(#2/28/2027#, sp.days.days(27).validity)
    End Sub

    ' J9: a plan of an unknown type (read as Undef) is saved whole and named Project; plans made for a
    ' year and month, or for a range, go to their year folder, where the archive loader looks.
    <Fact>
    Sub J9_PlanOfUnknownTypeIsSavedInItsYearFolder()
        OpenPlan()
        Dim csp = createNewCompleteShiftPlan(2031, 2)
        Dim sp As New clsShiftPlan(#2/1/2031#, "pro_02.2031_Test", Nothing) With {.shiftPlanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef}
        csp.shiftplans.shiftPlans.Add(sp)
        Try
            Assert.True(csp.saveToFile(""))
            Assert.Equal(28, New clsCompleteShiftPlan(csp.currentFileName).shiftplans.shiftPlans(0).days.days.Count)
            Assert.Contains("type: Project", sp.toString())
            Assert.Equal("2031", Path.GetFileName(Path.GetDirectoryName(csp.currentFileName.Replace("\", "/"))))
            Dim range = createNewCompleteShiftPlan(#3/1/2031#, #3/15/2031#)
            Assert.Equal("2031", Path.GetFileName(Path.GetDirectoryName(range.currentFileName.Replace("\", "/"))))
        Finally
            File.Delete(csp.currentFileName)
        End Try
    End Sub

    ' J10: each display mode is set, the panels toggle and the counter settings open.
    <Fact>
    Sub J10_DisplayModesPanelsAndSettings()
        OpenPlan()
        Click("mnuDisplayShifts_Click", Plan.mnuDisplayShifts_Operational)
        Assert.Equal(frmShiftPlan.displayMode_ShiftsEnum.displayMode_Operational, Plan.displayModeShifts)
        Click("mnuDisplayShifts_Click", Plan.mnuDisplayShifts_RestHours)
        Assert.Equal(frmShiftPlan.displayMode_ShiftsEnum.displayMode_RestTime, Plan.displayModeShifts)
        Click("mnuDisplayShifts_Click", Plan.mnuDisplayShifts_All)
        Assert.Equal(frmShiftPlan.displayMode_ShiftsEnum.displayMode_All, Plan.displayModeShifts)

        Dim counter = displayShiftCounter
        Click("mnuShowShiftCounter_Click")
        Assert.NotEqual(counter, displayShiftCounter)
        Click("mnuShowShiftCounter_Click")
        Assert.Equal({"frmShiftStatisticsSettings", "frmSelectColumns"},
                     Dialogs(Sub()
                                 Click("btnShiftCounterSettings_Click")
                                 Click("btnHoursSelectRows_Click")
                             End Sub).ToArray())
    End Sub

    ' J11: lock and hide switch the plan's state and menu text and mark it unsaved.
    <Fact>
    Sub J11_LockAndHide()
        Dim sp = OpenPlan()
        Dim locked = sp.isLocked, hidden = sp.isHidden
        Click("mnuLocked_Click")
        Assert.NotEqual(locked, sp.isLocked)
        Assert.Equal(If(sp.isLocked, "Shift plan is locked for editing", "Shift plan is NOT locked"), Plan.mnuLocked.Text)
        Click("mnuVisible_Click")
        Assert.NotEqual(hidden, sp.isHidden)
        Assert.Equal(If(sp.isHidden, "Shift plan is NOT visible", "Shift plan is visible"), Plan.mnuVisible.Text)
        Assert.True(Plan.changesNotSaved)
    End Sub

    ' J15: the congé of ALB (28.12) and the special occurrence of CAR (14.12) come back on import.
    <Fact>
    Sub J15_ImportCongesAndSpecialOccurrences()
        Dim sp = OpenPlan()
        For Each a In {("ALB", 27), ("CAR", 13)}
            sp.days.days(a.Item2).killAllShiftsForUser(a.Item1)
            sp.days.days(a.Item2).agentshifts.agentshifts.Add(New clsAgentShift(a.Item1, "Obs", "M", sp.days.days(a.Item2).validity))
        Next
        Click("mnuImportConge_Click")
        Assert.Equal("Con", ShiftOf(sp, 27, "ALB").officetype)
        Click("mnuImportSO_Click")
        Assert.Equal("Training Bureau", ShiftOf(sp, 13, "CAR").specialOccurrenceLink)
        Assert.True(Plan.changesNotSaved)
    End Sub

    ' J16: the Tools and Test items open their screens.
    <Fact>
    Sub J16_ToolsAndTestItemsOpenTheirScreens()
        OpenPlan()
        Dim seen = Dialogs(Sub()
                               Click("mnuTest_Test1_Click")
                               Click("mnuTest_Test2_Click")
                               Click("MeetingManagerToolStripMenuItem_Click")
                               Click("mnuTools_ExtraSolde_Click")
                               Click("mnuTools_WorkingWishes_Click")
                           End Sub)
        Assert.Equal({"frmAutoShiftPlan", "frmWeekendPlanner", "frmMeetings", "frmExtraSoldes", "frmWorkingWishesMaster"}, seen.ToArray())
    End Sub

    ' Rule (J16, weekend planner): an agent whose work periods are two starts before the range
    ' works every day of it.
    <Fact>
    Sub ActiveDaysOfAnAgentStartedTwiceBeforeTheRange()
        OpenPlan()
        Assert.Equal(31L, mysett.agents.agents(mysett.agents.getAgentIndex("CAR")).getActiveWorkingDays(#3/1/2027#, #3/31/2027#))
    End Sub

    ' Rule (J9, J14): balances set one after the other for an agent not yet listed are all kept.
    <Fact>
    Sub BalancesOfAnAgentNotYetListedAreAllKept()
        Dim soldes As New clsUserSoldesList
        soldes.setSolde("NEU", clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, 80)
        soldes.setSolde("NEU", clsSoldeDetail.SoldeType.SoldeType_Cet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New, 30)
        Assert.Equal({80, 30}, {soldes.getSolde("NEU", clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New),
                                soldes.getSolde("NEU", clsSoldeDetail.SoldeType.SoldeType_Cet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_New)})
    End Sub

    ' Rule (J6): a change refused for another date must not leave dataLoading set, which would stop
    ' every grid handler.
    <Fact>
    Sub RefusedShiftChangeLeavesGridHandlersOn()
        Dim sp = OpenPlan()
        CallPrivate(Plan, "insertAgentShift", sp.days.days(1).getUserShifts("BRU"),
            New List(Of clsAgentShift) From {New clsAgentShift("BRU", "Obs", "M", sp.days.days(2).validity)}, True)
        Assert.False(Plan.dataLoading)
    End Sub

    ' Rule (J6/J7): the three-argument colour look-ups of the grid give the named colours.
    <Fact>
    Sub ColourLookupWithoutLineColour()
        OpenPlan()
        Dim fore, back As Color
        Assert.True(mysett.generalsettings.colors.getColors("shi_tabl_wish", fore, back))
        Dim c = mysett.generalsettings.colors.colors.First(Function(x) UCase(x.name) = "SHI_TABL_WISH")
        Assert.Equal(c.backcolor, back)
    End Sub

End Class
