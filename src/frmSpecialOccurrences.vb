Public Class frmSpecialOccurrences
    ''' <summary>
    ''' Working copy of the special occurrences that the form edits. It is built from
    ''' mySpecialOccurrences on load and copied back into mySpecialOccurrences only in saveChanges.
    ''' </summary>
    Private shownSoList As clsSpecialOccurrenceList
    ''' <summary>
    ''' Raised while controls are being filled from data and lowered again afterwards, including in
    ''' every Catch block, so it never stays True after a failed fill.
    ''' </summary>
    Private dataLoading As Boolean
    ''' <summary>
    ''' Filled only by the ListBox overload of displaySOList: entry n holds the position in the
    ''' source list of the item shown in row n.
    ''' </summary>
    Private SOListindex As List(Of Integer)
    ''' <summary>
    ''' Maps each row of clbSOAgents to an index into mysett.agents.agents. displaySODetails,
    ''' getDataFromForm and clearSoData all assume row i of the checklist corresponds to entry i, so
    ''' it must be set to match the checklist before those run.
    ''' </summary>
    Public Property SOAgentindex As List(Of Integer)
    ''' <summary>
    ''' Tree node of the occurrence currently shown. Its text is updated by Change, and it is
    ''' removed from the tree by Delete.
    ''' </summary>
    Private selectedSoNode As TreeNode
    Private zeroDate As DateTime
    ''' <summary>
    ''' -1 means no existing occurrence is selected, so the form is creating a new one. Otherwise it
    ''' is an index into shownSoList.specialOccurrences, parsed from a node name of the form
    ''' "so&lt;index&gt;".
    ''' </summary>
    Private selectedSoIndex As Int32 = -1
    Private shownSo As clsSpecialOccurrence
    Private killAgentShifts As List(Of clsAgentShift)
    ''' <summary>
    ''' Dirty flag: set by madeChanges, cleared by saveChanges, and checked when the form closes.
    ''' </summary>
    Private changesNotSaved As Boolean

    ''' <summary>
    ''' Passing False lets a caller clear the flag through the same method.
    ''' </summary>
    Private Sub madeChanges(Optional notSaved As Boolean = True)
        changesNotSaved = notSaved
    End Sub

    ''' <summary>
    ''' Asks only when something is unsaved. Answering anything other than "Yes" calls
    ''' unKillAllShifts instead of saving. The closing event is never cancelled, so the form closes
    ''' after either answer.
    ''' </summary>
    Private Sub makeSaveCheck()
        If changesNotSaved Then
            myMessage = New frmMessage("q", "Save changes?", "The special occurrences have" _
            & " been modified after they were last saved." & vbNewLine _
            & vbNewLine & "Do you want to save the changes now?",
                    {"Yes", "No"})
            ' The reply is read from answer right after the dialog object is created.
            If myMessage.answer = "Yes" Then
                saveChanges()
            Else
                unKillAllShifts()
            End If
        End If
    End Sub

    Private Sub saveChanges()
        ' Killed entries are removed first so that both the rebuilt tree and the saved list
        ' contain only live occurrences.
        removeKilledSO()
        displaySOList(tvSO, shownSoList)
        ' RemoveAt shifts positions, so a stored index or an "so<index>" node name from before the
        ' save could now point at another entry. Selection and the detail panel are therefore
        ' reset.
        selectedSoIndex = -1
        btnSOChange.Enabled = False
        btnSODelete.Enabled = False
        pnlSODetails.Visible = False
        ' The global list is replaced by a new list built from the working copy; later edits
        ' happen in shownSoList.
        mySpecialOccurrences = New clsSpecialOccurrenceList(shownSoList)
        showSaveMessage(mySpecialOccurrences.saveToFile(""))
        ' Every shift plan is written because Delete flags agent shifts toBeKilled inside them,
        ' and those flags have to be saved together with the occurrence list.
        For i = 0 To myShiftPlans.Count - 1
            myShiftPlans(i).saveToFile("")
        Next
        changesNotSaved = False
    End Sub

    ''' <summary>
    ''' Removes in place, advancing only when nothing was removed, because RemoveAt moves the next
    ''' element into the current slot. Example: in [A,B,C,D] with B and C killed, index 1 removes B,
    ''' C slides to 1 and is removed too, then D at 1 is kept and index moves on.
    ''' </summary>
    Private Sub removeKilledSO()
        Dim index As Integer = 0
        Do While index < shownSoList.specialOccurrences.Count
            If shownSoList.specialOccurrences(index).killed Then
                shownSoList.specialOccurrences.RemoveAt(index)
            Else
                index = index + 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Items are added in soTypes order, so a combo index equals a soTypes index. getDataFromForm
    ''' relies on this when it reads soTypes(cmbSoType.SelectedIndex).
    ''' </summary>
    Public Function displaySOTypeList(ByRef mysoTypeList As clsSotypeList) As Boolean
        Try
            dataLoading = True
            cmbSoType.Items.Clear()
            For i = 0 To mysoTypeList.soTypes.Count - 1
                With mysoTypeList.soTypes(i)
                    cmbSoType.Items.Add(.name)
                End With
            Next
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: frmSpecialOccurrences.displaySOTypeList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            dataLoading = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ListBox variant. Each row shows start day and month, full end date, then the name. Unlike
    ''' the tree variant it also lists killed entries, and it records each row's source index in
    ''' SOListindex.
    ''' </summary>
    Public Function displaySOList(ByRef lb As ListBox, sol As clsSpecialOccurrenceList) As Boolean
        Try
            SOListindex = New List(Of Integer)
            dataLoading = True
            lb.Items.Clear()
            For indexSO = 0 To sol.specialOccurrences.Count - 1
                With sol.specialOccurrences(indexSO)
                    lb.Items.Add(.startDate.ToString("dd.MM.") & " - " & _
                                 .endDate.ToString("dd.MM.yyyy") & ": " & .name)
                    SOListindex.Add(indexSO)
                End With
            Next
            btnSOChange.Enabled = False
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: frmSpecialOccurrences.displaySOList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            dataLoading = False
            Return False
        End Try
    End Function

    Public Function displaySOList(ByRef soTreeView As TreeView, sol As clsSpecialOccurrenceList) As Boolean
        Try
            dataLoading = True
            soTreeView.Nodes.Clear()
            ' The root node's key is the lower-case text. displaySOCount later builds the root's
            ' text from this key.
            Dim mainNode As TreeNode = soTreeView.Nodes.Add("special occurrences", _
                                                "Special occurrences")
            For indexSO = 0 To sol.specialOccurrences.Count - 1
                ' Killed entries are skipped but live ones keep their original list index in the
                ' node name, so names stay valid indexes into shownSoList until the next save.
                If Not sol.specialOccurrences(indexSO).killed Then
                    addSOToTreeView(mainNode, sol.specialOccurrences(indexSO), indexSO)
                End If
            Next
            displaySOCount()
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: frmSpecialOccurrences.displaySOList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            dataLoading = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Groups by start date only: a year node keyed "yyyy" under the root, a month node keyed
    ''' "MM.yyyy" under that year, then a leaf. An occurrence running into a later month appears
    ''' only under its start month.
    ''' </summary>
    Private Sub addSOToTreeView(ByRef mainNode As TreeNode, so As clsSpecialOccurrence, index As Integer)
        Dim yearNode As TreeNode
        Dim monthNode As TreeNode
        Dim year As String = so.startDate.ToString("yyyy")
        Dim month As String = so.startDate.ToString("MM.yyyy")
        ' Find with searchAllChildren False looks only at direct children. The node is reused if
        ' it exists and created otherwise.
        Dim resArray As TreeNode() = mainNode.Nodes.Find(year, False)
        If resArray.Count = 0 Then
            yearNode = mainNode.Nodes.Add(year, so.startDate.ToString("yyyy"))
        Else
            yearNode = resArray(0)
        End If

        Dim resArray2 As TreeNode() = yearNode.Nodes.Find(month, False)
        If resArray2.Count = 0 Then
            monthNode = yearNode.Nodes.Add(month, so.startDate.ToString("MM.yyyy"))
        Else
            monthNode = resArray2(0)
        End If
        ' The leaf key "so" plus the list index is what tvSO_AfterSelect parses and what
        ' btnSOAdd_Click searches for.
        monthNode.Nodes.Add("so" & index, so.getListString())
    End Sub

    ''' <summary>
    ''' Expects tvSO.Nodes(0) to be the root built by displaySOList. The outer loop actually walks
    ''' year nodes and the inner loop walks month nodes. Each month's text gets its leaf count, each
    ''' year gets the sum over its months, and the root gets the grand total. Example: months with 2
    ''' and 3 leaves make their year read "yyyy (5)". Texts are rebuilt from node keys, so repeated
    ''' calls do not stack counts.
    ''' </summary>
    Private Sub displaySOCount()
        Dim totalCount As Integer = 0
        Dim mainNode As TreeNode = tvSO.Nodes(0)
        Dim yearCount As Integer
        For Each monthNode As TreeNode In mainNode.Nodes
            yearCount = 0
            For Each soNode As TreeNode In monthNode.Nodes
                soNode.Text = soNode.Name & " (" & soNode.Nodes.Count & ")"
                yearCount = yearCount + soNode.Nodes.Count
            Next
            monthNode.Text = monthNode.Name & " (" & yearCount & ")"
            totalCount = totalCount + yearCount
        Next
        mainNode.Text = mainNode.Name & " (" & totalCount & ")"
    End Sub

    Public Function displaySODetails(ByRef so As clsSpecialOccurrence) As Boolean
        Try
            dataLoading = True
            tbSOName.Text = so.name
            datStartDate.Value = so.startDate
            datEndDate.Value = so.endDate
            cbSOActive.Checked = so.isActive
            cbSOshownInCongePlan.Checked = so.shownInCongePlan

            ' An unknown type yields -1, which leaves the combo unselected and triggers the
            ' message below.
            cmbSoType.SelectedIndex = mysett.soTypes.getSoIndex(so.soType)
            ' For each checklist row, the row is checked when that agent's abbreviation appears
            ' anywhere in the occurrence's agentList, and unchecked otherwise.
            For i = 0 To SOAgentindex.Count - 1
                Dim agentFound As Boolean = False
                For j = 0 To so.agentList.Count - 1
                    If mysett.agents.agents(SOAgentindex.Item(i)).abbreviation = _
                    so.agentList(j) Then
                        agentFound = True
                    End If
                Next
                If agentFound Then
                    clbSOAgents.SetItemCheckState(i, CheckState.Checked)
                Else
                    clbSOAgents.SetItemCheckState(i, CheckState.Unchecked)
                End If
            Next
            If cmbSoType.SelectedIndex = -1 Then
                myMessage = New frmMessage("i", "Invalid special occurrence type", _
                                           "This special occurrence type <" & so.soType & "> does" & _
                                           " not exist (anymore)", Nothing)
            End If
            If so.overridesShifts Then
                ' Office is set before shift. Setting the office text can fire
                ' cbSOOffice_SelectedIndexChanged, which reloads cbSOShift for that office, so the
                ' shift text must be matched afterwards. Text that matches no item leaves
                ' SelectedIndex at -1, which produces the warning.
                cbSOOffice.Text = mysett.officetypes.getOffice(so.officeOverride).name
                If cbSOOffice.SelectedIndex = -1 Then
                    myMessage = New frmMessage("i", "Invalid office type", _
                                               "This special occurrence refers " & _
                                               "to an office <" & so.officeOverride & ">" & _
                                               " that does not exist (anymore)", Nothing)
                End If
                cbSOShift.Text = so.shiftOverride
                If cbSOShift.SelectedIndex = -1 Then
                    myMessage = New frmMessage("i", "Invalid office type", _
                                               "This special occurrence refers to a " & _
                                               "shift <" & so.shiftOverride & ">" & _
                                               " that does not exist (anymore) for that office", Nothing)
                End If
            Else
                ' With no override, both combos are cleared, so showShiftDisplayedString blanks
                ' the colour box text.
                cbSOOffice.SelectedIndex = -1
                cbSOShift.SelectedIndex = -1
            End If
            showShiftDisplayedString()
            If so.overridesColor Then
                Dim c1 As Color
                ' Only the second colour output is taken; it becomes the colour box background.
                so.getColors(Nothing, c1, Nothing)
                tbSOColor.BackColor = c1
            End If
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: frmSpecialOccurrences.displaySODetails" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            dataLoading = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks run in a fixed order (name, type, at least one agent). The first failure shows its
    ''' message and returns, so only one error is reported at a time. Only a completely empty name
    ''' is rejected here.
    ''' </summary>
    Public Function isDataOk() As Boolean
        If tbSOName.Text = "" Then
            myMessage = New frmMessage("e", "Data error", "You need to enter a name", Nothing)
            Return False
        End If
        If cmbSoType.SelectedIndex = -1 Then
            myMessage = New frmMessage("e", "Data error", _
                                       "Please select a special occurrence type", Nothing)
            Return False
        End If

        If clbSOAgents.CheckedItems.Count = 0 Then
            myMessage = New frmMessage("e", "Data error", "No agents selected", Nothing)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds a fresh occurrence from the controls, or returns Nothing after a validation failure
    ''' or any exception, which is logged. Callers test the result with IsNothing.
    ''' </summary>
    Public Function getDataFromForm() As clsSpecialOccurrence
        Try
            If Not isDataOk() Then Return Nothing
            Dim soType As Integer
            Dim officeEnum As Integer
            Dim shiftEnum As Integer
            Dim newSo As New clsSpecialOccurrence
            With newSo
                .name = tbSOName.Text
                ' Start is set to midnight and end to 23:59:59, so the end day is fully included.
                ' Example: both pickers on the same day give a span from 0:00:00 to 23:59:59 of
                ' that day.
                .startDate = New DateTime(datStartDate.Value.Year, datStartDate.Value.Month _
                                          , datStartDate.Value.Day, 0, 0, 0)
                .endDate = New DateTime(datEndDate.Value.Year, datEndDate.Value.Month _
                                          , datEndDate.Value.Day, 23, 59, 59)
                .isActive = cbSOActive.Checked
                .soType = mysett.soTypes.soTypes(cmbSoType.SelectedIndex).abbr
                .shownInCongePlan = cbSOshownInCongePlan.Checked
                For i = 0 To clbSOAgents.Items.Count - 1
                    If clbSOAgents.GetItemChecked(i) Then
                        .agentList.Add(mysett.agents.agents(SOAgentindex.Item(i)).abbreviation)
                    End If
                Next
                ' soType is set a second time by looking the combo text up again. If that lookup
                ' fails, no occurrence is returned.
                soType = mysett.soTypes.getSoIndex(cmbSoType.Text)
                If soType = -1 Then Return Nothing
                .soType = mysett.soTypes.soTypes(soType).abbr
                officeEnum = mysett.officetypes.getOfficeTypeIndex(cbSOOffice.Text)
                shiftEnum = mysett.shifttypes.getShiftTypeIndex(cbSOShift.Text)
                ' Office and shift overrides and the colour are always stored. The colour is taken
                ' from the chosen type's colour value, not from the shift.
                .overridesShifts = True
                .officeOverride = mysett.officetypes.officetype(officeEnum).abbreviation
                .shiftOverride = mysett.shifttypes.shifttype(shiftEnum).abbreviation
                .overridesColor = True
                .colorString = mysett.soTypes.soTypes(soType).colorValue
            End With
            Return newSo
        Catch ex As Exception
            MyLog.NewError("Function: getDataFromForm()" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Ignores the cleared state. Otherwise it reloads the shift combo with the shift types of the
    ''' chosen office, whose list order matches the office's possibleShiftTypes.
    ''' </summary>
    Private Sub cbSOOffice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSOOffice.SelectedIndexChanged
        If cbSOOffice.SelectedIndex = -1 Then Exit Sub
        displayShiftTypes(mysett.officetypes.officetype(cbSOOffice.SelectedIndex), cbSOShift)
    End Sub

    Private Sub cbSOShift_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSOShift.SelectedIndexChanged
        showShiftDisplayedString()
    End Sub

    ''' <summary>
    ''' Shows the chosen shift's display string in the colour box and picks its colours. A new
    ''' occurrence uses the selected type's colour entry. An existing one with overridesColor uses
    ''' its stored colorString; otherwise it uses the shift's own colours. The existing-occurrence
    ''' branch reads the stored entry, not the current type combo.
    ''' </summary>
    Private Sub showShiftDisplayedString()
        Dim soTypeIndex As Integer
        Dim soColorIndex As Integer
        If cbSOShift.SelectedIndex = -1 Or cbSOOffice.SelectedIndex = -1 Then
            tbSOColor.Text = ""
            Exit Sub
        End If
        With mysett.officetypes.officetype(cbSOOffice.SelectedIndex).possibleShiftTypes
            ' cbSOShift.SelectedIndex is used directly as an index into possibleShiftTypes,
            ' relying on the shift combo having been filled from this same office.
            tbSOColor.Text = .possibleShiftTypes(cbSOShift.SelectedIndex).displayed
            If selectedSoIndex = -1 Then
                soTypeIndex = mysett.soTypes.getSoIndex(cmbSoType.Text)
                ' On an unknown type or colour, the display text is updated but the previous
                ' colours are left as they were.
                If soTypeIndex = -1 Then Exit Sub
                soColorIndex = mysett.generalsettings.colors.getColorIndex(mysett.soTypes.soTypes(soTypeIndex).colorValue)
                If soColorIndex = -1 Then Exit Sub
                mysett.generalsettings.colors.colors(soColorIndex).getColors(tbSOColor.ForeColor, tbSOColor.BackColor, Nothing)
            Else
                If shownSoList.specialOccurrences(selectedSoIndex).overridesColor Then
                    soColorIndex = mysett.generalsettings.colors.getColorIndex(shownSoList.specialOccurrences(selectedSoIndex).colorString)
                    tbSOColor.BackColor = mysett.generalsettings.colors.colors(soColorIndex).backcolor
                    tbSOColor.ForeColor = mysett.generalsettings.colors.colors(soColorIndex).forecolor
                Else
                    tbSOColor.BackColor = .possibleShiftTypes(cbSOShift.SelectedIndex).backColor
                    tbSOColor.ForeColor = .possibleShiftTypes(cbSOShift.SelectedIndex).foreColor
                End If
            End If
        End With
    End Sub

    Private Sub tbSOColor_Click(sender As Object, e As EventArgs) Handles tbSOColor.Click
        'Do not do anything...
    End Sub

    Private Sub btnSOChange_Click(sender As Object, e As EventArgs) Handles btnSOChange.Click
        ' getDataFromForm runs validation and returns Nothing on failure, so the list is left
        ' untouched in that case.
        Dim soToChange As clsSpecialOccurrence = getDataFromForm()
        If IsNothing(soToChange) Then
            Exit Sub
        End If
        ' The slot is overwritten with a copy. No name or interference check is done here, and the
        ' node stays under its current year and month until the tree is rebuilt by an add or a
        ' save.
        shownSoList.specialOccurrences(selectedSoIndex) = New clsSpecialOccurrence(soToChange)
        shownSo = shownSoList.specialOccurrences(selectedSoIndex)
        selectedSoNode.Text = shownSo.getListString
        madeChanges()
    End Sub

    Private Sub btnSOAdd_Click(sender As Object, e As EventArgs) Handles btnSOAdd.Click
        If Not isDataOk() Then Exit Sub
        ' Validation already ran on the previous line; getDataFromForm repeats it before building
        ' the occurrence.
        Dim nsoI As clsSpecialOccurrence = getDataFromForm()
        Dim mayAdd As Boolean = True
        Dim index As Integer = -1
        If IsNothing(nsoI) Then
            Exit Sub
        End If
        'New special occurrence
        Dim nSo = New clsSpecialOccurrence(nsoI)
        ' Both the name check and the interference check always run, so a user may see two
        ' messages for one click.
        If shownSoList.soNameExists(nsoI.name) Then
            myMessage = New frmMessage("e", _
                                       "Special Occurrence name conflict", _
                                       "This name already exists. Please chosen antoher name", _
                                       Nothing)
            mayAdd = False
        Else
            mayAdd = True
        End If

        'check for interference:
        Dim agentNamesInterfere As New List(Of String)
        ' Returns the index of a clashing occurrence, or -1, and fills agentNamesInterfere with
        ' the shared agents. Only that one occurrence is named in the message.
        Dim soInterfereIndex As Integer = shownSoList.doesSOInterfere(nsoI, agentNamesInterfere)
        If soInterfereIndex <> -1 Then
            Dim agentNames As String = ""
            For i = 0 To agentNamesInterfere.Count - 1
                ' IIf puts a line break before every name except the first.
                agentNames = agentNames & IIf(i = 0, "", vbNewLine) & agentNamesInterfere.Item(i)
            Next
            myMessage = New frmMessage("!", "Special Occurrence interference", "The new" & _
            " special occurrence you want to create" & vbNewLine & "interferes with the following" & _
            " existing special occurrence:" & vbNewLine & vbNewLine _
            & shownSoList.specialOccurrences.Item(soInterfereIndex).name & vbNewLine & vbNewLine _
            & "for the following agents:" & vbNewLine & vbNewLine & agentNames & _
            vbNewLine & vbNewLine & "Please note: An agent can only be involved in" & vbNewLine _
            & "one single special occurrence at a time.", _
                                       Nothing)
            mayAdd = False
        End If

        If mayAdd Then
            shownSoList.specialOccurrences.Add(New clsSpecialOccurrence(nSo))
            ' Killed entries still occupy slots until saving, so the new index lies past them and
            ' matches the leaf key built by displaySOList.
            index = shownSoList.specialOccurrences.Count - 1
            displaySOList(tvSO, shownSoList)
            Dim foundNodes As TreeNode() = tvSO.Nodes.Find("so" & index, True)
            ' Selecting the node fires tvSO_AfterSelect, which sets selectedSoIndex and shows the
            ' details of the new occurrence.
            tvSO.SelectedNode = foundNodes(0)
            tvSO.Focus()
            madeChanges()
        End If
    End Sub

    Private Sub btnSOSave_Click(sender As Object, e As EventArgs) Handles btnSOSave.Click
        saveChanges()
    End Sub

    ''' <summary>
    ''' Resets the detail controls to defaults for a new occurrence. Moving the type combo to the
    ''' first item raises cmbSoType_SelectedIndexChanged when the index actually changes, which
    ''' presets office and shift.
    ''' </summary>
    Private Sub clearSoData()
        dataLoading = True
        tbSOName.Text = ""
        cbSOActive.Checked = True
        cbSOshownInCongePlan.Checked = True
        If cmbSoType.Items.Count > 0 Then
            cmbSoType.SelectedIndex = 0
        Else
            cmbSoType.SelectedIndex = -1
        End If

        For i = 0 To SOAgentindex.Count - 1
            clbSOAgents.SetItemCheckState(i, CheckState.Unchecked)
        Next
        dataLoading = False
    End Sub

    Private Sub btnSODelete_Click(sender As Object, e As EventArgs) Handles btnSODelete.Click
        If selectedSoIndex = -1 Then
            Exit Sub
        End If

        myMessage = New frmMessage("q", "Confirm delte", "Delete this occurrence?", _
                                   {"Yes", "No"})
        If myMessage.answer <> "Yes" Then
            Exit Sub
        End If

        ' Agent shifts are matched by a specialOccurrenceLink equal to this occurrence's name,
        ' within shift plans whose validity overlaps its dates. The test does not depend on the
        ' date or agent loop variables. Shifts are only flagged toBeKilled here and are written
        ' when saveChanges saves the shift plans.
        Dim sDate As DateTime = shownSoList.specialOccurrences(selectedSoIndex).startDate
        Dim eDate As DateTime = shownSoList.specialOccurrences(selectedSoIndex).endDate
        Dim theDate As DateTime = sDate
        Do While theDate <= eDate
            For j = 0 To shownSoList.specialOccurrences(selectedSoIndex).agentList.Count - 1
                For i = 0 To myShiftPlans.Count - 1
                    If doPeriodsInterfere(sDate, eDate, myShiftPlans(i).validityStart, myShiftPlans(i).validityEnd) Then
                        Dim shiftPlanList As clsShiftPlanList = myShiftPlans(i).shiftplans
                        For j2 = 0 To shiftPlanList.shiftPlans.Count - 1
                            Dim shiftplan As clsShiftPlan = shiftPlanList.shiftPlans(j2)
                            For k = 0 To shiftplan.days.days.Count - 1
                                Dim day As clsShiftPlanDay = shiftplan.days.days(k)
                                For m = 0 To day.agentshifts.agentshifts.Count - 1
                                    If day.agentshifts.agentshifts(m).specialOccurrenceLink = _
                                    shownSoList.specialOccurrences(selectedSoIndex).name Then
                                        day.agentshifts.agentshifts(m).toBeKilled = True
                                    End If
                                Next
                            Next
                        Next
                    End If
                Next
            Next
            theDate = theDate.AddDays(1)
        Loop

        If selectedSoIndex <> -1 Then
            ' The entry is marked killed rather than removed, so the indexes stored in other
            ' nodes' names stay valid until saveChanges removes it.
            shownSoList.specialOccurrences(selectedSoIndex).killed = True
            Dim parentNode As TreeNode = selectedSoNode.Parent
            Dim grandparentNode As TreeNode = parentNode.Parent
            selectedSoNode.Remove()
            ' Emptied month nodes are removed, then emptied year nodes; the root is kept so
            ' displaySOCount still finds Nodes(0).
            If parentNode.Nodes.Count = 0 Then
                parentNode.Remove()
                If grandparentNode.Nodes.Count = 0 Then
                    grandparentNode.Remove()
                End If
            End If

            displaySOCount()
            ' Selection is cleared so a stale node cannot be changed or deleted again.
            tvSO.SelectedNode = Nothing
            btnSODelete.Enabled = False
            madeChanges()
        End If
    End Sub

    Private Sub tbSOName_TextChanged(sender As Object, e As EventArgs) Handles tbSOName.TextChanged
        ' Add is enabled only when the name contains something other than spaces.
        btnSOAdd.Enabled = Trim(tbSOName.Text) <> ""
    End Sub

    Private Sub frmSpecialOccurrences_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close attempt; unsaved edits are offered for saving first.
        makeSaveCheck()
    End Sub

    Private Sub frmSpecialOccurrences_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Edits go to a separate list, so abandoning them leaves mySpecialOccurrences as it was.
        shownSoList = New clsSpecialOccurrenceList(mySpecialOccurrences)
        killAgentShifts = New List(Of clsAgentShift)
        clearSoData()
        ' Details stay hidden until a leaf node is selected or New is clicked.
        pnlSODetails.Visible = False
    End Sub

    Private Sub cmbSoType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSoType.SelectedIndexChanged
        ' Shows an extra hint only for the type whose displayed name is "Internal meeting".
        lblMeetingInfo.Visible = (cmbSoType.Text = "Internal meeting")
        Dim soIndex As Integer = mysett.soTypes.getSoIndex(cmbSoType.Text)
        If soIndex = -1 Then Exit Sub
        Dim officeIndex As Integer
        Dim shiftIndex As Integer
        With mysett.soTypes.soTypes(soIndex)
            officeIndex = -1
            shiftIndex = -1
            ' Preset office and shift come from the type's standard values. When the type has a
            ' standard, the matching combo is locked; a type without a standard office gets fixed
            ' fallback abbreviations. The office is set before the shift because the office
            ' handler reloads the shift list.
            If .standardOffice <> "" Then
                officeIndex = mysett.officetypes.getOfficeTypeIndex(.standardOffice)
                shiftIndex = mysett.shifttypes.getShiftTypeIndex(.standardShift)
            End If
            cbSOOffice.Enabled = .standardOffice = ""
            cbSOShift.Enabled = .standardShift = ""
            If officeIndex = -1 Then officeIndex = mysett.officetypes.getOfficeTypeIndex("Spe")
            If shiftIndex = -1 Then shiftIndex = mysett.shifttypes.getShiftTypeIndex("J")
            cbSOOffice.Text = mysett.officetypes.officetype(officeIndex).name
            cbSOShift.Text = mysett.shifttypes.shifttype(shiftIndex).abbreviation
            showShiftDisplayedString()
        End With
    End Sub

    Private Sub tvSO_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvSO.AfterSelect
        ' Like "so#*" matches only names starting with "so" followed by a digit. Root, year and
        ' month keys do not match, so selecting them hides the panel.
        pnlSODetails.Visible = e.Node.Name Like "so#*"
        If pnlSODetails.Visible Then
            selectedSoNode = e.Node
            ' Mid from position 3 drops the "so" prefix. Example: node "so12" gives index 12.
            selectedSoIndex = CInt(Mid(e.Node.Name, 3))
            btnSOChange.Enabled = selectedSoIndex <> -1
            btnSODelete.Enabled = selectedSoIndex <> -1
            shownSo = shownSoList.specialOccurrences(selectedSoIndex)
            displaySODetails(shownSo)
        End If
    End Sub

    Private Sub btnCreateNewSO_Click(sender As Object, e As EventArgs) Handles btnCreateNewSO.Click
        ' -1 switches the form to creation: Change is disabled and colours are taken from the
        ' selected type.
        selectedSoIndex = -1
        btnSOChange.Enabled = False
        clearSoData()
        pnlSODetails.Visible = True
    End Sub
End Class
