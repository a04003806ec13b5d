' Drives the shift plan grid of the main form. Left-clicking a plan in the tree loads that plan,
' its preceding plan and the complete plan that holds it, then displays it, refreshes the menus
' and resets undo. Edits flow through shared form state: CellEnter records the cell text and the
' selected day and agent, KeyDown builds new text and sets cellTextChanged, and CellLeave (or
' Leave, when focus goes away) turns that text into agent shifts through insertAgentShift. Right
' clicks open a shift selector or a warning-supervisor menu instead, and most grid handlers return
' at once while dataLoading is set. Cell painting and a delayed, self-drawn tooltip take their
' text, colours and markers from dgvShiftPlan_Format, and saveChanges writes the displayed plan
' back into its complete plan and to file.
Partial Public Class frmShiftPlan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing when no plan is shown. With showMessage False, a message appears only when the
    ''' save fails, so callers can save quietly.
    ''' </summary>
    Private Sub saveChanges(Optional ByVal showMessage As Boolean = True)
        Call log("Shift plan: Saved Changes.")
        If Not IsNothing(currentlyShownShiftPlan) Then
            '
            'save the current changes of the displayed shiftplan
            '
            Call updateAgentSoldes(currentlyShownShiftPlan)
            ' Agent balances are updated from the displayed plan first. A new clsShiftPlan built
            ' from it then takes the slot at currentlyShownShiftPlan_index in the complete plan,
            ' so the file written next holds the edits.
            currentlyShownCompleteShiftPlan.shiftplans.shiftPlans(currentlyShownShiftPlan_index) = New clsShiftPlan(currentlyShownShiftPlan)
            Dim savedOK As Boolean = currentlyShownCompleteShiftPlan.saveToFile("")
            If showMessage Then
                Call showSaveMessage(savedOK)
            Else
                If Not savedOK Then
                    myMessage = New frmMessage("e", "Error during save", "There was an error during the save procedure")
                End If
            End If
            ' The unsaved flag is cleared only on success, so after a failed write the changes
            ' stay marked for the next save check.
            If savedOK Then changesNotSaved = False
        End If
    End Sub

    ''' <summary>
    ''' makeSaveCheck runs before anything is hidden, so pending changes are dealt with while the
    ''' plan is still loaded. The hidden dgvShiftPlan is also what tvShiftPlans_NodeMouseClick
    ''' checks to allow reloading the same plan.
    ''' </summary>
    Private Sub closeShiftPlan()
        '
        'allows to close the currently loaded shiftplan in an orderly fashion
        '
        Call makeSaveCheck()
        Me.lblShiftPlan.Text = "- no shiftplan loaded -"
        Me.dgvShiftPlan.Visible = False
        Me.dgvLastShiftplan.Visible = False
        Me.pnlPrimes.Visible = False
        Me.pnlData.Visible = False
        Me.pnlShiftCounter.Visible = False
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Me.CenterToScreen()
        ' Cleared first so the form starts with nothing pending when closeShiftPlan runs its save
        ' check; the grids then stay hidden until a plan is picked in the tree.
        changesNotSaved = False

        'init mainWindow: empty forms
        Call closeShiftPlan()

        ' The popup timers must exist before any mouse handler enables them.
        Call setupTimers()
    End Sub

    Private Sub picLogo_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Call UpdateLogoPicture(e)
    End Sub

    ''' <summary>
    ''' Both timers start disabled and act as one-shot 300 ms hover delays: a cell handler enables
    ''' one, and its Tick handler shows the tooltip and disables it again.
    ''' </summary>
    Private Sub setupTimers()
        shiftplanPopupTimer = New Timer
        With shiftplanPopupTimer
            .Interval = 300
            .Enabled = False
        End With
        AddHandler shiftplanPopupTimer.Tick, AddressOf handler_shiftplanPopup_Tick

        dataPopupTimer = New Timer
        With dataPopupTimer
            .Interval = 300
            .Enabled = False
        End With
        AddHandler dataPopupTimer.Tick, AddressOf handler_dataPopupTimer_Tick
    End Sub

    Private Sub handler_shiftplanPopup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'we never come here while dataLoading => no check needed

        dgvShiftPlan_Format.tooltipVisible = True
        ' Invalidating makes dgvShiftPlan_Paint draw the now visible tooltip; disabling the timer
        ' stops it from firing again until a cell handler restarts it.
        Me.dgvShiftPlan.Invalidate()
        shiftplanPopupTimer.Enabled = False
    End Sub
    Private Sub handler_dataPopupTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'we never come here while dataLoading => no check needed

        dgvData_Format.tooltipVisible = True
        ' Same one-shot pattern for the tooltip of the data grid.
        Me.dgvData.Invalidate()
        dataPopupTimer.Enabled = False
    End Sub

    Private Sub tvShiftPlans_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvShiftPlans.NodeMouseClick
        ' Set only when a plan node is left-clicked and differs from the shown plan, or the grid
        ' is hidden; the display steps at the end of the method run only then.
        Dim allowContinue As Boolean = False

        'First check that we clicked on a shiftplan and not on something else
        If e.Node.Name Like "####" Then
            'do nothing in this case
            Exit Sub
        ElseIf e.Node.Name Like "####_##" Then
            'do nothing
            Exit Sub
        ElseIf e.Node.Name Like "OTH_###_???" Then
            'do nothing
            Exit Sub
        ElseIf e.Node.Name Like "####_##_*" Then
            ' Only names shaped like digits_digits_text reach here, because Like needs a full
            ' match and the shorter patterns above were already excluded. A right click leaves
            ' allowContinue False, so nothing loads.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Mid is 1-based. Characters 1 to 8 are four digits, an underscore, two digits and
                ' an underscore, so "1234_56_abc" gives "abc" as the plan name.
                Dim newName As String = Mid(e.Node.Name, 9)
                ' Clicking the plan already shown does nothing, so it is not reloaded and undo is
                ' kept; a plan closed by closeShiftPlan is loaded again.
                If displayedShiftPlanName <> newName Or Not dgvShiftPlan.Visible Then
                    displayedShiftPlanName = newName
                    ' Closing first runs the save check on the plan being left and hides the grids
                    ' before the new plan is built.
                    Call closeShiftPlan()

                    'get and display the currently selected shiftplan
                    'first: data for datagridview shiftPlan
                    currentlyShownShiftPlan = New clsShiftPlan(getShiftPlan(newName, currentlyShownShiftPlan_index))
                    Call currentlyShownShiftPlan.setMeetingObligationsAndRewardsForEntireShiftplan() 'this is done on purpose here, since, if we changed what days are meeting days, we want to integrate into existing shiftplans the changes
                    'second: data for datagridview lastShiftPlan
                    If currentlyShownShiftPlan.precedingPlanName <> "" Then
                        ' For the shown plan, getShiftPlan gets currentlyShownShiftPlan_index,
                        ' which saveChanges later uses as the slot to overwrite; for the preceding
                        ' plan a plain 0 is passed. With no preceding name, the last-plan grid
                        ' gets Nothing.
                        currentlyShownLastShiftPlan = getShiftPlan(currentlyShownShiftPlan.precedingPlanName, 0)
                    Else
                        currentlyShownLastShiftPlan = Nothing
                    End If
                    'third: get the Complete shiftplan in which the selected shiftplan is innthe selected shiftplan
                    currentlyShownCompleteShiftPlan = getContainingCompleteShiftPlan(newName)

                    'reset viewed year
                    If currentlyShownYear <> currentlyShownCompleteShiftPlan.validityStart.Year Then
                        ' After a switch, the viewed year becomes the start year of the complete
                        ' plan that holds the new plan.
                        currentlyShownYear = currentlyShownCompleteShiftPlan.validityStart.Year
                    End If

                    allowContinue = True
                End If
            End If
        Else
            'some unknown node got clicked
            Exit Sub
        End If

        ' CC_Conge is fetched for the year of the shown plan before displaying it. Menus are
        ' refreshed next, and undo is reset last, once the new plan is on screen.
        If allowContinue = True Then
            'update congeCC
            CC_Conge = getCongeCCDates(currentlyShownShiftPlan.validity.Year)
            'first: display currentlyShownShiftPlan in the dgv
            Call displayShiftPlan(currentlyShownShiftPlan)
            'second: update the program to a shiftplan shown: menus etc.
            Call doShiftPlanMenuDisplay()
            'third: let's not forget that resetingit  UNDO capability
            Call resetUndo()
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell the grid moves into. For agent cells on day rows, it copies the formatted
    ''' text into the grid cell value and into oldCellText, keeping what the cell held on entry.
    ''' </summary>
    Private Sub dgvShiftPlan_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShiftPlan.CellEnter
        Try
            If dataLoading Then Exit Sub

            'get the values of old_currentlySelectedDayRow and old_currentlySelectedDayCol and update currentlySelectedDayRow and currentlySelectedDayCol
            Dim newDayIndex = dayIndexForRow(e.RowIndex)
            ' A -1 from either lookup means the cell is not a shift of an agent on a day, so its
            ' value is left alone.
            If dgvShiftPlanCol_agentIndex.Item(e.ColumnIndex) <> -1 And newDayIndex <> -1 Then
                ' The entered cell is read from e: under Mono SelectedCells still holds the cell that was left.
                _cellText = dgvShiftPlan_Format.getCellText(e.RowIndex, e.ColumnIndex) 'put it in a variable for easier handling when key pressed, etc
                'don't show "forbidden" shifts when entering
                If _cellText = "f" And loginIndex <> -1 Then
                    ' Only logged-in users get the blank; without a login the "f" stays visible.
                    _cellText = ""
                End If
                dgvShiftPlan.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _cellText
                oldCellText = _cellText
            End If
            ' The day index is stored even when it is -1, so later handlers see that no day is
            ' selected. The range check guards the lookup for columns past the mapped agents.
            currentSelectedDayIndex = newDayIndex
            If e.ColumnIndex < dgvShiftPlanCol_agentIndex.Count Then
                currentSelectedUserIndex = dgvShiftPlanCol_agentIndex.Item(e.ColumnIndex)
            End If
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellEnter" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a pending edit to the shift data. It uses the day and agent stored by CellEnter
    ''' rather than e, because they were recorded for the cell being left; the next CellEnter
    ''' overwrites them only afterwards.
    ''' </summary>
    Private Sub dgvShiftPlan_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShiftPlan.CellLeave
        Try
            If dataLoading Then Exit Sub

            Dim selectedUserIndex = currentSelectedUserIndex
            Dim selectedDayIndex = currentSelectedDayIndex
            Dim oldAgentShifts As New List(Of clsAgentShift)
            Dim newAgentShifts As New List(Of clsAgentShift)
            'at departure from a cell of the main datagridview (the one displaying the shiftplan), check the value of the cell has changed
            'if it has, first remove the corresponding shift from the agent (if any), then put back the new values in everything (pieces and agents)
            If selectedDayIndex <> -1 And selectedUserIndex <> -1 Then
                If cellTextChanged Then
                    ' Cleared before any work so a second call for the same edit, for example from
                    ' dgvShiftPlan_Leave, does not apply it twice.
                    cellTextChanged = False
                    Dim deletedOK As Boolean = False
                    'get the new value of the cell
                    cellText = dgvShiftPlan.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    'then remove the old value from the agent (if any)
                    oldAgentShifts = currentlyShownShiftPlan.days.days(selectedDayIndex).getUserShifts(mysett.agents.agents(selectedUserIndex).abbreviation)


                    'get the officeShift corresponding by type from the cell value (text)
                    mysett.officetypes.getOfficeShiftFromDisplayString(cellText, newAgentShifts, selectedUserIndex, currentlyShownShiftPlan.days.days(selectedDayIndex).validity)


                    'set userIndex and date of shift
                    For k As Integer = 0 To newAgentShifts.Count - 1
                        ' getOfficeShiftFromDisplayString filled newAgentShifts from the cell
                        ' text. Each shift in that list is stamped with the date of the day and
                        ' the abbreviation of the agent before insertion.
                        newAgentShifts(k).shiftDate = currentlyShownShiftPlan.days.days(selectedDayIndex).validity
                        newAgentShifts(k).agentAbbr = mysett.agents.agents(selectedUserIndex).abbreviation
                    Next

                    'insert the new shift in both the shiftplan and the personalShiftPlan
                    With currentlyShownShiftPlan
                        If selectedDayIndex <> -1 And selectedUserIndex <> -1 Then
                            ' insertAgentShift swaps the old shifts of the agent for the new ones
                            ' in one call; the requirement comments for the day are redisplayed
                            ' afterwards so they reflect the change.
                            Call insertAgentShift(oldAgentShifts, newAgentShifts, True)
                        End If
                    End With

                    'display correspondant required comments (daynotes)
                    Call displayRequirementComments(currentlyShownShiftPlan, selectedDayIndex)

                End If
            End If
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellLeave" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ' Mono raises no CellLeave when the grid loses the focus; Windows does, and has then already applied the edit.
    Private Sub dgvShiftPlan_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvShiftPlan.Leave
        ' The built event args take the column first, then the row, as DataGridViewCellEventArgs
        ' expects. Nothing happens when no edit is pending or no cell is current.
        If cellTextChanged And dgvShiftPlan.CurrentCell IsNot Nothing Then dgvShiftPlan_CellLeave(sender, New DataGridViewCellEventArgs(dgvShiftPlan.CurrentCell.ColumnIndex, dgvShiftPlan.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Places the tooltip 20 px right of the pointer and centred on it vertically, flips it to the
    ''' left when it would pass the right edge, and clamps it to the grid. Example: grid 600 wide,
    ''' tooltip 150 wide, pointer X 500 gives 520+150 &gt; 600, so X = 500-150-20 = 330; pointer Y
    ''' 10 with a 40 px tooltip gives -10, clamped to 0.
    ''' </summary>
    Private Sub dgvShiftPlan_MouseMove(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles dgvShiftPlan.MouseMove
        'set position of tooltip
        Dim posX = e.X + 20
        Dim posY = e.Y - CInt(dgvShiftPlan_Format.tooltipSize.Height / 2)

        If posX + dgvShiftPlan_Format.tooltipSize.Width > Me.dgvShiftPlan.Width Then
            posX = e.X - dgvShiftPlan_Format.tooltipSize.Width - 20
        End If
        If posX < 0 Then posX = 0

        If posY + dgvShiftPlan_Format.tooltipSize.Height > Me.dgvShiftPlan.Height Then
            posY = Me.dgvShiftPlan.Height - dgvShiftPlan_Format.tooltipSize.Height - 1
        End If
        If posY < 0 Then posY = 0

        dgvShiftPlan_Format.tooltipPosition = New Point(posX, posY)
        ' Invalidated on each move so dgvShiftPlan_Paint redraws the tooltip at its new place.
        Me.dgvShiftPlan.Invalidate()
    End Sub


    ''' <summary>
    ''' Each accepted key changes the shared cellText and sets cellTextChanged; the shift data
    ''' itself changes only later, in CellLeave.
    ''' </summary>
    Private Sub dgvShiftPlan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvShiftPlan.KeyDown
        'when a key gets pressed, add the corresponding letter to the celltext, if it makes sense
        '=> wryting new value for the cell, then putting it in the text for future handling, then also write it in the cell
        Try
            ' Keys are ignored on locked plans, while loading, and for a logged-in read-only
            ' agent.
            If currentlyShownShiftPlan.isLocked Then Exit Sub
            If dataLoading Then Exit Sub
            If loginIndex <> -1 AndAlso mysett.agents.agents(loginIndex).isReadOnlyAgent Then Exit Sub

            Dim selectedUserIndex = currentSelectedUserIndex
            Dim selectedDayIndex = currentSelectedDayIndex
            ' Without a login nothing is edited. The current shifts of the agent are read here
            ' only to check for a special occurrence link.
            If loginIndex <> -1 AndAlso (selectedDayIndex <> -1 And selectedUserIndex <> -1) Then
                Dim oldAgentShifts = currentlyShownShiftPlan.days.days(selectedDayIndex).getUserShifts(mysett.agents.agents(selectedUserIndex).abbreviation)
                Dim oldDisplayStr As String = cellText

                Select Case e.KeyCode
                    Case Keys.Delete
                        ' Delete clears the whole text, so "ab" becomes "".
                        oldDisplayStr = ""
                        cellTextChanged = True
                    Case Keys.Back
                        If cellText <> "" Then
                            ' Backspace drops the last character ("ab" becomes "a") and counts as
                            ' a change only when there was text.
                            oldDisplayStr = Mid(oldDisplayStr, 1, oldDisplayStr.Length - 1)
                            cellTextChanged = True
                        End If
                    Case Keys.Enter, Keys.Return
                        'NOP
                    Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                        'NOP
                    Case Keys.A To Keys.Z, Keys.Add, Keys.Oemcomma, Keys.OemMinus
                        ' Letters map through the key code: Keys.N is 78, so Shift+N appends "N"
                        ' and plain N appends Chr(110), which is "n". Numpad Add gives "+",
                        ' OemMinus gives "-", and the comma key adds ";" only with Shift.
                        If e.KeyCode = Keys.Oemcomma Then
                            If e.Shift Then oldDisplayStr = oldDisplayStr & ";"
                        ElseIf e.KeyCode = Keys.Add Then
                            oldDisplayStr = oldDisplayStr & "+"
                        ElseIf e.KeyCode = Keys.OemMinus Then
                            oldDisplayStr = oldDisplayStr & "-"
                        ElseIf e.Shift Then
                            oldDisplayStr = oldDisplayStr & Chr(Int(e.KeyCode))
                        Else
                            oldDisplayStr = oldDisplayStr & Chr(Int(e.KeyCode) + 32)
                        End If
                        cellTextChanged = True
                End Select
                'prevent from changing a shift that belongs to a special occurrence
                If Not (oldDisplayStr = cellText) Then
                    ' Only the link of the first old shift is checked. When it is set, the typed
                    ' change is refused and the flag reset, so neither cellText nor the shift data
                    ' changes.
                    If oldAgentShifts.Count > 0 AndAlso oldAgentShifts(0).specialOccurrenceLink <> "" Then
                        myMessage = New frmMessage("e", "Shift change impossible", "This shift belongs to a special occurrence. You cannot change this here")
                        cellTextChanged = False
                    End If
                End If

                If cellTextChanged Then
                    cellText = oldDisplayStr
                    ' Painting reads dgvShiftPlan_Format, so the new text goes there, in black, on
                    ' the selected cell.
                    dgvShiftPlan_Format.setCellForeColor(dgvShiftPlan.SelectedCells(0).RowIndex, dgvShiftPlan.SelectedCells(0).ColumnIndex, Color.Black)
                    dgvShiftPlan_Format.setCellText(dgvShiftPlan.SelectedCells(0).RowIndex, dgvShiftPlan.SelectedCells(0).ColumnIndex, cellText)
                End If

            End If
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_KeyDown" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvShiftPlan_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvShiftPlan.MouseDown
        Try
            If dataLoading Then Exit Sub

            ' The Y of the pointer inside the grid is kept so CellMouseClick can place the shift
            ' selector relative to the top of the grid.
            mouseHeightOnShiftPlan = e.Y
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_MouseDown" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvShiftPlan_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShiftPlan.CellMouseEnter
        Try
            If dataLoading Then Exit Sub

            If e.RowIndex <> -1 Then
                Dim newDayIndex = dayIndexForRow(e.RowIndex)

                ' The hover timer starts only on day rows whose cell has tooltip text; otherwise
                ' it is stopped, so an empty tooltip never pops up.
                shiftplanPopupTimer.Enabled = If(newDayIndex = -1 OrElse dgvShiftPlan_Format.getCellToolTipText(e.RowIndex, e.ColumnIndex) = "", False, True)
                'get tooltip size (get the longer string (separated by chr(10))
                Using tipFont As New Font("Tahoma", 10)
                    ' Measured with the same Tahoma 10 font that dgvShiftPlan_Paint draws with, so
                    ' the text fits the box; dgvShiftPlan_MouseMove also uses this size to keep
                    ' the box inside the grid.
                    dgvShiftPlan_Format.tooltipSize = TextRenderer.MeasureText(dgvShiftPlan_Format.getCellToolTipText(e.RowIndex, e.ColumnIndex), tipFont)
                End Using
            End If
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellMouseEnter" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvShiftPlan_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvShiftPlan.CellMouseMove
        Try
            If dataLoading Then Exit Sub

            If e.RowIndex <> -1 Then
                Dim newDayIndex = dayIndexForRow(e.RowIndex)
                If newDayIndex <> -1 Then
                    'set the tooltip background color
                    dgvShiftPlan_Format.tooltipBackColor = dgvShiftPlan_Format.getCellToolTipBackColor(e.RowIndex, e.ColumnIndex)
                    'set the tooltip text
                    dgvShiftPlan_Format.tooltipText = dgvShiftPlan_Format.getCellToolTipText(e.RowIndex, e.ColumnIndex)
                End If
            End If
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellMouseMove" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvShiftPlan_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShiftPlan.CellMouseLeave
        Try
            If dataLoading Then Exit Sub

            'remove tooltip and kill possible timer
            dgvShiftPlan_Format.tooltipVisible = False
            ' Hiding and stopping together means each new cell waits the full 300 ms again before
            ' its tooltip appears.
            shiftplanPopupTimer.Enabled = False
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellMouseLeave" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Left clicks only select. Right clicks edit: clicks in columns 0 to 2 end here, agent columns
    ''' open the shift selector, and the supervisor column opens a menu for the warning supervisors
    ''' of the day.
    ''' </summary>
    Private Sub dgvShiftPlan_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvShiftPlan.CellMouseClick
        Try
            If dataLoading Then Exit Sub
            'exit if clicked on columnHeader
            If e.RowIndex = -1 Then Exit Sub
            'exit if no login done
            If loginIndex = -1 Then
                ' Only a right click, the editing gesture, gets a message explaining why nothing
                ' happens.
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    myMessage = New frmMessage("i", "No login detected", "You have to login to do changes.")
                End If
                Exit Sub
            End If
            'exit if user clicked is a read_only agent
            If mysett.agents.agents(loginIndex).isReadOnlyAgent Then Exit Sub

            'get the values of currentlySelectedDayRow and currentlySelectedDayCol
            Dim newDayIndex = dayIndexForRow(e.RowIndex)
            ' Stored before the Select Case so the context menu handlers later act on the clicked
            ' day.
            currentSelectedDayIndex = newDayIndex

            ' Setting CurrentCell raises cell events such as CellEnter. With dataLoading set,
            ' those handlers return at once, so moving the selection here runs none of their edit
            ' logic.
            dataLoading = True
            dgvShiftPlan.CurrentCell = dgvShiftPlan(e.ColumnIndex, e.RowIndex)
            dataLoading = False

            '
            'get the value of currentlySelectedUserIndex
            '
            Select Case e.ColumnIndex
                Case 0 'informations prime
                    Exit Sub
                Case 1 'oha prime
                    Exit Sub
                Case 2
                    Exit Sub
                ' Agent columns run from dgvShiftPlan_age_ColIndex up to the column before
                ' dgvShiftPlan_sup_ColIndex; a column there with agent index -1 has no agent and
                ' ends the click.
                Case dgvShiftPlan_age_ColIndex To dgvShiftPlan_sup_ColIndex - 1
                    'clicked on shift
                    cellText = dgvShiftPlan.Rows.Item(dgvShiftPlan.SelectedCells(0).RowIndex).Cells(dgvShiftPlan.SelectedCells(0).ColumnIndex).Value
                    Dim selectedIndex = dgvShiftPlanCol_agentIndex.Item(e.ColumnIndex)
                    currentSelectedUserIndex = selectedIndex
                    If selectedIndex = -1 Then
                        Exit Sub
                    End If

                    If newDayIndex > -1 Then
                        If e.Button = Windows.Forms.MouseButtons.Right Then
                            ' On a locked plan only shift plan managers are told why; other users
                            ' get no response.
                            If currentlyShownShiftPlan.isLocked Then
                                If isShiftplanManager() Then
                                    myMessage = New frmMessage("i", "Shiftplan locked", "This shiftplan is locked for editing. Please unlock before doing any changes.")
                                End If
                            Else

                                With currentlyShownShiftPlan
                                    Dim oldAgentShifts = .days.days(newDayIndex).getUserShifts(mysett.agents.agents(selectedIndex).abbreviation)
                                    Dim propagateSelectedToCampaign As Boolean = False
                                    Dim displayMessageShifts As Boolean = False
                                    If oldAgentShifts.Count > 0 AndAlso oldAgentShifts(0).specialOccurrenceLink <> "" Then
                                        ' Answer 0 changes the shift and unlinks it, 1 changes it
                                        ' and keeps the link, 2 cancels. Shifts without a link
                                        ' skip the question.
                                        myMessage = New frmMessage("q", "Special Occurrence shift encountered", "This shift belongs to a special occurrence. You SHOULD not change it." & vbNewLine & "If you change it anyway it will no longer be linked to the special occurrence." & vbNewLine & vbNewLine & "Do you want to change it anyway?", {"Yes", "Yes, keep linked to SO", "No"})
                                        displayMessageShifts = myMessage.answerIndex = 0 Or myMessage.answerIndex = 1
                                        propagateSelectedToCampaign = myMessage.answerIndex = 1
                                    Else
                                        displayMessageShifts = True
                                    End If
                                    If displayMessageShifts Then
                                        ' The selector opens 20 px right of the pointer. Its Y is
                                        ' the screen Y of the pointer minus its Y inside the grid
                                        ' from MouseDown, which is the top of the grid: pointer at
                                        ' screen Y 700 and grid Y 250 gives 450.
                                        Dim newDisplayPoint As New Point(20 + Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y - mouseHeightOnShiftPlan)
                                        ' The link is read from the old shifts so it can be copied
                                        ' onto the new ones when the user chose to keep it.
                                        Dim soLink = If(oldAgentShifts.Count > 0, oldAgentShifts(0).specialOccurrenceLink, "")
                                        Dim tempShiftSelector As New clsShiftSelector(mysett.officetypes, mysett.shifttypes, mysett.agents.agents(selectedIndex), .days.days(newDayIndex).validity, .days.days(newDayIndex).isFreeday, oldAgentShifts, newDisplayPoint, True)
                                        If Not tempShiftSelector.cancelled Then
                                            Dim finalAgentShifts = tempShiftSelector.outAgentShifts

                                            If propagateSelectedToCampaign Then
                                                For k = 0 To finalAgentShifts.Count - 1
                                                    finalAgentShifts(k).specialOccurrenceLink = soLink
                                                Next
                                            End If

                                            ' Same insertion path as keyboard edits: the old
                                            ' shifts are replaced with the selected ones.
                                            Call insertAgentShift(oldAgentShifts, finalAgentShifts, True)
                                        End If
                                        cellTextChanged = False 'this is necessary because otherwise the shiftplan is resaved when the cell is left with a double click
                                    End If
                                End With
                            End If
                        End If
                    End If
                    Exit Sub

                Case dgvShiftPlan_sup_ColIndex
                    'hint: if we display other informations here, remember to also dgvShiftPlan_sup_ColIndex by the first index of it
                    If e.Button = Windows.Forms.MouseButtons.Right Then
                        'popup has to be shown
                        Dim popupMenu As New ContextMenuStrip
                        Dim tsi_dayBefore As ToolStripItem
                        ' The copy option is offered only from the second day on, because its
                        ' handler reads the day at currentSelectedDayIndex - 1.
                        If newDayIndex > 0 Then
                            tsi_dayBefore = popupMenu.Items.Add("same as day before", Nothing, AddressOf handler_tsi_daybefore)
                        End If
                        Dim tsi_select As ToolStripItem = popupMenu.Items.Add("Select...", Nothing, AddressOf handler_tsi_select)
                        ' Shown 10 px right of and 5 px above the pointer. Both menu handlers act
                        ' on currentSelectedDayIndex, set earlier in this click.
                        popupMenu.Show(addPoints(Windows.Forms.Cursor.Position, New Point(10, -5)))
                    End If
            End Select
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellMouseClick" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Relies on currentSelectedDayIndex being at least 1, which the menu ensures by adding this
    ''' item only then.
    ''' </summary>
    Private Sub handler_tsi_daybefore(ByVal sender As Object, ByVal e As EventArgs)
        'copy the warning supervisors of the day before to the clicked day
        With currentlyShownShiftPlan.days
            .days(currentSelectedDayIndex).warningsupervisors = New clsWarningSupervisors(.days(currentSelectedDayIndex - 1).warningsupervisors)
        End With
        Call warningSupervisorsChanged()
    End Sub

    Private Sub handler_tsi_select(ByVal sender As Object, ByVal e As EventArgs)
        ' The selector opens at the pointer for the selected day; a cancelled entry leaves the day
        ' unchanged.
        Dim wsSelector As New clsWarningSupervisorSelector(mysett.agents, currentlyShownShiftPlan.days.days(currentSelectedDayIndex), Windows.Forms.Cursor.Position)
        If Not wsSelector.entryWasCancelled Then
            currentlyShownShiftPlan.days.days(currentSelectedDayIndex).warningsupervisors = New clsWarningSupervisors(wsSelector.out_WarningSupervisors)
            Call warningSupervisorsChanged()
        End If
    End Sub

    ''' <summary>
    ''' Shared tail of both supervisor edits: refreshes the supervisor and comment displays for the
    ''' day, marks the plan unsaved so the save check catches it, and repaints the grid.
    ''' </summary>
    Private Sub warningSupervisorsChanged()
        displayWarningSupervisors(currentlyShownShiftPlan, currentSelectedDayIndex)
        displayRequirementComments(currentlyShownShiftPlan, currentSelectedDayIndex)
        changesNotSaved = True
        dgvShiftPlan.Invalidate()
    End Sub

    ''' <summary>
    ''' Paints each data cell itself and sets e.Handled so the default drawing is skipped. Header
    ''' cells (index -1) and cells painted while loading fall back to default painting.
    ''' </summary>
    Private Sub dgvShiftPlan_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvShiftPlan.CellPainting
        Try
            If dataLoading Then Exit Sub
            If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub

            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

            ' The selection is taken from SelectedCells(0), the first selected cell, and gets a
            ' red frame further down.
            Dim currentCellSelected As Boolean = (dgvShiftPlan.SelectedCells(0).ColumnIndex = e.ColumnIndex) And (dgvShiftPlan.SelectedCells(0).RowIndex = e.RowIndex)

            '
            'first set the ractangles in which we will draw the background and the foreground
            'second paint the background
            'third draw the text
            'draw borders
            '
            Dim backgrRect As New Rectangle(e.CellBounds.Left - 1, e.CellBounds.Top - 1, e.CellBounds.Width, e.CellBounds.Height)
            ' The background rectangle is shifted up and left by one pixel so neighbouring grid
            ' lines overlap, and the foreground one is inset by two pixels for markers and the
            ' selection frame. A cell at (100,40) sized 50x20 fills from (99,39) at 50x20 and
            ' frames (100,40) at 48x18.
            Dim foreGrRect As New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 2, e.CellBounds.Height - 2)

            'default cell filling (also the one for the horizontal line
            Using backBrush As New SolidBrush(dgvShiftPlan_Format.getCellBackColor(e.RowIndex, e.ColumnIndex))
                e.Graphics.FillRectangle(backBrush, backgrRect)
            End Using

            ' TT and B markers are drawn right-aligned and vertically centred in the foreground
            ' rectangle; when both apply, B is drawn on top of TT at the same spot.
            If dgvShiftPlan_Format.hasCellTTIndication(e.RowIndex, e.ColumnIndex) Then
                Dim myFont As New Font("Tahoma", 6, FontStyle.Bold)
                Dim gapText = "TT"
                Dim gapTextSize As Size = TextRenderer.MeasureText(gapText, myFont)
                e.Graphics.DrawString("TT", myFont, Brushes.Blue, foreGrRect.X + foreGrRect.Width - gapTextSize.Width, foreGrRect.Y + foreGrRect.Height / 2 - gapTextSize.Height / 2)
                myFont.Dispose()
            End If
            If dgvShiftPlan_Format.hasCellBureauIndication(e.RowIndex, e.ColumnIndex) Then
                Dim myFont As New Font("Tahoma", 6, FontStyle.Bold)
                Dim gapText = "B"
                Dim gapTextSize As Size = TextRenderer.MeasureText(gapText, myFont)
                e.Graphics.DrawString("B", myFont, Brushes.Blue, foreGrRect.X + foreGrRect.Width - gapTextSize.Width, foreGrRect.Y + foreGrRect.Height / 2 - gapTextSize.Height / 2)
                myFont.Dispose()
            End If

            Dim textSize As Size = TextRenderer.MeasureText(dgvShiftPlan_Format.getCellText(e.RowIndex, e.ColumnIndex), dgvShiftPlan_Format.getCellTextFont(e.RowIndex, e.ColumnIndex))
            Dim whereToWrite As New Point
            ' Vertical centring: a cell 20 px high at Y 40 with text 14 px high gives 40+10-7 =
            ' 43.
            whereToWrite.Y = e.CellBounds.Y + e.CellBounds.Height / 2 - textSize.Height / 2
            Select Case dgvShiftPlan_Format.getCellTextAlignment(e.RowIndex, e.ColumnIndex)
                Case HorizontalAlignment.Right
                    whereToWrite.X = e.CellBounds.X + e.CellBounds.Width - textSize.Width
                Case HorizontalAlignment.Left
                    whereToWrite.X = e.CellBounds.X + 1
                Case HorizontalAlignment.Center
                    ' Centring: a 50 px cell at X 100 with 20 px of text starts at 100+25-10 =
                    ' 115.
                    whereToWrite.X = e.CellBounds.X + e.CellBounds.Width / 2 - textSize.Width / 2
            End Select
            ' Text wider than the cell starts at the left edge so its beginning stays visible.
            If textSize.Width > e.CellBounds.Width Then whereToWrite.X = e.CellBounds.X

            ' Both wish markers share the top-left corner; when both apply, the black one is drawn
            ' over the red.
            If dgvShiftPlan_Format.hasCellWish_doc_Indication(e.RowIndex, e.ColumnIndex) Then
                Using wishFont As New Font("Tahoma", 8, FontStyle.Bold)
                    e.Graphics.DrawString("w", wishFont, Brushes.Red, foreGrRect.X, foreGrRect.Y)
                End Using
            End If

            If dgvShiftPlan_Format.hasCellWishIndication(e.RowIndex, e.ColumnIndex) Then
                Using wishFont As New Font("Tahoma", 8, FontStyle.Bold)
                    e.Graphics.DrawString("w", wishFont, Brushes.Black, foreGrRect.X, foreGrRect.Y)
                End Using
            End If

            Using textBrush As New SolidBrush(dgvShiftPlan_Format.getCellForeColor(e.RowIndex, e.ColumnIndex))
                e.Graphics.DrawString(dgvShiftPlan_Format.getCellText(e.RowIndex, e.ColumnIndex), dgvShiftPlan_Format.getCellTextFont(e.RowIndex, e.ColumnIndex), textBrush, whereToWrite)
            End Using

            ' The red frame is drawn after the text so the selection stays visible over it, and
            ' the grid border comes last, over everything.
            If currentCellSelected Then
                Using selPen As New Pen(Color.Red, 3)
                    e.Graphics.DrawRectangle(selPen, foreGrRect)
                End Using
            End If

            Using gridPen As New Pen(dgvShiftPlan.GridColor)
                e.Graphics.DrawRectangle(gridPen, backgrRect)
            End Using
            ' Handled tells the grid not to paint this cell again over the custom drawing.
            e.Handled = True
        Catch ex As Exception
            MyLog.NewError("handler sub: dgvShiftPlan_CellPainting" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the cells are painted, so the tooltip sits on top of them. Its size, text, colour
    ''' and position come from the hover handlers, and its visibility from the timer tick.
    ''' </summary>
    Private Sub dgvShiftPlan_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles dgvShiftPlan.Paint
        Dim thisDGV_format = dgvShiftPlan_Format
        If thisDGV_format.tooltipVisible Then
            Using tipBrush As New SolidBrush(thisDGV_format.tooltipBackColor)
                e.Graphics.FillRectangle(tipBrush, thisDGV_format.tooltipPosition.X, thisDGV_format.tooltipPosition.Y, thisDGV_format.tooltipSize.Width, thisDGV_format.tooltipSize.Height)
            End Using
            Using tipPen As New Pen(Color.Black)
                ' The outline uses the size minus one so its right and bottom edges fall inside
                ' the filled box.
                e.Graphics.DrawRectangle(tipPen, thisDGV_format.tooltipPosition.X, thisDGV_format.tooltipPosition.Y, thisDGV_format.tooltipSize.Width - 1, thisDGV_format.tooltipSize.Height - 1)
            End Using
            Using tipFont As New Font("Tahoma", 10)
                e.Graphics.DrawString(thisDGV_format.tooltipText, tipFont, Brushes.Black, thisDGV_format.tooltipPosition.X, thisDGV_format.tooltipPosition.Y)
            End Using
        End If
    End Sub
End Class
