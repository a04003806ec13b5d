''' <summary>
''' Lets users list, filter, add, change and delete extra solde entries, and save them. Edits go
''' into shown_ExtraSoldesList and become myExtraSoldes only on save; changesNotSaved tracks pending
''' edits, and closing the form offers to save them. displayExtraSoldesList rebuilds the grid from
''' the list and the filter fields (agent, date range, decision, login rights). It also fills
''' displayedExtraSolde, which maps each grid row to its list index for clicks, deletes and the
''' Excel export. The dataLoading flag keeps combobox handlers from reacting while the code itself
''' sets controls. Amounts are stored scaled: hours times 60 and days times 8.
''' </summary>
Public Class frmExtraSoldes

    ''' <summary>
    ''' True while the code fills the grid or detail controls, so the agent combobox handlers skip
    ''' their own work.
    ''' </summary>
    Private dataLoading As Boolean
    ''' <summary>
    ''' The list being viewed and edited; it only becomes myExtraSoldes when saveChanges runs.
    ''' </summary>
    Private shown_ExtraSoldesList As clsExtraSoldeList
    ''' <summary>
    ''' Index into shown_ExtraSoldesList of the entry in the detail fields, or -1 after clearFields
    ''' when none is selected.
    ''' </summary>
    Private shown_ExtraSoldeIndex As Integer
    ''' <summary>
    ''' Grid row to list index map, built in list order by displayExtraSoldesList, so its values are
    ''' ascending; for example [0, 2, 5] means row 1 shows list entry 2.
    ''' </summary>
    Private displayedExtraSolde As List(Of Integer)

    ''' <summary>
    ''' Toggled by btnFilterExtend_Click to switch the filter panel between its wide and narrow
    ''' width.
    ''' </summary>
    Private filterExtended As Boolean


    '   *** new filter definition element ***

    Public Property didChanges As Boolean
    ''' <summary>
    ''' Date filter text applied on load when filterReset was called first.
    ''' </summary>
    Public Property inFilter As String
    Public Property filter As String

    ''' <summary>
    ''' Inclusive date range for the grid, set by setDateFilter; _filterEnd is the last tick of its
    ''' day.
    ''' </summary>
    Private _filterStart As Date
    Private _filterEnd As Date
    ''' <summary>
    ''' Agent filter as an index into mysett.agents.agents; -1 shows every agent.
    ''' </summary>
    Private _filterUserIndex As Integer
    ''' <summary>
    ''' Decision filter: 0 all, 1 pending, 2 accepted, 3 declined, as tested in
    ''' displayExtraSoldesList.
    ''' </summary>
    Private _filterDecisionIndex As Integer
    ''' <summary>
    ''' Set by filterReset so the next Load applies inFilter once and then clears the flag.
    ''' </summary>
    Private _filterReset As Boolean


    ' handles changes (for "save?" handling when closing)
    Private changesNotSaved As Boolean
    ''' <summary>
    ''' Called with no argument after each edit, and with False after a save, so the Save All button
    ''' is enabled only while edits are pending.
    ''' </summary>
    Private Sub madeChanges(Optional notSaved As Boolean = True)
        changesNotSaved = notSaved
        btnSaveAll.Enabled = changesNotSaved
    End Sub
    ''' <summary>
    ''' Runs on form closing; answering anything but "Yes" drops the edits, and the close goes ahead
    ''' either way.
    ''' </summary>
    Private Sub changesSavedCheck()
        If changesNotSaved Then
            myMessage = New frmMessage("i", "Unsaved changes found", "You made changes that were not saved yet." & vbCrLf & vbCrLf & "Do you want to save them now?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                saveChanges()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a new clsExtraSoldeList from the edited list and stores it in myExtraSoldes before
    ''' writing it to file. It then refreshes the pending display, clears the unsaved flag and sets
    ''' didChanges for code that reads this form afterwards.
    ''' </summary>
    Private Sub saveChanges()
        myExtraSoldes = New clsExtraSoldeList(shown_ExtraSoldesList)
        showSaveMessage(myExtraSoldes.saveToFile(""))
        displayPendingExtraSoldes()
        madeChanges(False)
        didChanges = True
    End Sub

    ''' <summary>
    ''' Keeps both unit labels in step with the type: index 0 is hours and index 1 is days, the same
    ''' mapping getExtraSoldeFromForm uses for the stored type.
    ''' </summary>
    Private Sub cbExtraSoldeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbExtraSoldeType.SelectedIndexChanged
        Select Case cbExtraSoldeType.SelectedIndex
            Case 0
                lblExtrsSoldeUnit.Text = "hours"
                lblExtrsSoldeHodUnit.Text = "hours"
            Case 1
                lblExtrsSoldeUnit.Text = "days"
                lblExtrsSoldeHodUnit.Text = "days"
        End Select
    End Sub

    ''' <summary>
    ''' Builds a new clsExtraSolde from the detail controls. Pass updateDate True for a new entry,
    ''' which stamps the current time. Otherwise the entry date of the selected entry is copied, so
    ''' editing keeps its original entry date.
    ''' </summary>
    Private Function getExtraSoldeFromForm(Optional updateDate As Boolean = False) As clsExtraSolde
        Dim myExtraSolde As New clsExtraSolde
        With myExtraSolde
            .xDate = datExtraSolde.Value
            If updateDate Then
                .entryDate = Date.Now
            Else
                ' With no entry selected and no new stamp, entryDate keeps the clsExtraSolde
                ' default.
                If shown_ExtraSoldeIndex <> -1 Then
                    .entryDate = shown_ExtraSoldesList.extraSolde(shown_ExtraSoldeIndex).entryDate
                End If
            End If
            ' The agent combobox lists agents in the same order as mysett.agents.agents, so its
            ' index picks the agent directly.
            .agent = mysett.agents.agents(cbExtraSoldeAgent.SelectedIndex).abbreviation
            .showInProject = cbExtraSoldeShowInProject.Checked
            Select Case cbExtraSoldeType.SelectedIndex
                Case 0
                    .extraType = clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS
                    ' Hours are stored as minutes, for example 1.5 hours gives 90. An empty HoD
                    ' amount takes the agent amount.
                    .amount = CSng(tbExtraSoldeAmount.Text) * 60
                    If tbExtraSoldeHodAmount.Text = "" Then
                        .hodAmount = .amount
                    Else
                        .hodAmount = CSng(tbExtraSoldeHodAmount.Text) * 60
                    End If
                Case 1
                    .extraType = clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C
                    ' Days are stored multiplied by 8, for example 2 days gives 16, and the grid
                    ' and detail view divide by 8 again.
                    .amount = CSng(tbExtraSoldeAmount.Text) * 8
                    If tbExtraSoldeHodAmount.Text = "" Then
                        .hodAmount = .amount
                    Else
                        .hodAmount = CSng(tbExtraSoldeHodAmount.Text) * 8
                    End If
            End Select
            ' Each prime is converted with CInt and scaled by 60 like hours; an empty box leaves
            ' that prime at the value a new clsExtraSolde has.
            If tb1TDI.Text <> "" Then .prime_1TDI = CInt(tb1TDI.Text) * 60
            If tb1TFE.Text <> "" Then .prime_1TFE = CInt(tb1TFE.Text) * 60
            If tb1TNU.Text <> "" Then .prime_1TNU = CInt(tb1TNU.Text) * 60
            If tb1TSA.Text <> "" Then .prime_1TSA = CInt(tb1TSA.Text) * 60
            .agentComment = tbExtraSoldeAgentComment.Text
            ' Only extra solde managers can set a decision here. Decision index 0, 1 and 2 map to
            ' pending, accepted and declined, the same order displayExtraSoldeDetail uses when it
            ' sets the index back from hodApproval.
            If isExtraSoldeManager() Then
                Select Case cbExtraSoldeDecision.SelectedIndex
                    Case 0
                        .hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending
                    Case 1
                        .hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted
                    Case 2
                        .hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Declined
                End Select
            Else
                .hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending    ' no clever guy can override this :-) in shiftplan
            End If
            .hodComment = tbExtraSoldeHoDComment.Text
        End With

        Return myExtraSolde
    End Function

    ''' <summary>
    ''' Adds a new entry to the shown list, not to the saved one, so the addition is kept only when
    ''' the user saves.
    ''' </summary>
    Private Sub btnExtraSoldeAdd_Click(sender As Object, e As EventArgs) Handles btnExtraSoldeAdd.Click
        ' test if user is logged in
        If loginIndex = -1 Then
            myMessage = New frmMessage("i", "Login required", "Please login to add an extra solde.")
            Return
        End If
        ' test if entries are correct
        If areExtraSoldeEntriesOK() Then
            ' accept entry
            Dim acceptEntry = True
            ' Passes True so the new entry gets the current time as its entry date.
            Dim myNewExtraSolde = getExtraSoldeFromForm(True)
            If Not isMasterUser Then
                ' once added with manually editing the file, ppl with access to change the parameter.xml in the install folder
                ' could bypass HoD approval
                ' to avoid this soft hack, do a check if the user is external manager and if yes, set hodApproval anyway to pending
                ' note for below questions - it is ok, if somebody plays with this - program has no other function and the amounts
                ' are always on negative side
                myNewExtraSolde.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending
            End If
            ' Only master users can reach this point with an accepted entry, because for everyone
            ' else the line above resets the approval to pending.
            If myNewExtraSolde.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted Then
                ' you are personal responsible for what you enter here if you do not follow the proper way of doing extra soldes!
                myMessage = New frmMessage("q", "Really?", "Do you really want to insert the extra solde right away as approved?", {"Yes", "No"})
                If myMessage.answer = "No" Then
                    acceptEntry = False
                End If
            End If
            If acceptEntry Then
                ' Appending keeps displayedExtraSolde ascending. Redisplaying rebuilds the grid
                ' and clears the form through clearFields.
                shown_ExtraSoldesList.extraSolde.Add(myNewExtraSolde)
                displayExtraSoldesList(shown_ExtraSoldesList)
                madeChanges()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handler of btnExtraSoldeChange. Users who are neither master user nor extra solde manager
    ''' may change only their own entries that are still pending; either role skips both checks.
    ''' </summary>
    Private Sub btnExtraSoldeChangeData(sender As Object, e As EventArgs) Handles btnExtraSoldeChange.Click
        ' isMasterUse (with "Shift", personal approval)
        ' isExtraSoldeApprover ("Shift", personal approval), i.e. Ashramanager, Meditation Coordinator
        If Not isMasterUser And Not isExtraSoldeManager() And shown_ExtraSoldesList.extraSolde(shown_ExtraSoldeIndex).hodApproval <> clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending Then
            ' extraSoldeManager, but has to veryfie if it is allowed - i.e. entry by the extra solde manager is allowed (with extra solde manager account)
            myMessage = New frmMessage("e", "Extra solde not pending", "You can only modify or delete extra soldes that are pending")
            Return
        End If
        ' This test reads the logged-in agent through loginIndex, so it expects a user to be
        ' logged in.
        If Not isMasterUser And Not isExtraSoldeManager() And shown_ExtraSoldesList.extraSolde(shown_ExtraSoldeIndex).agent <> mysett.agents.agents(loginIndex).abbreviation Then
            ' an "Shift" approved external user can only change his own extra soldes, not anyone elses (note -- this still serves for external approver to approve their own extra soldes - the access via the master account is still logged)
            myMessage = New frmMessage("e", "Extra solde change impossible", "You can only change or delete your own extra soldes")
            Return
        End If
        changeData()
    End Sub
    ''' <summary>
    ''' Handler of btnExtraSoldeUpdate. Here even an extra solde manager may change only pending
    ''' entries, and only a master user may change decided ones. Managers may change other agents'
    ''' pending entries, while other users may change only their own.
    ''' </summary>
    Private Sub btnExtraSoldeUpdateData(sender As Object, e As EventArgs) Handles btnExtraSoldeUpdate.Click
        If shown_ExtraSoldeIndex = -1 Then Return
        ' isMasterUse (with "Shift", personal approval)
        ' isExtraSoldeApprover ("Shift", personal approval), i.e. Ashramanager, Meditation Coordinator
        If Not isMasterUser And shown_ExtraSoldesList.extraSolde(shown_ExtraSoldeIndex).hodApproval <> clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending Then
            myMessage = New frmMessage("e", "Extra solde not pending", "You can only modify or delete extra soldes that are pending")
            Return
        End If
        If Not isMasterUser AndAlso Not isExtraSoldeManager() AndAlso Not isOwnExtraSolde(shown_ExtraSoldeIndex) Then
            myMessage = New frmMessage("e", "Extra solde change impossible", "You can only change or delete your own extra soldes")
            Return
        End If
        changeData()
    End Sub
    ''' <summary>
    ''' Compares the entry's agent with the logged-in agent; returns False when nobody is logged in,
    ''' so the caller refuses the change.
    ''' </summary>
    Private Function isOwnExtraSolde(extraSoldeIndex As Integer) As Boolean
        If loginIndex = -1 Then Return False
        Return shown_ExtraSoldesList.extraSolde(extraSoldeIndex).agent = mysett.agents.agents(loginIndex).abbreviation
    End Function
    ''' <summary>
    ''' Shared final step of both change handlers. It validates the form and replaces the selected
    ''' entry in place, so the list order and the grid-to-list map stay valid. The redisplay then
    ''' clears the form and the selection.
    ''' </summary>
    Private Sub changeData()
        If areExtraSoldeEntriesOK() Then
            Dim newExtraSolde As clsExtraSolde = getExtraSoldeFromForm()
            shown_ExtraSoldesList.extraSolde(shown_ExtraSoldeIndex) = newExtraSolde
            displayExtraSoldesList(shown_ExtraSoldesList)
            madeChanges()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected entry with the same rules as the update handler: non-master users only
    ''' pending entries, and ordinary users only their own.
    ''' </summary>
    Private Sub btnExtraSoldeDelete_Click(sender As Object, e As EventArgs) Handles btnExtraSoldeDelete.Click
        If Not isMasterUser And shown_ExtraSoldesList.extraSolde(shown_ExtraSoldeIndex).hodApproval <> clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending Then
            myMessage = New frmMessage("e", "Extra solde not pending", "You can only modify or delete extra soldes that are pending")
            Return
        End If
        If Not isMasterUser AndAlso Not isExtraSoldeManager() AndAlso Not isOwnExtraSolde(shown_ExtraSoldeIndex) Then
            myMessage = New frmMessage("e", "Extra solde change impossible", "You can only change or delete your own extra soldes")
            Return
        End If
        ' After RemoveAt every later list entry moves down by one, so the grid map has to be
        ' corrected below without a full redisplay.
        shown_ExtraSoldesList.extraSolde.RemoveAt(shown_ExtraSoldeIndex)
        ' Example: map [0, 2, 5] and deleting entry 2 finds row 1. Removing it gives [0, 5], and
        ' decrementing from row 1 on gives [0, 4]. Only the rows from rowIndex onward need the
        ' decrement because the map is ascending.
        Dim rowIndex As Integer = getExtraSoldeRow(shown_ExtraSoldeIndex)
        If rowIndex > -1 Then
            ' keep the row-to-item mapping in step with the shortened list
            displayedExtraSolde.RemoveAt(rowIndex)
            For i As Integer = rowIndex To displayedExtraSolde.Count - 1
                displayedExtraSolde(i) -= 1
            Next
            dgvExtraSoldes.Rows.RemoveAt(rowIndex)
            madeChanges()
        End If
    End Sub
    Private Sub btnExtrsSoldeClear_Click(sender As Object, e As EventArgs) Handles btnExtraSoldeClear.Click
        clearFields()
    End Sub
    ''' <summary>
    ''' Resets the detail form to a blank new entry and clears the selection. The final state has no
    ''' selected entry and the change and delete buttons disabled. The agent follows the filter
    ''' agent so the next new entry defaults to the filtered agent.
    ''' </summary>
    Private Sub clearFields()
        datExtraSolde.Value = Date.Now
        cbExtraSoldeAgent.SelectedIndex = cbExtraSoldeFilterAgent.SelectedIndex
        cbExtraSoldeType.SelectedIndex = 0
        tbExtraSoldeAmount.Text = "0"
        tbExtraSoldeAgentComment.Text = ""
        cbExtraSoldeDecision.SelectedIndex = 0
        tbExtraSoldeHoDComment.Text = ""
        ' Cleared after the amount because setting the amount text copies it into the HoD amount
        ' box through tbExtraSoldeAmount_TextChanged.
        tbExtraSoldeHodAmount.Text = ""
        tb1TDI.Text = ""
        tb1TFE.Text = ""
        tb1TNU.Text = ""
        tb1TSA.Text = ""
        btnExtraSoldeDelete.Enabled = True
        btnExtraSoldeChange.Enabled = True
        shown_ExtraSoldeIndex = -1
        dgvExtraSoldes.ClearSelection()
        btnExtraSoldeChange.Enabled = False
        btnExtraSoldeDelete.Enabled = False

    End Sub
    Private Sub btnToday_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub btnSaveAll_Click(sender As Object, e As EventArgs) Handles btnSaveAll.Click
        saveChanges()
    End Sub

    ''' <summary>
    ''' Shows the filter formats that setDateFilter understands; other text is only logged and
    ''' leaves the old date range active.
    ''' </summary>
    Private Sub btnFilterHelp_Click(sender As Object, e As EventArgs) Handles btnFilterHelp.Click
        Dim helpText As String = ""
        helpText = _
                "yyyy, Ex: 2017 - only the year 2017" & vbCrLf & _
                "MM.yyyy, Ex: 04.2018 - only april 2018" & vbCrLf & _
                "dd.MM.yyyy, Ex: 12.12.2016 - only 12th december 2016" & vbCrLf & _
                "dd.MM.yyyy - dd.MM.yyyy, Ex: 23.05.2016 - 31.01.2019 -  only between the given period" & vbCrLf
        myMessage = New frmMessage("i", "Filter possibilities", helpText)

    End Sub
    ''' <summary>
    ''' Applies the filter text, agent and decision from the filter controls and rebuilds the grid.
    ''' </summary>
    Private Sub btnFilterOK_Click(sender As Object, e As EventArgs) Handles btnFilterOK.Click
        tryNewFilter(tbFilter.Text, cbExtraSoldeFilterAgent.SelectedIndex, cbExtraSoldeFilterDecision.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Checks the form before add or change and shows the first problem found; returns False so the
    ''' caller stores nothing.
    ''' </summary>
    Private Function areExtraSoldeEntriesOK() As Boolean
        ' agent must be selected
        If cbExtraSoldeAgent.SelectedIndex = -1 Then
            myMessage = New frmMessage("e", "Data entry error", "No agent selected!")
            Return False
        End If
        ' agent must have commented
        If Trim(tbExtraSoldeAgentComment.Text) = "" Then
            myMessage = New frmMessage("e", "Data entry error", "An extra solde needs a comment from the agent")
            Return False
        End If
        ' extra solde cannot be zero
        If Trim(tbExtraSoldeAmount.Text) = "" OrElse CSng(tbExtraSoldeAmount.Text) = 0 Then
            myMessage = New frmMessage("e", "Data entry error", "An extra solde cannot be zero")
            Return False
        End If
        ' extra solde must not be entered too late - except with administrative account, only possible until the 3. of the fOllOwing month.
        Dim difMonth As Long
        Dim lastOk As Boolean = False
        ' DateDiff counts calendar month boundaries, not elapsed time. An entry on 28 Jan checked
        ' on 4 Feb gives 1, and because the day is 4, after the 3rd, it is too late. Checked on 3
        ' Feb it is still accepted. A November entry checked in January gives 2, which is always
        ' too late. Future dates give a negative count and pass.
        difMonth = DateDiff(DateInterval.Month, datExtraSolde.Value, Date.Now)
        If difMonth > 1 Then
            lastOk = True
            ' more than 1 month ago
        ElseIf difMonth = 1 Then
            'on the 3rd day
            lastOk = Date.Now.Day > 3
        End If
        ' Extra solde managers and master users may enter late entries.
        If lastOk And Not (isExtraSoldeManager Or isMasterUser) Then
            myMessage = New frmMessage("e", "Extra solde entry too late", "Extra soldes for the last month are only possible until the" & vbCrLf & _
                                       "3rd of the following month. Please send an email to Jordan on how to proceed.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes one entry into the grid row rowIndex, or into a new row when rowIndex is -1 or past
    ''' the last row. Cells 0-11 are date, entry date, agent, amount, four primes, agent comment,
    ''' decision, HoD amount and HoD comment. Returns False after logging any exception.
    ''' </summary>
    Public Function addExtraSoldeInList(ByRef myExtraSolde As clsExtraSolde, ByRef dgv As DataGridView, Optional rowIndex As Integer = -1) As Boolean
        Try
            Dim backColor As Color = Color.White
            Dim agentIndex As Integer
            Dim newRow As Integer
            dataLoading = True
            With dgv
                If rowIndex = -1 Then
                    ' new row
                    newRow = .Rows.Add()
                Else
                    If rowIndex > dgv.Rows.Count - 1 Then
                        newRow = .Rows.Add()
                    Else
                        newRow = rowIndex
                    End If
                End If
                With .Rows(newRow)
                    .Height = 20
                    .Cells(0).Value = myExtraSolde.xDate.ToString("dd.MM.yyyy")
                    ' An entry date of 1 Jan 1900 is shown as "n/a".
                    If myExtraSolde.entryDate = New Date(1900, 1, 1) Then
                        ' old entry; date
                        .Cells(1).Value = "n/a"
                    Else
                        .Cells(1).Value = myExtraSolde.entryDate.ToString("dd.MM.yyyy")
                    End If
                    ' cell 2 = agent
                    agentIndex = getAgentIndex(mysett.agents, myExtraSolde.agent)
                    ' getAgentIndex returns -1 when the abbreviation is not among the configured
                    ' agents; the row then shows "???" instead of a name.
                    If agentIndex = -1 Then
                        ' concerned agent not found in agent definitions
                        .Cells(2).Value = "???"
                    Else
                        ' it should usually be found, so most times this should be the case
                        .Cells(2).Value = mysett.agents.agents(agentIndex).getFullName
                    End If
                    ' cell 3 = amount (hours or days)
                    Select Case myExtraSolde.extraType
                        Case clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS
                            ' Undoes the storage scaling, for example 90 shows as "1.5h" and 16
                            ' days-units as "2d". A HoD amount of -9999 leaves cell 10 blank.
                            .Cells(3).Value = (myExtraSolde.amount / 60) & "h"
                            If myExtraSolde.hodAmount <> -9999 Then .Cells(10).Value = (myExtraSolde.hodAmount / 60) & "h"
                        Case clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C
                            .Cells(3).Value = (myExtraSolde.amount / 8) & "d"
                            If myExtraSolde.hodAmount <> -9999 Then .Cells(10).Value = (myExtraSolde.hodAmount / 8) & "d"
                    End Select
                    ' prime
                    If myExtraSolde.prime_1TDI <> 0 Then .Cells(4).Value = (myExtraSolde.prime_1TDI / 60) & "h"
                    If myExtraSolde.prime_1TFE <> 0 Then .Cells(5).Value = (myExtraSolde.prime_1TFE / 60) & "h"
                    If myExtraSolde.prime_1TNU <> 0 Then .Cells(6).Value = (myExtraSolde.prime_1TNU / 60) & "h"
                    If myExtraSolde.prime_1TSA <> 0 Then .Cells(7).Value = (myExtraSolde.prime_1TSA / 60) & "h"

                    .Cells(8).Value = myExtraSolde.agentComment
                    ' The row color comes from the legend labels, so changing a legend color in
                    ' the designer recolors rows of that decision.
                    Select Case myExtraSolde.hodApproval
                        Case clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending
                            .Cells(9).Value = "pending"
                            backColor = lblPending.BackColor
                        Case clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted
                            .Cells(9).Value = "accepted"
                            backColor = lblAccepted.BackColor
                        Case clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Declined
                            .Cells(9).Value = "declined"
                            backColor = lblDeclined.BackColor
                    End Select
                    .Cells(11).Value = myExtraSolde.hodComment

                    'finally color code the row
                    For col As Integer = 0 To .Cells.Count - 1
                        .Cells(col).Style.BackColor = backColor
                    Next
                End With
            End With
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayExtraSoldesList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the whole grid from myExtraSoldes and makes it the shown list. An entry is shown
    ''' only when the login rights, the agent, date and decision filters all pass.
    ''' displayedExtraSolde is rebuilt alongside in list order. The form is cleared afterwards, so
    ''' any selection is lost.
    ''' </summary>
    Public Function displayExtraSoldesList(ByRef myExtraSoldes As clsExtraSoldeList) As Boolean
        Try
            dataLoading = True
            shown_ExtraSoldesList = myExtraSoldes
            With dgvExtraSoldes
                .Rows.Clear()
                Dim userOK As Boolean
                Dim dayInPeriodOK As Boolean
                Dim hodApprovalOK As Boolean
                Dim displayAllowedOK As Boolean
                displayedExtraSolde = New List(Of Integer)
                For SoldeIndex As Integer = 0 To myExtraSoldes.extraSolde.Count - 1
                    ' check if user filter applies
                    With myExtraSoldes.extraSolde.Item(SoldeIndex)
                        If _filterUserIndex <> -1 AndAlso .agent <> mysett.agents.agents(_filterUserIndex).abbreviation Then
                            userOK = False
                        Else
                            userOK = True
                        End If
                        ' check if time filter applies
                        dayInPeriodOK = isdayInPeriod(.xDate, _filterStart, _filterEnd)
                        ' check if hodApproval filter applies
                        hodApprovalOK = False
                        ' Nothing is shown when nobody is logged in; otherwise a user sees their
                        ' own entries, and managers and master users see everyone's.
                        displayAllowedOK = If(loginIndex = -1, False, (.agent = mysett.agents.agents(loginIndex).abbreviation) Or isExtraSoldeManager() Or isMasterUser)
                        Select Case _filterDecisionIndex
                            Case 0 ' all
                                hodApprovalOK = True
                            Case 1 ' pending
                                hodApprovalOK = (.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending)
                            Case 2 ' accepted
                                hodApprovalOK = (.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Accepted)
                            Case 3 ' decline
                                hodApprovalOK = .hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Declined
                        End Select

                        ' add extra solde to list if it is authorized and if filters apply
                        If displayAllowedOK And userOK And dayInPeriodOK And hodApprovalOK Then
                            ' The row is added before its index is recorded, which is why the
                            ' SelectionChanged handler checks the map length before reading it.
                            addExtraSoldeInList(myExtraSoldes.extraSolde.Item(SoldeIndex), dgvExtraSoldes)
                            displayedExtraSolde.Add(SoldeIndex)

                        End If
                    End With
                Next
                ' Scrolls to the last row, the newest entry in list order.
                If .RowCount > 0 Then
                    .FirstDisplayedScrollingRowIndex = .RowCount - 1
                End If
            End With
            dataLoading = False
            ' Also resets shown_ExtraSoldeIndex to -1, so the change and delete handlers see no
            ' selected entry.
            clearFields()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayExtraSoldesList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the detail form from the entry at extraSoldeIndex in the shown list and sets the
    ''' button states for it. Returns False for -1, and False after logging any exception.
    ''' </summary>
    Public Function displayExtraSoldeDetail(extraSoldeIndex As Integer) As Boolean
        Try
            If extraSoldeIndex = -1 Then
                Return False
            End If
            dataLoading = True
            With shown_ExtraSoldesList.extraSolde(extraSoldeIndex)
                datExtraSolde.Value = .xDate
                ' dataLoading is True here, so the agent combobox handler does not reset the Add
                ' button; that is set explicitly at the end.
                cbExtraSoldeAgent.SelectedIndex = getAgentIndex(mysett.agents, .agent)
                ' The type combobox index is the stored extraType minus one.
                cbExtraSoldeType.SelectedIndex = .extraType - 1
                Select Case .extraType
                    Case clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS
                        ' Setting the amount copies it into the HoD amount box through
                        ' TextChanged. That box must therefore be set after this step, or the copy
                        ' would overwrite it.
                        tbExtraSoldeAmount.Text = .amount / 60
                    Case clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C
                        tbExtraSoldeAmount.Text = .amount / 8
                End Select
                ' Unlike the grid, zero primes show as "0" here.
                tb1TDI.Text = .prime_1TDI / 60
                tb1TFE.Text = .prime_1TFE / 60
                tb1TNU.Text = .prime_1TNU / 60
                tb1TSA.Text = .prime_1TSA / 60
                tbExtraSoldeAgentComment.Text = .agentComment
                cbExtraSoldeShowInProject.Checked = .showInProject
                ' The stored hodApproval value is used directly as the decision combobox index, 0
                ' pending, 1 accepted, 2 declined.
                cbExtraSoldeDecision.SelectedIndex = .hodApproval
                tbExtraSoldeHoDComment.Text = .hodComment
                ' The HoD amount is shown only for decided entries that hold a real value; pending
                ' entries and the -9999 marker show an empty box.
                If .hodApproval <> clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending Then
                    If .hodAmount <> -9999 Then
                        Select Case .extraType
                            Case clsExtraSolde.clsExtraSoldeType.extraSoldeType_HOURS
                                tbExtraSoldeHodAmount.Text = .hodAmount / 60
                            Case clsExtraSolde.clsExtraSoldeType.extraSoldeType_DAYS_C
                                tbExtraSoldeHodAmount.Text = .hodAmount / 8
                        End Select
                    Else
                        tbExtraSoldeHodAmount.Text = ""
                    End If
                Else
                    ' do not show original amount, since it can be adjusted
                    tbExtraSoldeHodAmount.Text = ""
                End If
                ' These states only guide the user; the click handlers repeat their own pending
                ' and ownership checks.
                btnExtraSoldeAdd.Enabled = (cbExtraSoldeAgent.SelectedIndex = loginIndex) Or (.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending) Or isExtraSoldeManager() Or isMasterUser
                btnExtraSoldeDelete.Enabled = (.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending) Or isExtraSoldeManager() Or isMasterUser
                btnExtraSoldeChange.Enabled = (.hodApproval = clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending) _
                            Or (isExtraSoldeManager()) Or isMasterUser
            End With
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayExtraSoldeDetail" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Translates the clicked grid row into a list index through displayedExtraSolde, because
    ''' filtered rows and list positions differ.
    ''' </summary>
    Private Sub dgvExtraSoldes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExtraSoldes.CellClick
        If e.RowIndex > -1 Then
            shown_ExtraSoldeIndex = displayedExtraSolde(e.RowIndex)
            displayExtraSoldeDetail(shown_ExtraSoldeIndex)
        End If
    End Sub

    ''' <summary>
    ''' Linear search of the map for the row showing a list index; returns -1 when the entry is
    ''' filtered out of the grid.
    ''' </summary>
    Private Function getExtraSoldeRow(extrasoldeIndex As Integer) As Integer
        For i As Integer = 0 To displayedExtraSolde.Count - 1
            If displayedExtraSolde(i) = extrasoldeIndex Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Also fires while the grid is cleared or filled. The length check skips rows whose list index
    ''' is not yet recorded, and exceptions are only logged.
    ''' </summary>
    Private Sub dgvExtraSoldes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvExtraSoldes.SelectionChanged
        Try
            If dgvExtraSoldes.SelectedCells.Count > 0 AndAlso dgvExtraSoldes.SelectedCells.Item(0).RowIndex <> -1 AndAlso displayedExtraSolde.Count > dgvExtraSoldes.SelectedCells.Item(0).RowIndex Then
                shown_ExtraSoldeIndex = displayedExtraSolde(dgvExtraSoldes.SelectedCells.Item(0).RowIndex)
                displayExtraSoldeDetail(shown_ExtraSoldeIndex)
            End If
        Catch ex As Exception
            MyLog.NewError("Function: dgvExtraSoldes_SelectionChanged" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub tslChangeUser_Click(sender As Object, e As EventArgs) Handles tslChangeUser.Click
        changeUser()
    End Sub

    Private Sub frmExtraSoldes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' check if some changes were made - save them if the user wants?
        changesSavedCheck()
    End Sub

    ''' <summary>
    ''' An outside caller calls filterReset before showing the form to apply inFilter once, with
    ''' every agent and every decision.
    ''' </summary>
    Private Sub frmExtraSoldes_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' make initial filter
        If _filterReset Then
            tryNewFilter(inFilter, -1, 0)
            _filterReset = False
        End If
        ' Starts the date picker at today for a new entry.
        datExtraSolde.Value = Date.Now
    End Sub

    Public Sub filterReset()
        _filterReset = True
    End Sub
    ''' <summary>
    ''' Stores the agent and decision filter and parses the date text. It then mirrors the values in
    ''' the filter controls and rebuilds the grid from the shown list. Setting the filter agent also
    ''' copies it into the entry agent through its SelectedIndexChanged handler.
    ''' </summary>
    Public Sub tryNewFilter(newFilter As String, userIndex As Integer, decisionIndex As Integer)
        _filterUserIndex = userIndex
        _filterDecisionIndex = decisionIndex
        setDateFilter(newFilter)

        tbFilter.Text = newFilter
        cbExtraSoldeFilterAgent.SelectedIndex = userIndex
        ' do filtering 
        displayExtraSoldesList(shown_ExtraSoldesList)
    End Sub
    ''' <summary>
    ''' Sets _filterStart and _filterEnd from the formats of the date filter help: yyyy, MM.yyyy,
    ''' dd.MM.yyyy or dd.MM.yyyy - dd.MM.yyyy. The end is the last moment of its day, as new entries
    ''' keep their time of day. Other text is logged and leaves both dates as they were.
    ''' </summary>
    Private Sub setDateFilter(newFilter As String)
        ' Splitting on " - " separates a range into its two dates; other formats give a single
        ' part.
        Dim parts() As String = Split(newFilter, " - ")
        Dim startDay, endDay As Date
        ' The invariant culture makes the dotted formats parse the same under any regional
        ' settings; AllowWhiteSpaces tolerates spaces around each part.
        Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim st As Globalization.DateTimeStyles = Globalization.DateTimeStyles.AllowWhiteSpaces
        ' When both range parts parse, the empty branch simply keeps startDay and endDay as
        ' parsed.
        If parts.Length = 2 AndAlso Date.TryParseExact(parts(0), "dd.MM.yyyy", ci, st, startDay) AndAlso Date.TryParseExact(parts(1), "dd.MM.yyyy", ci, st, endDay) Then
        ElseIf Date.TryParseExact(newFilter, "dd.MM.yyyy", ci, st, startDay) Then
            endDay = startDay
        ElseIf Date.TryParseExact(newFilter, "MM.yyyy", ci, st, startDay) Then
            ' Example: "04.2018" parses to 1 Apr 2018 and ends on 30 Apr 2018; "2017" runs from 1
            ' Jan to 31 Dec 2017.
            endDay = startDay.AddMonths(1).AddDays(-1)
        ElseIf Date.TryParseExact(newFilter, "yyyy", ci, st, startDay) Then
            endDay = startDay.AddYears(1).AddDays(-1)
        Else
            MyLog.NewError("frmExtraSoldes.setDateFilter: filter not understood: " & newFilter)
            Return
        End If
        _filterStart = startDay
        ' Moves the end to the last tick of its day, so 30 Apr becomes 30 Apr 23:59:59.9999999 and
        ' entries stamped later that day still match.
        _filterEnd = endDay.AddDays(1).AddTicks(-1)
    End Sub
    ''' <summary>
    ''' Clears only the filter control; the grid filter changes when the filter is applied with the
    ''' OK button.
    ''' </summary>
    Private Sub btnExtraSoldeFilterNoAgent_Click(sender As Object, e As EventArgs) Handles btnExtraSoldeFilterNoAgent.Click
        ' removes current selected agent in the extra solde filter
        cbExtraSoldeFilterAgent.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Makes the entry agent follow the filter agent. Raising dataLoading keeps the entry agent
    ''' handler from recomputing the Add button for this change.
    ''' </summary>
    Private Sub cbExtraSoldeFilterAgent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbExtraSoldeFilterAgent.SelectedIndexChanged
        If Not dataLoading Then
            dataLoading = True
            cbExtraSoldeAgent.SelectedIndex = cbExtraSoldeFilterAgent.SelectedIndex
            dataLoading = False
        End If
    End Sub

    ''' <summary>
    ''' When the user picks an agent, adding is allowed only for their own agent, or for any agent
    ''' if they are a master user.
    ''' </summary>
    Private Sub cbExtraSoldeAgent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbExtraSoldeAgent.SelectedIndexChanged
        If Not dataLoading Then
            dataLoading = True
            btnExtraSoldeAdd.Enabled = (cbExtraSoldeAgent.SelectedIndex = loginIndex) Or isMasterUser
            dataLoading = False
        End If
    End Sub

    Private Sub btnFilterExtend_Click(sender As Object, e As EventArgs) Handles btnFilterExtend.Click
        filterExtended = Not filterExtended
        If filterExtended Then
            pnlFilter.Width = 700
            btnFilterExtend.Text = "<-- Hide"
        Else
            pnlFilter.Width = 100
            btnFilterExtend.Text = "Show -->"
        End If
    End Sub

    ''' <summary>
    ''' Copies the agent amount into the HoD amount box as a default; code that fills the form must
    ''' set the HoD amount afterwards.
    ''' </summary>
    Private Sub tbExtraSoldeAmount_TextChanged(sender As Object, e As EventArgs) Handles tbExtraSoldeAmount.TextChanged
        tbExtraSoldeHodAmount.Text = tbExtraSoldeAmount.Text
    End Sub

    Private Sub btnHelp_esPrimes_Click(sender As Object, e As EventArgs) Handles btnHelp_esPrimes.Click
        showHelp(sender)
    End Sub

    ''' <summary>
    ''' Exports exactly the rows in the grid, through displayedExtraSolde, with the filter text. An
    ''' empty path returned means the file was not created. On "Yes" the folder of the returned file
    ''' is opened.
    ''' </summary>
    Private Sub btnExcelExport_Click(sender As Object, e As EventArgs) Handles btnExcelExport.Click
        Dim excelFile As String
        excelFile = createExtraSoldeExcelFile(displayedExtraSolde, tbFilter.Text, shown_ExtraSoldesList)
        If excelFile <> "" Then
            Dim myPath As String = IO.Path.GetDirectoryName(excelFile)
            myMessage = New frmMessage("i", "File created. Open folder?", _
                                       "The Excel file can be found in the folder: " & pdfOutputFolder & vbCrLf & _
                                       "Do you want to open that folder ?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                startWithShell(myPath)
            End If

        Else
            myMessage = New frmMessage("e", "Extra solde creation error", "An error accurred while creating the Extra solde excel file.")
        End If
    End Sub
End Class
