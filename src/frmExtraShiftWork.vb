''' <summary>
''' A form for editing a working list of extra shift work entries, which is saved back on request.
''' On load it builds shown_ExtraShiftWorkList from the global myExtraShiftWork and lists each
''' entry; selecting an entry fills the editor fields. Add and change build an entry through
''' readDataFromForm, which returns Nothing unless isFormDataOK passes. Delete removes the entry
''' from both the list and the listbox. saveChanges rebuilds myExtraShiftWork from the working list
''' and writes it to XML. Field handlers set unsavedChanges, which the closing prompt checks.
''' </summary>
Public Class frmExtraShiftWork
    ''' <summary>
    ''' Entries here line up index for index with lbExtraWorkList items, because displayESWList
    ''' fills the listbox in list order and delete removes the same index from both.
    ''' </summary>
    Private shown_ExtraShiftWorkList As clsExtraShiftWorkList

    ''' <summary>
    ''' Set only by checkMinutes and read by isFormDataOK; it is True only when the minutes text
    ''' parses to a whole number of 1 or more.
    ''' </summary>
    Private minutesOK As Boolean = False

    Private Sub lbExtraWorkList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbExtraWorkList.SelectedIndexChanged
        selected_EswIndex = lbExtraWorkList.SelectedIndex

        btnChange.Enabled = (selected_EswIndex <> -1)
        btnDelete.Enabled = (selected_EswIndex <> -1)

        If selected_EswIndex <> -1 Then
            ' The control writes in displayESWDetails fire the change handlers, so that method
            ' restores unsavedChanges afterwards.
            displayESWDetails(shown_ExtraShiftWorkList.extraShiftWorkList.Item(selected_EswIndex))
        End If

    End Sub

    ''' <summary>
    ''' Runs parallel to cbShiftSelect items, so combo index i describes displayed_agentshifts(i).
    ''' Non-operational shifts are filtered out, so indices do not match getAgentShifts' result.
    ''' </summary>
    Private displayed_agentshifts As List(Of clsAgentShift)
    Private selected_EswIndex As Integer = -1
    Private unsavedChanges As Boolean = False

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If selected_EswIndex <> -1 Then
            ' Nothing is removed unless the answer is "Yes".
            myMessage = New frmMessage("q", "Delte confirmation required", "Do you really want to delete this entry?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                shown_ExtraShiftWorkList.extraShiftWorkList.RemoveAt(selected_EswIndex)
                ' The same index is removed from both collections to keep them aligned.
                lbExtraWorkList.Items.RemoveAt(selected_EswIndex)
                unsavedChanges = True
            End If
        End If
    End Sub

    Private Sub tbWorkMinutes_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbWorkMinutes.TextChanged
        checkMinutes()
        unsavedChanges = True
    End Sub

    Private Sub cbAgentSelect_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbAgentSelect.SelectedIndexChanged
        displayShifts()
        unsavedChanges = True
    End Sub

    Private Sub datWorkDate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles datWorkDate.ValueChanged
        displayShifts()
        unsavedChanges = True
    End Sub

    Private Sub btnAddasNew_Click(sender As System.Object, e As System.EventArgs) Handles btnAddasNew.Click
        Dim esw As clsExtraShiftWork

        esw = readDataFromForm()
        If Not IsNothing(esw) Then
            shown_ExtraShiftWorkList.extraShiftWorkList.Add(esw)
            displayESWList()
            unsavedChanges = True
        Else
            Return
        End If
    End Sub

    Private Sub btnChange_Click(sender As System.Object, e As System.EventArgs) Handles btnChange.Click
        Dim esw As clsExtraShiftWork

        If selected_EswIndex <> -1 Then

            esw = readDataFromForm()
            If Not IsNothing(esw) Then

                ' The selected slot is replaced by a new object built from the form data rather
                ' than edited in place.
                shown_ExtraShiftWorkList.extraShiftWorkList.Item(selected_EswIndex) = New clsExtraShiftWork(esw)
                displayESWList()
                unsavedChanges = True
            Else
                Return
            End If
        End If
    End Sub

    Private Sub btnclear_Click(sender As System.Object, e As System.EventArgs) Handles btnclear.Click
        clearFields()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        saveChanges()
    End Sub

    Private Sub displayESWList()
        Dim i As Integer
        With lbExtraWorkList.Items
            .Clear()
            ' Each item reads "dd.MM.yyyy: agentAbbr" in list order.
            For i = 0 To shown_ExtraShiftWorkList.extraShiftWorkList.Count - 1
                .Add(shown_ExtraShiftWorkList.extraShiftWorkList.Item(i).shiftDate.ToString("dd.MM.yyyy") & ": " & shown_ExtraShiftWorkList.extraShiftWorkList.Item(i).agentAbbr)
            Next
        End With
    End Sub

    Private Sub displayESWDetails(ByRef esw As clsExtraShiftWork)
        Dim agent_index As Integer
        Dim shift_index As Integer
        ' Setting the agent, date and text fields below fires handlers that set unsavedChanges;
        ' the saved value is restored at the end so that merely viewing an entry does not count as
        ' a change.
        Dim wasUnsaved As Boolean = unsavedChanges
        agent_index = mysett.agents.getAgentIndex(esw.agentAbbr)
        ' Changing the agent or date reruns displayShifts, so the loop below searches the shifts
        ' of this entry's agent and date. If none match, the combo keeps displayShifts'
        ' preselected first item or stays empty.
        cbAgentSelect.SelectedIndex = agent_index

        datWorkDate.Value = esw.shiftDate
        For shift_index = 0 To cbShiftSelect.Items.Count - 1
            If displayed_agentshifts(shift_index).officetype = esw.officeAbbr AndAlso displayed_agentshifts(shift_index).shifttype = esw.shiftAbbr Then
                cbShiftSelect.SelectedIndex = shift_index
                Exit For
            End If
        Next
        ' This also fires tbWorkMinutes_TextChanged, which revalidates the minutes.
        tbWorkMinutes.Text = esw.durationMinutes
        tbComment.Text = esw.comment
        unsavedChanges = wasUnsaved
    End Sub

    Private Sub clearFields()
        ' This reruns displayShifts, which empties the shift combo.
        cbAgentSelect.SelectedIndex = -1
        cbShiftSelect.SelectedIndex = -1
        tbWorkMinutes.Text = ""
        tbComment.Text = ""
    End Sub

    Private Sub saveChanges()
        myExtraShiftWork = New clsExtraShiftWorkList(shown_ExtraShiftWorkList)
        myExtraShiftWork.saveToXmlFile("")
        unsavedChanges = False
    End Sub

    Private Sub checkMinutes()
        Dim minutes As Integer
        minutesOK = False
        Try

            If Trim(tbWorkMinutes.Text) = "" Then
                lblMinutes.Text = " field is empty"
                Return
            End If

            ' Non-numeric or out-of-range text throws here; the handler below reports it and
            ' minutesOK stays False.
            minutes = CType(tbWorkMinutes.Text, Integer)

            ' Negative numbers match no case, so the label keeps its previous text and minutesOK
            ' stays False. Example: 135 gives 135 \ 60 = 2 and 135 Mod 60 = 15, shown as "= 2h
            ' 15min"; 60 gives "= 1h 0min".
            Select Case minutes
                Case 0
                    lblMinutes.Text = " value cannot be zero"
                Case 1 To 59
                    lblMinutes.Text = "= " & minutes & "min"
                    minutesOK = True
                Case Is > 59
                    lblMinutes.Text = "= " & (minutes \ 60).ToString("#") & "h " & (minutes Mod 60).ToString("0") & "min"
                    minutesOK = True
            End Select

        Catch ex As Exception
            lblMinutes.Text = " value has error"
        End Try
    End Sub

    Private Sub frmExtraShiftWork_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' "Yes" saves and lets the form close, "Cancel" keeps it open, and "No" discards the
        ' changes and closes.
        If unsavedChanges Then
            myMessage = New frmMessage("i", "Unsaves changes found", "There are unsaves changes. " + vbCrLf + "Do you want to save them before closing the form?", {"Yes", "No", "Cancel"})
            Select Case myMessage.answer
                Case "Yes"
                    saveChanges()
                Case "Cancel"
                    e.Cancel = True
                Case "No"
                    unsavedChanges = False
            End Select
        End If

    End Sub

    Private Sub frmExtraShiftWork_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Edits go to this separate list, and myExtraShiftWork is only rebuilt by saveChanges.
        shown_ExtraShiftWorkList = New clsExtraShiftWorkList(myExtraShiftWork)
        displayESWList()
        ' This sets the minutes label and minutesOK for the empty starting text.
        checkMinutes()
    End Sub

    Private Sub displayShifts()
        Dim shiftList As List(Of clsAgentShift)
        Dim selectedDate As Date
        Dim selectedAgent As String

        ' Without an agent the combo is emptied, but displayed_agentshifts keeps its old content.
        If cbAgentSelect.SelectedIndex = -1 Then
            cbShiftSelect.Items.Clear()
            Return
        End If

        selectedDate = datWorkDate.Value
        selectedAgent = mysett.agents.agents.Item(cbAgentSelect.SelectedIndex).abbreviation

        shiftList = getAgentShifts(selectedDate, selectedAgent, False)

        displayed_agentshifts = New List(Of clsAgentShift)

        cbShiftSelect.Items.Clear()
        For i As Integer = 0 To shiftList.Count - 1
            ' Only shifts in operational offices are shown, and each one is added to the combo and
            ' to displayed_agentshifts together.
            If mysett.officetypes.getOffice(shiftList(i).officetype).isOperational Then
                displayed_agentshifts.Add(shiftList(i))
                cbShiftSelect.Items.Add(getAgentShiftLongDisplay(shiftList(i)))
            End If
        Next

        lblNoShift.Visible = (cbShiftSelect.Items.Count = 0)

        If cbShiftSelect.Items.Count > 0 Then
            ' The first remaining shift is preselected so that a shift is chosen by default.
            cbShiftSelect.SelectedIndex = 0
        End If
    End Sub

    Private Function readDataFromForm() As clsExtraShiftWork
        ' Invalid input returns Nothing, and both callers then return without showing a message.
        If Not isFormDataOK() Then
            Return Nothing
        End If

        Dim agentIndex As Integer
        Dim shiftIndex As Integer
        Dim esw As New clsExtraShiftWork

        agentIndex = Me.cbAgentSelect.SelectedIndex
        shiftIndex = Me.cbShiftSelect.SelectedIndex

        esw.agentAbbr = mysett.agents.agents(agentIndex).abbreviation
        esw.shiftDate = Me.datWorkDate.Value
        esw.officeAbbr = displayed_agentshifts(shiftIndex).officetype
        esw.shiftAbbr = displayed_agentshifts(shiftIndex).shifttype
        ' tbWorkMinutes_TextChanged reruns checkMinutes on every edit, so passing minutesOK means
        ' this text already parsed to a positive integer.
        esw.durationMinutes = CInt(Me.tbWorkMinutes.Text)
        esw.comment = Me.tbComment.Text

        Return esw
    End Function

    ''' <summary>
    ''' All four conditions are required: an agent, a shift, valid minutes and a non-blank comment.
    ''' </summary>
    Private Function isFormDataOK() As Boolean
        If Me.cbAgentSelect.SelectedIndex = -1 Then
            Return False
        End If
        If Me.cbShiftSelect.SelectedIndex = -1 Then
            Return False
        End If
        If Not minutesOK Then
            Return False
        End If
        If Trim(tbComment.Text) = "" Then
            Return False
        End If
        Return True
    End Function


End Class
