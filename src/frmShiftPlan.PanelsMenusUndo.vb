' Handles the shift plan form's grids, side panels, menus and undo history. Two grids are
' owner-drawn cell by cell from their format objects (dgvLastShiftPlan_Format, dgvData_Format),
' and dgvData also gets a hand-drawn tooltip: mouse handlers store its text, colour, size and
' position in dgvData_Format, and dgvData_Paint draws it over the cells. Edits to agent shifts go
' through insertAgentShift, which rewrites one plan day, refreshes the affected displays and
' records an (old, new) pair in undoShifts for executeUndo and executeRedo. dataLoading is raised
' while insertAgentShift rewrites data, and the dgvData handlers return early while it is set.
' Menu toggles flip display flags and then redisplay currentlyShownShiftPlan or show and hide
' panels.
Partial Public Class frmShiftPlan
    Inherits System.Windows.Forms.Form


    '------------------------ popup - window
    '------------------------ popup - window

    Private Sub dgvLastShiftplan_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvLastShiftplan.CellPainting
        ' Paints each data cell of the preceding plan grid itself, taking colours, text and
        ' markers from dgvLastShiftPlan_Format. If anything throws, Handled stays False, so the
        ' grid falls back to its default painting for that cell.
        Try
            ' Header cells have index -1, so they leave through here with Handled unset and the
            ' grid paints them as usual.
            If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

            ' curCellBounds is shifted one pixel up and left so that the fill and border cover the
            ' grid line. newBounds is inset by two pixels and used to place the markers inside the
            ' border.
            Dim curCellBounds As New Rectangle(e.CellBounds.Left - 1, e.CellBounds.Top - 1, e.CellBounds.Width, e.CellBounds.Height)
            Dim newBounds As New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 2, e.CellBounds.Height - 2)

            e.Graphics.FillRectangle(New SolidBrush(dgvLastShiftPlan_Format.getCellBackColor(e.RowIndex, e.ColumnIndex)), curCellBounds)

            ' The TT and B markers are drawn at the same right-aligned spot, so when both flags
            ' are set the B is drawn over the TT.
            If dgvLastShiftPlan_Format.hasCellTTIndication(e.RowIndex, e.ColumnIndex) Then
                Dim f As New Font("Tahoma", 6, FontStyle.Bold)
                Dim text As String = "TT"
                Dim size As Size = Windows.Forms.TextRenderer.MeasureText(text, f)
                ' The marker's x is the right edge of newBounds minus the measured text width, and
                ' its y is vertically centred. For a 60x20 cell at (100,40), newBounds is 58 wide,
                ' so a marker 14 wide starts at x = 100 + 58 - 14 = 144.
                e.Graphics.DrawString("TT", f, Brushes.Blue, newBounds.X + newBounds.Width - size.Width, newBounds.Y + (newBounds.Height / 2) - (size.Height / 2))
            End If

            If dgvLastShiftPlan_Format.hasCellBureauIndication(e.RowIndex, e.ColumnIndex) Then
                Dim f As New Font("Tahoma", 6, FontStyle.Bold)
                Dim text As String = "B"
                Dim size As Size = Windows.Forms.TextRenderer.MeasureText(text, f)
                e.Graphics.DrawString("B", f, Brushes.Blue, newBounds.X + newBounds.Width - size.Width, newBounds.Y + (newBounds.Height / 2) - (size.Height / 2))
            End If

            Dim text2 As String = dgvLastShiftPlan_Format.getCellText(e.RowIndex, e.ColumnIndex)
            Dim size2 As Size = Windows.Forms.TextRenderer.MeasureText(text2, dgvShiftPlan.Font)
            ' Centres the text in the cell. For a cell at X = 100 that is 60 wide, with text 30
            ' wide, X = 100 + 30 - 15 = 115; the fractional results of the division are converted
            ' to Integer by the Point constructor.
            Dim location As New Point(e.CellBounds.X + (e.CellBounds.Width / 2) - (size2.Width / 2), e.CellBounds.Y + (e.CellBounds.Height / 2) - (size2.Height / 2))

            e.Graphics.DrawString(text2, dgvLastShiftplan.Font, New SolidBrush(dgvLastShiftPlan_Format.getCellForeColor(e.RowIndex, e.ColumnIndex)), location)
            e.Graphics.DrawRectangle(New Pen(dgvLastShiftplan.GridColor), curCellBounds)
            ' Setting Handled stops the grid from painting its default content over the custom
            ' drawing.
            e.Handled = True
        Catch ex As Exception
            myLog.NewError("handler sub: dgvLastShiftplan_CellPainting" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvLastShiftplan_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLastShiftplan.SelectionChanged
        Try
            ' Every selection is cleared as soon as it happens, so no highlighted cell ever shows
            ' in the preceding plan grid.
            dgvLastShiftplan.ClearSelection()
        Catch ex As Exception
            myLog.NewError("handler sub: dgvLastShiftplan_SelectionChanged" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvData_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvData.CellMouseClick
        Try
            ' Reacts only to a right click on the extra hours row; other rows and buttons do
            ' nothing.
            If e.Button = Windows.Forms.MouseButtons.Right And e.RowIndex = dgvData_Row_ExtraHours Then
                ' Looks up the dgvData column in dgvShiftPlanCol_agentIndex two positions further
                ' on to find the agent shown there.
                Dim agentIndex As Integer = dgvShiftPlanCol_agentIndex(e.ColumnIndex + 2)

                ' Agents may open only their own extra soldes; shift plan managers and master
                ' users may open any agent's.
                If loginIndex = agentIndex Or isShiftplanManager() Or isMasterUser Then
                    Dim agentAbbr As String = mysett.agents.agents(agentIndex).abbreviation
                    ' Filters the dialog to the month of the shown plan's validity start,
                    ' formatted as "MM.yyyy".
                    frmExtraSoldes.tryNewFilter(currentlyShownShiftPlan.validityStart.ToString("MM.yyyy"), agentIndex, 0)
                    frmExtraSoldes.ShowDialog()
                    ' The plan is redisplayed only when the dialog reports changes, which saves a
                    ' full redraw after a dialog closed without edits.
                    If frmExtraSoldes.didChanges Then
                        displayShiftPlan(currentlyShownShiftPlan)
                        dgvData.Refresh()
                    End If
                End If
            End If
        Catch ex As Exception
            myLog.NewError("handler sub: dgvData_CellMouseClick" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub btnHoursSelectRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHoursSelectRows.Click, mnuDisplaySelectRows.Click
        frmSelectColumns.ShowDialog()
    End Sub

    Private Sub dgvData_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvData.CellMouseEnter
        Try
            If dataLoading Then Exit Sub
            If e.RowIndex <> -1 Then
                ' The popup timer runs only over cells that have tooltip text, so empty cells
                ' never start it.
                dataPopupTimer.Enabled = Not dgvData_Format.getCellToolTipText(e.RowIndex, e.ColumnIndex) = ""
                ' The size is measured with Tahoma 10, the same font dgvData_Paint draws with, so
                ' the box drawn there fits the text.
                dgvData_Format.tooltipSize = Windows.Forms.TextRenderer.MeasureText(dgvData_Format.getCellToolTipText(e.RowIndex, e.ColumnIndex), New Font("Tahoma", 10))
            End If
        Catch ex As Exception
            myLog.NewError("dgvData_CellMouseEnter" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvData_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvData.CellMouseLeave
        Try
            If dataLoading Then Exit Sub
            ' Leaving a cell hides the tooltip and stops the timer, so a popup started over one
            ' cell cannot appear after the mouse has moved off it.
            dgvData_Format.tooltipVisible = False
            dataPopupTimer.Enabled = False
        Catch ex As Exception
            myLog.NewError("dgvData_CellMouseLeave" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvData_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvData.CellMouseMove
        Try
            If dataLoading Then Exit Sub
            If e.RowIndex <> -1 Then
                ' Text and back colour are refreshed on every move inside a cell, so dgvData_Paint
                ' shows the values of the cell under the mouse.
                dgvData_Format.tooltipBackColor = dgvData_Format.getCellToolTipBackColor(e.RowIndex, e.ColumnIndex)
                dgvData_Format.tooltipText = dgvData_Format.getCellToolTipText(e.RowIndex, e.ColumnIndex)
            End If
        Catch ex As Exception
            myLog.NewError("dgvData_CellMouseMove" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvData_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvData.MouseMove
        ' Places the tooltip 20 pixels right of the cursor, vertically centred on it. This handler
        ' has no dataLoading check, so it also runs while data loads.
        Dim tempX As Integer = e.X + 20
        Dim tempY As Integer = e.Y - CInt(dgvData_Format.tooltipSize.Height / 2)

        ' Flips the tooltip to the left of the cursor if it would pass the grid's right edge. With
        ' a grid 500 wide, a tooltip 120 wide and e.X = 400: 420 + 120 > 500, so tempX = 400 - 120
        ' - 20 = 260.
        If tempX + dgvData_Format.tooltipSize.Width > dgvData.Width Then tempX = e.X - dgvData_Format.tooltipSize.Width - 20
        If tempX < 0 Then tempX = 0
        ' Pulls the box up so it ends one pixel above the bottom edge, then clamps it to 0 so that
        ' the top takes priority when the tooltip is taller than the grid.
        If tempY + dgvData_Format.tooltipSize.Height > dgvData.Height Then tempY = dgvData.Height - dgvData_Format.tooltipSize.Height - 1
        If tempY < 0 Then tempY = 0

        dgvData_Format.tooltipPosition = New Point(tempX, tempY)
        ' Repaints the whole grid on each mouse move, so dgvData_Paint draws the tooltip at its
        ' new position.
        dgvData.Invalidate()
    End Sub

    Private Sub dgvData_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvData.MouseDown
        Try
            If dataLoading Then Exit Sub
            ' Stores the vertical position of the press in mouseHeightOnData for code that reads
            ' it later.
            mouseHeightOnData = e.Y
        Catch ex As Exception
            myLog.NewError("dgvData_MouseDown" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvData_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvData.CellPainting
        Try
            ' While data is loading, the handler exits without setting Handled, so the default
            ' painting is used.
            If dataLoading Then Exit Sub
            If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

            Dim curCellBounds As New Rectangle(e.CellBounds.Left - 1, e.CellBounds.Top - 1, e.CellBounds.Width, e.CellBounds.Height)
            Dim newBounds As New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 2, e.CellBounds.Height - 2)

            If dgvData_Format.isCellHidden(e.RowIndex, e.ColumnIndex) = False Then
                ' A cell counts as selected when it matches the first selected cell. If no cell is
                ' selected, SelectedCells(0) throws, the Catch logs it, and the cell gets the
                ' default painting.
                Dim selected As Boolean = dgvData.SelectedCells(0).ColumnIndex = e.ColumnIndex And dgvData.SelectedCells(0).RowIndex = e.RowIndex

                e.Graphics.FillRectangle(New SolidBrush(dgvData_Format.getCellBackColor(e.RowIndex, e.ColumnIndex)), curCellBounds)

                Dim size2 As Size = Windows.Forms.TextRenderer.MeasureText(dgvData_Format.getCellText(e.RowIndex, e.ColumnIndex), dgvData_Format.getCellTextFont(e.RowIndex, e.ColumnIndex))
                Dim location2 As New Point

                location2.Y = e.CellBounds.Y + (e.CellBounds.Height / 2) - (size2.Height / 2)

                ' Right alignment puts the text flush with the right edge, Left alignment one
                ' pixel in from the left, and Center alignment in the middle.
                Select Case dgvData_Format.getCellTextAlignment(e.RowIndex, e.ColumnIndex)
                    Case HorizontalAlignment.Right
                        location2.X = e.CellBounds.X + e.CellBounds.Width - size2.Width
                    Case HorizontalAlignment.Left
                        location2.X = e.CellBounds.X + 1
                    Case HorizontalAlignment.Center
                        location2.X = e.CellBounds.X + (e.CellBounds.Width / 2) - (size2.Width / 2)
                End Select

                ' Text wider than the cell starts at the cell's left edge, so its beginning stays
                ' visible and the overflow is cut off on the right.
                If size2.Width > e.CellBounds.Width Then
                    location2.X = e.CellBounds.X
                End If

                e.Graphics.DrawString(dgvData_Format.getCellText(e.RowIndex, e.ColumnIndex), dgvData_Format.getCellTextFont(e.RowIndex, e.ColumnIndex), New SolidBrush(dgvData_Format.getCellForeColor(e.RowIndex, e.ColumnIndex)), location2)

                If dgvData_Format.hasCellTTIndication(e.RowIndex, e.ColumnIndex) Then
                    Dim f As New Font("Tahoma", 6, FontStyle.Bold)
                    Dim text As String = "TT"
                    Dim size As Size = Windows.Forms.TextRenderer.MeasureText(text, f)
                    e.Graphics.DrawString("TT", f, Brushes.Blue, newBounds.X + newBounds.Width - size.Width, newBounds.Y + (newBounds.Height / 2) - (size.Height / 2))
                End If

                If dgvData_Format.hasCellBureauIndication(e.RowIndex, e.ColumnIndex) Then
                    Dim f As New Font("Tahoma", 6, FontStyle.Bold)
                    Dim text As String = "B"
                    Dim size As Size = Windows.Forms.TextRenderer.MeasureText(text, f)
                    e.Graphics.DrawString("B", f, Brushes.Blue, newBounds.X + newBounds.Width - size.Width, newBounds.Y + (newBounds.Height / 2) - (size.Height / 2))
                End If

                ' The selected cell gets a 3 pixel red frame inside newBounds, drawn before the
                ' normal grid border.
                If selected Then
                    e.Graphics.DrawRectangle(New Pen(Color.Red, 3), newBounds)
                End If

                e.Graphics.DrawRectangle(New Pen(dgvData.GridColor), curCellBounds)
            Else
                ' Hidden cells are only filled with hiddenFillColor: no text, markers or border.
                e.Graphics.FillRectangle(New SolidBrush(dgvData_Format.hiddenFillColor), curCellBounds)
            End If
            e.Handled = True
        Catch ex As Exception
            myLog.NewError("handler sub: dgvData_CellPainting" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvData_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgvData.Paint
        ' Paint runs after the cells are drawn, so the tooltip box appears on top of them.
        If dgvData_Format.tooltipVisible Then
            e.Graphics.FillRectangle(New SolidBrush(dgvData_Format.tooltipBackColor), dgvData_Format.tooltipPosition.X, dgvData_Format.tooltipPosition.Y, dgvData_Format.tooltipSize.Width, dgvData_Format.tooltipSize.Height)
            e.Graphics.DrawRectangle(New Pen(Color.Black), dgvData_Format.tooltipPosition.X, dgvData_Format.tooltipPosition.Y, dgvData_Format.tooltipSize.Width - 1, dgvData_Format.tooltipSize.Height - 1)
            e.Graphics.DrawString(dgvData_Format.tooltipText, New Font("Tahoma", 10), Brushes.Black, dgvData_Format.tooltipPosition.X, dgvData_Format.tooltipPosition.Y)
        End If
    End Sub

    Private Sub cbShowReal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShowReal.Click
        ' Each checkbox flips its own flag and then reapplies all three, so the other two row
        ' groups keep their state.
        showPrimes_real = Not showPrimes_real
        redoPrimesGrid(showPrimes_real, showPrimes_norm, showPrimes_delta)
    End Sub

    Private Sub cbShowNorm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShowNorm.Click
        showPrimes_norm = Not showPrimes_norm
        redoPrimesGrid(showPrimes_real, showPrimes_norm, showPrimes_delta)
    End Sub

    Private Sub cbShowDelta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShowDelta.Click
        showPrimes_delta = Not showPrimes_delta
        redoPrimesGrid(showPrimes_real, showPrimes_norm, showPrimes_delta)
    End Sub

    Sub redoPrimesGrid(ByVal showReal As Boolean, ByVal showNorm As Boolean, ByVal showDelta As Boolean)
        With dgvPrimes
            ' Works only on the 15-row layout: five groups of three rows, namely real, norm and
            ' delta. Any other row count leaves the grid unchanged.
            If .Rows.Count <> 15 Then Exit Sub
            For Each y As Integer In {0, 3, 6, 9, 12}
                .Rows(y).Visible = showReal
            Next

            For Each y As Integer In {1, 4, 7, 10, 13}
                .Rows(y).Visible = showNorm
            Next

            For Each y As Integer In {2, 5, 8, 11, 14}
                .Rows(y).Visible = showDelta
            Next

            ' Grid height is 3 pixels of padding plus the heights of the visible rows. With 15
            ' rows of 22 pixels, all rows visible gives 333; only the real rows gives 5 * 22 + 3 =
            ' 113.
            Dim tempheight As Integer = 3
            For z = 0 To .Rows.Count - 1
                If .Rows(z).Visible Then
                    tempheight += .Rows(z).Height
                End If
            Next
            .Height = tempheight

            ' The panel is resized so that it ends exactly at the grid's bottom edge.
            pnlPrimes.Height = dgvPrimes.Top + dgvPrimes.Height
        End With
    End Sub

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrimesReload.Click
        ' Both fields must parse as dates. The non-short-circuit And evaluates both checks, and a
        ' single message covers either failure.
        If IsDate(tbPrimePeriodStart.Text) And IsDate(tbPrimePeriodEnd.Text) Then
            Dim startDate As Date = CDate(tbPrimePeriodStart.Text)
            Dim endDate As Date = CDate(tbPrimePeriodEnd.Text)


            ' Equal start and end dates are accepted, giving a one-day period.
            If startDate <= endDate Then
                displayAgentPrimes(dgvPrimes, startDate, endDate, cbRounded.Checked)
            Else
                myMessage = New frmMessage("e", "Invalid date continuity", "The start dte has to be equal or before the end date.", Nothing)
            End If
        Else
            myMessage = New frmMessage("e", "Invalid date format", "One or more date formats as wrong", Nothing)
        End If
    End Sub

    Private Sub btnDateProblem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDateProblem.Click
        myMessage = New frmMessage("i", "Potential rounding errors", "Creating statisticy may cause rounding errors." & vbNewLine & "Impact on values: 0.01 - 1%.", Nothing)
    End Sub

    Private Sub btnShiftsReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftsReload.Click
        If IsDate(tbShiftsPeriodStart.Text) And IsDate(tbShiftsPeriodEnd.Text) Then
            Dim startDate As Date = CDate(tbShiftsPeriodStart.Text)
            Dim endDate As Date = CDate(tbShiftsPeriodEnd.Text)

            If startDate <= endDate Then
                ' The two checkboxes choose whether mal and standby shifts are added to the count.
                displayShiftCount(dgvShiftCounter, startDate, endDate, cbAddMal.Checked, cbAddStandby.Checked)
            Else
                myMessage = New frmMessage("e", "Invalid date continuity", "The start dte has to be equal or before the end date.", Nothing)
            End If
        Else
            myMessage = New frmMessage("e", "Invalid date format", "One or more date formats as wrong", Nothing)
        End If
    End Sub

    Private Sub tslChangeUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tslChangeUser.Click
        ' The current plan is closed before the user changes.
        closeShiftPlan()
        changeUser()
    End Sub



    '------------------------------------ undo
    ''' <summary>
    ''' Starts with an empty history, so both Undo and Redo are disabled.
    ''' </summary>
    Private Sub resetUndo()
        ' History is kept as consecutive pairs: the shifts before a change at an even index, and
        ' the shifts after it at the next index. undoCurrentIndex points just past the last
        ' applied pair.
        undoShifts = New List(Of List(Of clsAgentShift))
        undoCurrentIndex = 0

        setMenuItems()
    End Sub

    Private Sub setMenuItems()
        ' Undo needs at least one full pair before the index; Redo needs entries left after it.
        mnuUndoUndo.Enabled = undoCurrentIndex >= 2
        mnuUndoRedo.Enabled = undoShifts.Count > undoCurrentIndex
    End Sub

    Private Sub addToUndo(ByVal oldash As List(Of clsAgentShift), ByVal newash As List(Of clsAgentShift))
        ' Recording a new change discards any redo entries beyond the index. With 6 entries and
        ' index 2, the list is cut to 2, the new pair goes to 2 and 3, and the index becomes 4.
        While undoShifts.Count > undoCurrentIndex
            undoShifts.RemoveAt(undoShifts.Count - 1)
        End While
        undoShifts.Insert(undoCurrentIndex, oldash)
        undoShifts.Insert(undoCurrentIndex + 1, newash)
        undoCurrentIndex += 2
        setMenuItems()
    End Sub

    Private Sub executeUndo()
        If undoCurrentIndex < 2 Then Exit Sub
        undoCurrentIndex -= 2
        ' Undo swaps the roles of the pair, removing the new shifts and inserting the old ones.
        ' undoable is False so the step is not recorded again.
        insertAgentShift(undoShifts(undoCurrentIndex + 1), undoShifts(undoCurrentIndex), False)
        setMenuItems()
    End Sub

    Private Sub executeRedo()
        If undoCurrentIndex >= undoShifts.Count Then Exit Sub
        ' Redo reapplies the pair in its original old-to-new direction, then moves the index past
        ' it.
        insertAgentShift(undoShifts(undoCurrentIndex), undoShifts(undoCurrentIndex + 1), False)
        undoCurrentIndex += 2
        setMenuItems()
    End Sub

    Private Sub insertAgentShift(ByVal oldash As List(Of clsAgentShift), ByVal newash As List(Of clsAgentShift), Optional ByVal undoable As Boolean = True)
        ' When nothing differs, no data is changed. The single exception is a new list holding
        ' only one shift with office type "Fre" and shift type "-", where the old shifts' cell is
        ' redrawn.
        If areAgentShiftListsEqual(oldash, newash) Then
            If newash.Count = 1 AndAlso newash(0).officetype = "Fre" And newash(0).shifttype = "-" Then
                displayShiftPlan_agentshift(dgvShiftPlan, currentlyShownShiftPlan, oldash, "", True)
            End If
            Exit Sub
        End If

        '-- removing old shifts
        If oldash.Count > 0 Then
            ' A non-empty old list must share the new list's date and agent; otherwise the call
            ' returns without changing anything. newash(0) is read here and below, so the new list
            ' is expected to hold at least one shift.
            If oldash(0).shiftDate <> newash(0).shiftDate Then Exit Sub
            If oldash(0).agentAbbr <> newash(0).agentAbbr Then Exit Sub
        End If

        ' Raising dataLoading makes the dgvData cell and mouse handlers return early while the day
        ' is rewritten and redisplayed.
        dataLoading = True

        With currentlyShownShiftPlan.days
            '-- getting the shiftplan - day
            Dim dayBetweenIndex As Integer = -1 'is the offset between the shiftperiod-start day and the considered month (Operations.days(0)). - can also be = -1
            ' Finds the plan day whose validity equals the new shift date; if several match, the
            ' last one wins.
            For z = 0 To .days.Count - 1
                If .days(z).validity = newash(0).shiftDate Then dayBetweenIndex = z
            Next

            '-- deleting shifts
            If oldash.Count > 0 Then
                ' Removes every shift of this agent on that day, not only the entries in oldash,
                ' before the new list is added.
                .days(dayBetweenIndex).killAllShiftsForUser(newash(0).agentAbbr)
            End If

            '-- adding shifts
            .days(dayBetweenIndex).agentshifts.agentshifts.AddRange(newash)

            ' Meeting obligations and rewards are applied only to the first new shift, and only
            ' when a meeting exists on that day.
            Dim meetingsIndex As Integer = myMeetings.getMeetingIndex(.days(dayBetweenIndex).validity)
            If meetingsIndex <> -1 Then
                currentlyShownShiftPlan.setMeetingObligationsAndRewardsForAgentShift(meetingsIndex, newash(0))
            End If

            '-- displaying this agent for changed shift plan-day
            displayShiftPlan_agentshifts(dgvShiftPlan, currentlyShownShiftPlan, dayBetweenIndex, True)

            '-- display agent's solde
            displayShiftPlanAgentSoldes(currentlyShownShiftPlan, mysett.agents.getAgentIndex(newash(0).agentAbbr), False)

            displayRequirementComments(currentlyShownShiftPlan, dayBetweenIndex)
            changesNotSaved = True
            ' Only direct edits are recorded; undo and redo pass False so that replaying history
            ' does not add to it.
            If undoable Then
                addToUndo(oldash, newash)
            End If
        End With

        dataLoading = False
        ' Invalidate makes the shift plan grid repaint with the changed day.
        dgvShiftPlan.Invalidate()
    End Sub

    Private Sub mnuUndoUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndoUndo.Click
        executeUndo()
    End Sub

    Private Sub mnuUndoRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndoRedo.Click
        executeRedo()
    End Sub
    '----------------------------------------- undo


    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShiftplan_New.Click
        createNewShiftPlan()
    End Sub

    '----------------------------------------- display
    Private Sub mnuDisplayShifts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayShifts_All.Click, mnuDisplayShifts_Operational.Click, mnuDisplayShifts_RestHours.Click
        ' One handler serves all three menu items and picks the mode from the sender; any sender
        ' other than Operational or RestHours selects All.
        If sender Is mnuDisplayShifts_Operational Then
            displayModeShifts = displayMode_ShiftsEnum.displayMode_Operational
        ElseIf sender Is mnuDisplayShifts_RestHours Then
            displayModeShifts = displayMode_ShiftsEnum.displayMode_RestTime
        Else
            displayModeShifts = displayMode_ShiftsEnum.displayMode_All
        End If
        displayShiftPlan(currentlyShownShiftPlan)
    End Sub

    Private Sub mnuDisplayPreceding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayPreceding.Click
        ' The flag only takes effect when displayShiftPlan redraws.
        displayLastShiftPlan = Not displayLastShiftPlan
        ' displayShiftPlan only shows these, so they are hidden here first.
        lblNoPrecedingPlan.Visible = False
        dgvLastShiftplan.Visible = False
        displayShiftPlan(currentlyShownShiftPlan)
    End Sub

    Private Sub mnuDisplayHourInformtion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayHourInformtion.Click
        displayAgentHours = Not displayAgentHours
        ' The hours panel is shown only when someone is logged in (loginIndex is not -1) and the
        ' flag is on; the two toggles below follow the same rule.
        pnlData.Visible = Not (loginIndex = -1) And displayAgentHours
    End Sub

    Private Sub mnuShowAgentsPrimesInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowAgentsPrimesInformationToolStripMenuItem.Click
        displayPrimes = Not displayPrimes
        pnlPrimes.Visible = Not (loginIndex = -1) And displayPrimes
    End Sub

    Private Sub mnuShowShiftCounter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowShiftCounter.Click
        displayShiftCounter = Not displayShiftCounter
        pnlShiftCounter.Visible = Not (loginIndex = -1) And displayShiftCounter
    End Sub

    Private Sub btnShiftCounterSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftCounterSettings.Click
        frmShiftStatisticsSettings.ShowDialog()
    End Sub

    '----------------------------------------- lock / hide
    Private Sub mnuLocked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocked.Click
        ' Toggling the lock refreshes both menu displays and marks the plan unsaved, so the lock
        ' state is saved with the plan.
        currentlyShownShiftPlan.isLocked = Not currentlyShownShiftPlan.isLocked
        displayShiftPlanMenu(currentlyShownShiftPlan)
        doShiftPlanMenuDisplay()
        changesNotSaved = True
    End Sub

    Private Sub mnuVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisible.Click
        ' Hiding only refreshes displayShiftPlanMenu; unlike locking, it does not call
        ' doShiftPlanMenuDisplay.
        currentlyShownShiftPlan.isHidden = Not currentlyShownShiftPlan.isHidden
        displayShiftPlanMenu(currentlyShownShiftPlan)
        changesNotSaved = True
    End Sub

    '----------------------------------------- import, comments, tools
    Private Sub mnuImportSO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport_SO.Click
        ' Without a loaded plan there is nothing to import into, so a message is shown and the
        ' import stops.
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to import special occurrences")
            Exit Sub
        End If

        ' The lock check applies only to shift plan managers; other users reach the import even
        ' when the plan is locked.
        If isShiftplanManager() = True Then
            If currentlyShownShiftPlan.isLocked = True Then
                myMessage = New frmMessage("i", "Shiftplan locked", "This shiftplan is locked for editing. Please unlock before doing any changes.")
                Exit Sub
            End If
        End If

        ' Existing special occurrences are removed before the reimport, and the plan is then
        ' redrawn with the new set.
        killSpecialOccurrences(currentlyShownShiftPlan)
        reimportSpecialOccurrences(currentlyShownShiftPlan)
        displayShiftPlan(currentlyShownShiftPlan)
        changesNotSaved = True
    End Sub

    Private Sub mnuComments_Comments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComments_Comments.Click
        ' The selector receives the plan's comments and "", and its result replaces them. The plan
        ' is marked unsaved even if nothing was edited.
        Dim t As New clsCommentSelector(currentlyShownShiftPlan.comments, "")
        currentlyShownShiftPlan.comments = t.comments
        changesNotSaved = True
    End Sub

    Private Sub mnuTools_Conge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_Conge.Click
        frmWelcome.openCongePlan()
    End Sub

    Private Sub mnuTools_ExtraSolde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_ExtraSolde.Click
        frmExtraSoldes.ShowDialog()
        ' As with the extra hours row, the plan is redisplayed only when the dialog reports
        ' changes.
        If frmExtraSoldes.didChanges Then
            displayShiftPlan(currentlyShownShiftPlan)
        End If
    End Sub

    Private Sub mnuTools_WorkingWishes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_WorkingWishes.Click
        frmWorkingWishesMaster.ShowDialog()
    End Sub

    Private Sub MeetingManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeetingManagerToolStripMenuItem.Click
        frmMeetings.ShowDialog()
    End Sub

    Private Sub mnuTest_Test1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTest_Test1.Click
        frmAutoShiftPlan.ShowDialog()
    End Sub

    Private Sub mnuTest_Test2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTest_Test2.Click
        frmWeekendPlanner.ShowDialog()
    End Sub

End Class
