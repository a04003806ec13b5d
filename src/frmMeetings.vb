''' <summary>
''' Lets the user browse, create, edit and delete meetings, working on a local copy of the shared
''' meeting list until the user saves. The tree groups meetings into year and month nodes, and each
''' leaf's key "mee" plus a number points back into the local list. Selecting a leaf loads that
''' meeting into the detail panel and its agent grid. The change, add and delete actions update the
''' list and the tree together and mark the data unsaved. Saving drops meetings flagged as killed,
''' writes the list out and rebuilds the tree, which renumbers the leaf keys.
''' </summary>
Public Class frmMeetings
    Dim shownMeetingList As clsMeetingList = Nothing    'the meeting list is the data
    Dim shownMeeting As clsMeeting = Nothing            'last clicked entry
    ''' <summary>
    ''' Stays -1 while no meeting leaf is selected, and is reset to -1 after a delete; the change
    ''' and delete handlers use it directly as a list position.
    ''' </summary>
    Dim selectedMeetingIndex As Integer = -1            'the index of the selected meeting entry
    Dim selectedMeetingNode As TreeNode = Nothing            'the tree node of the selected meeting entry
    ''' <summary>
    ''' Set while controls are filled from code, so that the grid's dirty-state handler skips
    ''' restyling until the fill has finished.
    ''' </summary>
    Dim dataLoading As Boolean = False                  'to avoid interference/mutual events
    Dim changesNotSaved As Boolean              'to avoid saving unchanged data

    ''' <summary>
    ''' Calling it with False clears the flag, so the same method can mark the data either changed
    ''' or saved.
    ''' </summary>
    Private Sub madeChanges(Optional ByVal notSaved As Boolean = True)
        changesNotSaved = notSaved
    End Sub
    ''' <summary>
    ''' Runs from FormClosing, so the user can still save before the form closes; answering "No"
    ''' discards the local edits.
    ''' </summary>
    Private Sub makeSaveCheck()
        If changesNotSaved Then
            myMessage = New frmMessage("i", "Unsaved changes found",
                      "The meetings have been modified after they were last saved." & vbNewLine & vbNewLine & "Do you want to save the changes now?",
                                 {"Yes", "No"})
            If myMessage.answer = "Yes" Then saveChanges()
        End If
    End Sub
    ''' <summary>
    ''' The killed entries must go before the copy is made and written out, so that deleted meetings
    ''' are never saved. The tree is rebuilt afterwards because compacting the list shifts the
    ''' positions that the "mee" node keys refer to.
    ''' </summary>
    Private Sub saveChanges()
        removeKilledMeetings()
        myMeetings = New clsMeetingList(shownMeetingList)    'update local version
        'write data to file
        showSaveMessage(myMeetings.saveToFile(""))
        Call displayMeetingList(tvMeetings, shownMeetingList)  'update data grid for display of possibly updated data
        changesNotSaved = False
    End Sub
    Private Sub removeKilledMeetings()
        'remove meetings from list. Cannot be done while looping forward
        Dim i As Integer = 0
        ' The index only advances when nothing was removed, because RemoveAt shifts later items
        ' down by one. For example, with items killed at 0 and 1, both are removed while i stays
        ' 0.
        Do While i <= shownMeetingList.meetings.Count - 1
            If shownMeetingList.meetings(i).killed Then
                shownMeetingList.meetings.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Committing a checkbox edit at once puts the new value into the cell, which the click handler
    ''' and the bold-name styling both read.
    ''' </summary>
    Private Sub dgvMeetings_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvMeetings.CurrentCellDirtyStateChanged
        If dgvMeetings.IsCurrentCellDirty Then
            dgvMeetings.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
        If dataLoading Then Exit Sub
        '-----------
        redoInviteCheck()
    End Sub
    ''' <summary>
    ''' Each row's name column is bold when the row's invited checkbox (column 2) is ticked and
    ''' regular otherwise. A new Font is created for every row on each pass.
    ''' </summary>
    Private Sub redoInviteCheck()
        'change style of rows with invited = true
        For i = 0 To dgvMeetings.Rows.Count - 1
            With dgvMeetings.Rows(i)
                If CBool(.Cells(2).Value) Then
                    .Cells(1).Style.Font = New Font(dgvMeetings.Font.Name, dgvMeetings.Font.Size, FontStyle.Bold)
                Else
                    .Cells(1).Style.Font = New Font(dgvMeetings.Font.Name, dgvMeetings.Font.Size, FontStyle.Regular)
                End If
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from scratch under a single root keyed "meetings". A meeting's leaf
    ''' key uses its position in the list, so the keys stay valid only until the list is compacted.
    ''' On any exception the error is logged, the flag is cleared and False is returned.
    ''' </summary>
    Public Function displayMeetingList(ByRef meetingTreeView As TreeView, ByVal ml As clsMeetingList) As Boolean
        Try
            dataLoading = True  'to avoid change events
            meetingTreeView.Nodes.Clear() 'clear data
            ' The root is created even when the list is empty, so displayMeetingsCount can always
            ' read Nodes(0) right after a rebuild.
            Dim top As TreeNode = meetingTreeView.Nodes.Add("meetings", "meetings")
            'each year contains all the months with data and each month contains the list of meetings
            For i = 0 To ml.meetings.Count - 1
                addMeetingToTreeView(top, ml.meetings(i), i)
            Next i
            displayMeetingsCount()
            dataLoading = False 'to avoid change events
            displayMeetingList = True
        Catch ex As Exception
            MyLog.NewError("Function: frmMeetings.displayMeetingList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            dataLoading = False 'to avoid change events
            displayMeetingList = False
        End Try
    End Function
    ''' <summary>
    ''' Killed meetings get no node but keep their list position, so the later leaves still carry
    ''' the right indices. The year node is keyed by the four-digit year and the month node by
    ''' two-digit month, a dot and the year. Both are created on first use and then found again with
    ''' Nodes.Find, searching only their own level. The leaf's key "mee" plus the index is what
    ''' tvMeetings_AfterSelect parses back.
    ''' </summary>
    Private Sub addMeetingToTreeView(ByRef mainNode As TreeNode, ByVal m As clsMeeting, index As Integer)
        'entry is only added if meeting not killed
        If m.killed Then Exit Sub
        'add year node
        Dim sYear As String = m.meetingdate.ToString("yyyy")
        Dim yearNode() As TreeNode = mainNode.Nodes.Find(sYear, False)
        Dim nodeYear As TreeNode
        If yearNode.Count = 0 Then
            nodeYear = mainNode.Nodes.Add(sYear, m.meetingdate.ToString("yyyy"))
        Else
            nodeYear = yearNode(0)
        End If
        'add month node
        Dim sMonth As String = m.meetingdate.ToString("MM.yyyy")
        Dim monthNode() As TreeNode = nodeYear.Nodes.Find(sMonth, False)
        Dim nodeMonth As TreeNode
        If monthNode.Count = 0 Then
            nodeMonth = nodeYear.Nodes.Add(sMonth, m.meetingdate.ToString("MM.yyyy"))
        Else
            nodeMonth = monthNode(0)
        End If
        'add meeting entry
        nodeMonth.Nodes.Add("mee" & index, m.getListString)
    End Sub
    ''' <summary>
    ''' Node texts are rebuilt from each node's Name, the key it was given, so running this again
    ''' does not stack up counts. A month with three leaves shows its key followed by " (3)", and
    ''' each year and the root show the summed counts.
    ''' </summary>
    Private Sub displayMeetingsCount()
        Dim totCount As Integer = 0
        Dim treeNode As TreeNode = tvMeetings.Nodes(0)
        For Each yearNode As TreeNode In treeNode.Nodes 'several years
            Dim yearCount As Integer = 0
            For Each monthNode As TreeNode In yearNode.Nodes 'several months
                monthNode.Text = monthNode.Name & " (" & monthNode.Nodes.Count & ")"
                yearCount += monthNode.Nodes.Count
            Next monthNode
            yearNode.Text = yearNode.Name & " (" & yearCount & ")"
            totCount += yearCount
        Next yearNode
        treeNode.Text = treeNode.Name & " (" & totCount & ")"
    End Sub

    ''' <summary>
    ''' listMeetingAgents rebuilds the grid with every agent active on the meeting date and all
    ''' boxes unticked. The stored agent flags are then laid onto the matching rows. Stored agents
    ''' who are no longer active on that date have no row and are silently skipped.
    ''' </summary>
    Public Function displayMeetingDetails(ByVal mee As clsMeeting) As Boolean
        Try
            dataLoading = True  'to avoid change events
            'set general data
            datMeeting.Value = mee.meetingdate
            tbMeetingMinutes.Text = mee.minutes
            ' This must run after datMeeting is set, because the list of active agents depends on
            ' that date.
            listMeetingAgents(datMeeting.Value, False)
            cbMeetingType.Text = mee.meetingname
            cbMeetingsLocation.Text = mee.location
            chbIsClosed.Checked = mee.isClosed
            'set agent data
            For i As Integer = 0 To mee.meetingagents.Count - 1
                Dim iRow As Integer = getRowIndex(mee.meetingagents(i).name)
                If iRow <> -1 Then
                    With dgvMeetings.Rows(iRow)
                        .Cells(2).Value = mee.meetingagents(i).invited
                        .Cells(3).Value = mee.meetingagents(i).attended
                        .Cells(4).Value = mee.meetingagents(i).wasSick
                    End With
                End If
            Next i
            ' Restyling is done here explicitly, because the dirty-state handler skips it while
            ' dataLoading is True.
            redoInviteCheck()
            dataLoading = False 'to avoid change events
            displayMeetingDetails = True
        Catch ex As Exception
            MyLog.NewError("Function: clsMeetingList.displayMeetingDetails" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            dataLoading = False
            displayMeetingDetails = False
        End Try
    End Function
    ''' <summary>
    ''' Matches against the hidden abbreviation column (0) and returns the first hit, or -1 when no
    ''' row has that agent.
    ''' </summary>
    Private Function getRowIndex(ByVal agentAbbr As String) As Integer
        For i As Integer = 0 To dgvMeetings.Rows.Count - 1
            If CStr(dgvMeetings.Rows(i).Cells(0).Value) = agentAbbr Then Return i
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Each failed check shows a message and returns at once, so the user sees only the first
    ''' problem found.
    ''' </summary>
    Public Function areEntriesOK() As Boolean
        '--- check if date is correct---
        Try
            Dim i As Date = datMeeting.Value
        Catch ex As Exception
            myMessage = New frmMessage("e", "Data entry error", "You have to insert a valid date. Format: dd.MM.yyyy")
            Return False
        End Try
        '--- check if location selected---
        If cbMeetingsLocation.SelectedIndex = -1 Then
            myMessage = New frmMessage("e", "Data entry error", "You have to select a location")
            Return False
        End If
        '--- check if name filled---
        If cbMeetingType.Text = "" Then
            myMessage = New frmMessage("e", "Data entry error", "You have to insert a meeting type")
            Return False
        End If
        Try
            ' A non-numeric text makes CInt throw. Zero is rejected as well, since 2 / 0 gives
            ' Infinity, which cannot be converted to Integer.
            Dim numCheck As Integer = 2 / CInt(tbMeetingMinutes.Text)  'should rise exception if illegal character
        Catch ex As Exception
            myMessage = New frmMessage("e", "Data entry error", "You have to insert a valid minute value.")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns Nothing both when validation fails and when building the meeting throws, so callers
    ''' cannot tell the two cases apart.
    ''' </summary>
    Private Function getMeetingFromForm() As clsMeeting
        If Not areEntriesOK() Then Return Nothing
        '-----------------------------------------------------
        Try
            Dim mee As New clsMeeting
            With mee
                .meetingdate = datMeeting.Value
                .meetingname = cbMeetingType.Text
                .location = cbMeetingsLocation.Text
                .minutes = CInt(tbMeetingMinutes.Text)
                .isClosed = chbIsClosed.Checked
                With .meetingagents
                    .Clear()
                    ' Every grid row becomes an agent entry, whether or not it is invited, so the
                    ' agent count equals the number of rows in the grid.
                    For i As Integer = 0 To dgvMeetings.Rows.Count - 1
                        Dim mAg As New clsMeetingAgent
                        With mAg
                            .name = dgvMeetings.Rows(i).Cells(0).Value
                            .invited = dgvMeetings.Rows(i).Cells(2).Value
                            .attended = dgvMeetings.Rows(i).Cells(3).Value
                            .wasSick = dgvMeetings.Rows(i).Cells(4).Value
                        End With
                        .Add(mAg)
                    Next i
                End With
            End With
            Return mee
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes a copy over the selected list position and updates only the leaf's text. If the date
    ''' changed, the leaf stays under its old year and month until the tree is next rebuilt.
    ''' </summary>
    Private Sub btnMeetingsChange_Click(sender As Object, e As EventArgs) Handles btnMeetingsChange.Click
        Dim mee As clsMeeting = getMeetingFromForm()
        If Not IsNothing(mee) Then    'otherwise input error
            shownMeeting = mee
            madeChanges(True)
            shownMeetingList.meetings(selectedMeetingIndex) = New clsMeeting(shownMeeting)  'replace clicked meeting in list with updated item
            selectedMeetingNode.Text = shownMeeting.getListString
        End If
    End Sub
    Private Sub btnMeetingsSaveAll_Click(sender As Object, e As EventArgs) Handles btnMeetingsSaveAll.Click
        saveChanges()
    End Sub
    Private Sub btnMeetingsClear_Click(sender As Object, e As EventArgs)
        clearMeetingData()
    End Sub
    Private Sub clearMeetingData()
        tbMeetingMinutes.Text = mysett.generalsettings.meetingMinutes
        cbMeetingsLocation.SelectedIndex = -1
        cbMeetingType.SelectedIndex = -1
        chbIsClosed.Checked = False
        With dgvMeetings
            For i As Integer = 0 To .Rows.Count - 1
                .Rows(i).Cells(2).Value = False
                .Rows(i).Cells(3).Value = False
                .Rows(i).Cells(4).Value = False
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Validates the form, rejects duplicates and empty meetings, then appends a copy and rebuilds
    ''' the tree.
    ''' </summary>
    Private Sub btnMeetingsAdd_Click(sender As Object, e As EventArgs) Handles btnMeetingsAdd.Click
        Dim mee As clsMeeting = getMeetingFromForm()
        If Not IsNothing(mee) Then    'otherwise input error
            '--- check if meeting already exists in list ---
            If shownMeetingList.doesMeetingExist(mee) Then
                myMessage = New frmMessage("e", "Meeting already exists",
                             "A meeting with the same date and same name already exists.")
                Exit Sub
            End If
            '--- check if meeting empty---
            If mee.meetingagents.Count = 0 Then
                myMessage = New frmMessage("e", "Meeting empty", "A meeting has to have at least one participant.")
                Exit Sub
            End If
            '--- now add meeting ---
            shownMeeting = mee
            shownMeetingList.meetings.Add(New clsMeeting(shownMeeting))
            ' The new meeting is last in the list, so its leaf key is "mee" plus Count - 1.
            Dim meeIndex As Integer = shownMeetingList.meetings.Count - 1
            Call displayMeetingList(tvMeetings, shownMeetingList) '- update all meetings in display
            '-- select newly added meeting---
            Dim meeNode() As TreeNode = tvMeetings.Nodes.Find("mee" & meeIndex, True)
            ' Selecting the node raises AfterSelect, which shows the new meeting in the detail
            ' panel and enables the change and delete buttons.
            tvMeetings.SelectedNode = meeNode(0)
            tvMeetings.Focus()
            madeChanges(True)
        End If
    End Sub
    Private Sub frmMeetings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        makeSaveCheck()
    End Sub
    Private Sub frmMeetings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Edits go to this local list, and myMeetings is replaced only when saveChanges runs.
        shownMeetingList = New clsMeetingList(myMeetings)    'update local version
        loadGUI()
        pnlMeetingDetails.Visible = False
    End Sub
    ''' <summary>
    ''' The grid columns are added in a fixed order: abbreviation (hidden) 0, name 1, invited 2,
    ''' attended 3, sick 4. The rest of the form addresses cells by these numbers, so changing the
    ''' order would break them.
    ''' </summary>
    Private Sub loadGUI()
        'add locations as per settings
        With cbMeetingsLocation.Items
            .Clear()
            Dim iImax As Integer = mysett.meetings.meetings.Count - 1
            For i As Integer = 0 To iImax
                .Add(mysett.meetings.meetings(i).location)
            Next i
        End With
        'add minutes
        tbMeetingMinutes.Text = mysett.generalsettings.meetingMinutes

        '-----------------------------------------------------------
        With dgvMeetings
            .Columns.Clear()
            '--- agent abbreviation ---
            With .Columns(.Columns.Add("clmAbbr", "code"))
                .Width = 32
                .HeaderText = "Agent"
                .ReadOnly = True
                .Visible = False
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            '-- agent full name ---
            With .Columns(.Columns.Add("clmName", "Agent"))
                .Width = 140
                .HeaderText = "Agent"
                .ReadOnly = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            '--- agent is invited ---
            Dim clm_v_Invited As New DataGridViewCheckBoxColumn
            .Columns.Add(clm_v_Invited)
            With clm_v_Invited
                .HeaderText = "invited"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Name = "clm_v_Invited"
                .Width = 60
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            '--- agent attended ---
            Dim clm_v_Attended As New DataGridViewCheckBoxColumn
            .Columns.Add(clm_v_Attended)
            With clm_v_Attended
                .HeaderText = "attended"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Name = "clm_v_Attended"
                .Width = 60
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            '--- agent missed ---
            Dim clm_v_WasSick As New DataGridViewCheckBoxColumn
            .Columns.Add(clm_v_WasSick)
            With clm_v_WasSick
                .HeaderText = "sick"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Name = "clm_v_Sick"
                .Width = 60
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
        End With
    End Sub
    ''' <summary>
    ''' The agent list uses the current picker date, which tvMeetings_AfterSelect moves to the start
    ''' of whichever year or month node was clicked. All listed agents start out invited, and the
    ''' other fields are reset to their defaults.
    ''' </summary>
    Private Sub btnCreateNewMeeting_Click(sender As Object, e As EventArgs) Handles btnCreateNewMeeting.Click
        listMeetingAgents(datMeeting.Value, True)
        clearMeetingData()
        pnlMeetingDetails.Visible = True
    End Sub
    ''' <summary>
    ''' Virtual agents and agents not active on the given date get no row. Each row's invited cell
    ''' is set to the given value, and the attended and sick cells are left empty.
    ''' </summary>
    Private Sub listMeetingAgents(ByVal indate As Date, ByVal invitedValue As Boolean)
        With dgvMeetings
            .Rows.Clear()
            For i As Integer = 0 To mysett.agents.agents.Count - 1
                If Not mysett.agents.agents(i).isVirtualAgent And mysett.agents.agents(i).isAgentActive(indate) Then
                    Dim iRow As Integer = .Rows.Add(1)
                    With .Rows(iRow)
                        .Height = 20
                        .Cells(0).Value = mysett.agents.agents(i).abbreviation
                        .Cells(1).Value = mysett.agents.agents(i).getFullName
                        .Cells(2).Value = invitedValue
                    End With
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' The meeting is only flagged as killed here and stays in the list, so the other leaf keys
    ''' stay valid; it is physically removed when saving.
    ''' </summary>
    Private Sub btnMeetingsDelete_Click(sender As Object, e As EventArgs) Handles btnMeetingsDelete.Click
        myMessage = New frmMessage("q", "Comfirm deletion", "Do you really want to delete this meeting?", {"Yes", "No"})
        If myMessage.answer = "Yes" Then
            If selectedMeetingIndex <> -1 Then 'should not happen but just in case
                shownMeetingList.meetings(selectedMeetingIndex).killed = True
                Dim parentYearNode As TreeNode = selectedMeetingNode.Parent
                Dim parentAllYearsNode As TreeNode = parentYearNode.Parent
                selectedMeetingNode.Remove()
                ' The leaf's parent is its month node and the grandparent its year node. An
                ' emptied month node is removed, and then the year node too if that leaves it
                ' empty.
                If parentYearNode.Nodes.Count = 0 Then
                    parentYearNode.Remove()
                    If parentAllYearsNode.Nodes.Count = 0 Then
                        parentAllYearsNode.Remove() 'whole data list is empty
                    End If
                End If
                pnlMeetingDetails.Visible = False
                displayMeetingsCount()  'update # elements in each entry (node)
                tvMeetings.SelectedNode = Nothing
                selectedMeetingIndex = -1
                selectedMeetingNode = Nothing
                btnMeetingsChange.Enabled = False
                btnMeetingsDelete.Enabled = False
                madeChanges(True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the minutes as hours and minutes. For example, 135 gives "= 2 hours 15 minutes" and
    ''' 120 gives "= 2 hours"; text that cannot be converted shows "=  -".
    ''' </summary>
    Private Sub tbMeetingMinutes_TextChanged(sender As Object, e As EventArgs) Handles tbMeetingMinutes.TextChanged
        Dim totMin As Integer
        Try
            totMin = CInt(tbMeetingMinutes.Text)
        Catch ex As Exception
            lblMeetingTime.Text = "=  -"
            Exit Sub
        End Try
        Dim meeTime As String = "= "
        meeTime = meeTime & (totMin \ 60).ToString("#0") & " hours"
        If totMin Mod 60 <> 0 Then meeTime = meeTime & " " & (totMin Mod 60).ToString("0") & " minutes"
        lblMeetingTime.Text = meeTime
    End Sub
    Private Sub tvMeetings_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvMeetings.AfterSelect
        ' The pattern needs a digit right after "mee", so the root key "meetings" does not match.
        ' Mid from position 4 takes the digits, so "mee12" gives index 12.
        Dim check As Boolean = e.Node.Name Like "mee#*"
        pnlMeetingDetails.Visible = check
        If check Then
            selectedMeetingNode = e.Node
            selectedMeetingIndex = CInt(Mid(e.Node.Name, 4))
            btnMeetingsChange.Enabled = selectedMeetingIndex <> -1
            btnMeetingsDelete.Enabled = selectedMeetingIndex <> -1
            shownMeeting = shownMeetingList.meetings(selectedMeetingIndex)
            displayMeetingDetails(shownMeeting)
        ElseIf e.Node.Name Like "meetings" Then
            datMeeting.Value = #1/1/2000#
        ElseIf e.Node.Name Like "####" Then
            datMeeting.Value = New Date(CInt(e.Node.Name), 1, 1)
        ElseIf e.Node.Name Like "##.####" Then
            datMeeting.Value = "01." & e.Node.Name
        End If
    End Sub
    ''' <summary>
    ''' Sets the invited cell in every row and then restyles the names, since these are code writes
    ''' rather than user edits in the grid.
    ''' </summary>
    Private Sub inviteAgents(ByVal checked As Boolean)
        With dgvMeetings
            For i As Integer = 0 To .Rows.Count - 1
                .Rows(i).Cells(2).Value = checked
            Next i
        End With
        redoInviteCheck()
    End Sub
    Private Sub btnInviteAll_Click(sender As Object, e As EventArgs) Handles btnInviteAll.Click
        inviteAgents(True)
    End Sub
    ''' <summary>
    ''' Clears the invitation from every agent.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        inviteAgents(False)
    End Sub

    ''' <summary>
    ''' Bound to both single and double clicks on cell content. Ticking attended or sick (columns 3
    ''' and 4) on an agent who is not invited is undone at once after the message. Unticking is
    ''' always allowed, and invited (column 2) is never checked here.
    ''' </summary>
    Private Sub dgvMeetings_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMeetings.CellContentDoubleClick, dgvMeetings.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub 'header clicked
        ' The dirty-state handler has already committed the click, so this is the checkbox's new
        ' value.
        Dim selectedStatus As Boolean = CBool(dgvMeetings.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        If e.ColumnIndex > 2 Then 'cell<attended (3)> or <missed (4)> selected
            Dim invitedStatus As Boolean = CBool(dgvMeetings.Rows(e.RowIndex).Cells(2).Value)
            If selectedStatus And Not invitedStatus Then 'have to invite agents first
                myMessage = New frmMessage("e", "Not possible", "The agent has to be invited to change <attended> or <sick> status.")
                dgvMeetings.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = False
            End If
        End If
    End Sub
End Class
