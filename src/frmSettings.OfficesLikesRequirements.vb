' Edits four groups of settings on one form: office types, like settings, daily requirements and
' agents. Each display routine fills list boxes, grids and text fields while dataLoading is True,
' so the grid change handlers skip values written by code. Each list box lists its shown_* list in
' the same order, so a selected index is also the index into that list. Selection handlers store
' that index in a selected_* field, which the button and cell handlers then use. Edits either set
' office_ChangesNotSaved or call madeSettingsChanges(True), and checkbox edits in two grids are
' committed at once.
Imports System.Linq
Imports System.Windows.Forms.ListView

Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "OFFICE TYPE"

    ''' <summary>
    ''' Shows one office type in the text fields and in dgvOfficeTypes, which has one row for each
    ''' entry of shown_ShiftTypeList. The grid must already hold at least that many rows, because
    ''' row i is written as shift type i. Returns False and logs the error if anything throws.
    ''' </summary>
    Public Function displayOffice(ByRef myoffice As clsOfficeType) As Boolean
        Try
            ' Set first so that dgvOfficeTypes_CellValueChanged ignores the values written below
            ' and does not mark the office as changed.
            dataLoading = True

            ' Built fresh for each office. Entry i holds the office's possible-shift index for
            ' shift type i, which is -1 when the office does not offer that shift.
            lookup_ShiftTypeIndex_PossibleIndex = New List(Of Integer)

            With myoffice
                tbOfficeTypeName.Text = .name
                tbOfficeTypeAbbreviation.Text = .abbreviation
                cbOfficeTypeRestr.Checked = .isRestricted
                cbOfficeType_reqCA.Checked = .requiresCompetenceAssessment
                tbCA_ValidMonths.Text = .caValidity
                ' The validity box can only be edited when competence assessment is required.
                tbCA_ValidMonths.Enabled = cbOfficeType_reqCA.Checked
                cbOfficeOperational.Checked = .isOperational
                cbOfficeWorking.Checked = .isWorkingOffice

                lblOfficeTypeTimesUsed.Text = getTimesUsedStr(timesUsed_OfficeType(.abbreviation))

                For i = 0 To shown_ShiftTypeList.shifttype.Count - 1
                    Call lookup_ShiftTypeIndex_PossibleIndex.Add(.possibleShiftTypes.getPossibleShiftIndex(shown_ShiftTypeList.shifttype(i).abbreviation))
                Next
            End With

            ' Each row is either set from the office's possible-shift entry or reset to blank.
            ' Rows are always overwritten, so nothing from the office shown before is left behind.
            For shiftIndex = 0 To shown_ShiftTypeList.shifttype.Count - 1
                Dim possibleIndex = myoffice.possibleShiftTypes.getPossibleShiftIndex(shown_ShiftTypeList.shifttype(shiftIndex).abbreviation)
                If possibleIndex <> -1 Then
                    ' Cell 0 is the "offered" checkbox. Columns 0 to 8 are shaded grey while it is
                    ' ticked, the same rule dgvOfficeTypes_CellValueChanged applies when the user
                    ' toggles it.
                    dgvOfficeTypes.Rows(shiftIndex).Cells(0).Value = True
                    For c = 0 To 8
                        dgvOfficeTypes.Rows(shiftIndex).Cells(c).Style.BackColor = Color.FromArgb(220, 220, 220)
                    Next

                    With myoffice.possibleShiftTypes.possibleShiftTypes(possibleIndex)
                        ' Grid day columns 2 to 8 do not follow the 0-based day numbering. Day 0
                        ' to 5 map to dayIndex 1 to 6, and day 6 wraps to dayIndex 0. For example,
                        ' day 6 writes cell 8 from getDayOfWeek(0).
                        For day = 0 To 6
                            Dim dayIndex As Integer
                            If day = 6 Then
                                dayIndex = 0
                            Else
                                dayIndex = day + 1
                            End If

                            dgvOfficeTypes.Rows(shiftIndex).Cells(2 + day).Value = .weekdays.Contains(getDayOfWeek(dayIndex))
                        Next
                        ' Cell 9 holds the displayed text and also carries the fore and back
                        ' colours. Cell 10 holds the printed text.
                        dgvOfficeTypes.Rows(shiftIndex).Cells(9).Value = .displayed
                        dgvOfficeTypes.Rows(shiftIndex).Cells(9).Style.ForeColor = .foreColor
                        dgvOfficeTypes.Rows(shiftIndex).Cells(9).Style.BackColor = .backColor
                        dgvOfficeTypes.Rows(shiftIndex).Cells(10).Value = .printed
                    End With
                Else
                    For c = 0 To 8
                        dgvOfficeTypes.Rows(shiftIndex).Cells(c).Style.BackColor = Color.White
                    Next
                    ' Cell 1 is not in this list, so its content is left as it is. Only the
                    ' offered box and the seven day boxes are cleared.
                    For Each cc In New Integer() {0, 2, 3, 4, 5, 6, 7, 8}
                        dgvOfficeTypes.Rows(shiftIndex).Cells(cc).Value = False

                    Next
                    dgvOfficeTypes.Rows(shiftIndex).Cells(9).Value = ""
                    dgvOfficeTypes.Rows(shiftIndex).Cells(9).Style.BackColor = Color.White
                    dgvOfficeTypes.Rows(shiftIndex).Cells(10).Value = ""

                End If
            Next

            ' The freshly shown office counts as unchanged until the user edits something.
            office_ChangesNotSaved = False
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayOffice" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub lbOfficeType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbOfficeType.SelectedIndexChanged
        ' Called before selected_OfficeType is overwritten, so madeOfficeSaveCheck still sees the
        ' office that was shown before.
        Call madeOfficeSaveCheck()
        selected_OfficeType = lbOfficeType.SelectedIndex
        If selected_OfficeType <> -1 Then
            ' temp_OfficeType is the item taken from shown_OfficeTypeList at the selected
            ' position. The list box and that list share the same order.
            temp_OfficeType = shown_OfficeTypeList.officetype(selected_OfficeType)
            btnOfficeTypeChange.Enabled = True
            displayOffice(temp_OfficeType)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the displayed-text cell (column 9) opens a colour picker seeded with that
    ''' cell's current colours. The picked colours go back into the cell style, where
    ''' getOfficeTypeFromForm reads them.
    ''' </summary>
    Private Sub dgvOfficeTypes_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOfficeTypes.CellDoubleClick
        If e.ColumnIndex = 9 Then
            Dim frm As New frmColorsSelect(dgvOfficeTypes.Rows(e.RowIndex).Cells(9).Style.ForeColor, dgvOfficeTypes.Rows(e.RowIndex).Cells(9).Style.BackColor)
            If Not frm.cancel Then
                dgvOfficeTypes.Rows(e.RowIndex).Cells(9).Style.BackColor = frm.bColor
                dgvOfficeTypes.Rows(e.RowIndex).Cells(9).Style.ForeColor = frm.fColor
            End If
        End If
        ' Set for a double-click on any cell, not only column 9.
        office_ChangesNotSaved = True
    End Sub

    ''' <summary>
    ''' Only a change in the offered column (0) needs work here. It re-shades columns 0 to 8 of that
    ''' row to match the checkbox. Every change made by the user marks the office as unsaved.
    ''' </summary>
    Private Sub dgvOfficeTypes_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOfficeTypes.CellValueChanged
        If dataLoading Then Exit Sub
        If e.ColumnIndex = 0 Then
            For c = 0 To 8
                ' The cell value is converted to Boolean implicitly. True gives the grey shading,
                ' False gives white.
                If dgvOfficeTypes.Rows(e.RowIndex).Cells(0).Value Then
                    dgvOfficeTypes.Rows(e.RowIndex).Cells(c).Style.BackColor = Color.FromArgb(220, 220, 220)
                Else
                    dgvOfficeTypes.Rows(e.RowIndex).Cells(c).Style.BackColor = Color.White
                End If
            Next
        End If
        office_ChangesNotSaved = True
    End Sub

    ''' <summary>
    ''' A checkbox cell keeps its new value uncommitted until it loses focus. Committing on the
    ''' dirty state makes CellValueChanged fire as soon as the box is clicked, so the row shading
    ''' updates at once.
    ''' </summary>
    Private Sub dgvOfficeTypes_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles dgvOfficeTypes.CurrentCellDirtyStateChanged
        If dgvOfficeTypes.IsCurrentCellDirty Then
            dgvOfficeTypes.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub btnOfficeTypeChange_Click(sender As System.Object, e As System.EventArgs) Handles btnOfficeTypeChange.Click
        Call saveOffice()
    End Sub

    Private Sub btnOfficeTypeAdd_Click(sender As Object, e As System.EventArgs) Handles btnOfficeTypeAdd.Click
        Dim newOffice As New clsOfficeType
        ' The New on the line above is replaced at once by the object built from the form fields.
        newOffice = getOfficeTypeFromForm()

        ' getOfficeTypeFromForm returns Nothing when the months value is not a number.
        If Not IsNothing(newOffice) Then
            ' The new office is appended to the end of the shown list. Nothing here checks whether
            ' the name or abbreviation is already in use.
            shown_OfficeTypeList.officetype.Add(newOffice)
            office_ChangesNotSaved = False
            ' The list box is redrawn from shown_OfficeTypeList so that it includes the new entry.
            Call displayOfficeTypeList(shown_OfficeTypeList)
            Call madeSettingsChanges(True)
        End If
    End Sub

    Private Sub btnOfficeTypeClear_Click(sender As Object, e As System.EventArgs) Handles btnOfficeTypeClear.Click
        Call clearOfficeData()
        office_ChangesNotSaved = True
    End Sub

    ''' <summary>
    ''' Builds a new clsOfficeType from the text fields and the grid, and never changes the office
    ''' being shown. Only ticked rows create a possible-shift entry, so the entries follow grid
    ''' order and skip unticked rows.
    ''' </summary>
    Private Function getOfficeTypeFromForm() As clsOfficeType
        Dim myoffice As New clsOfficeType
        With myoffice
            .name = tbOfficeTypeName.Text
            .abbreviation = tbOfficeTypeAbbreviation.Text
            .isRestricted = cbOfficeTypeRestr.Checked
            .requiresCompetenceAssessment = cbOfficeType_reqCA.Checked
            ' The validity box must hold a number even when competence assessment is unchecked.
            ' Otherwise the office is rejected and Nothing is returned.
            If Not IsNumeric(tbCA_ValidMonths.Text) Then
                myMessage = New frmMessage("e", "Error in format.", "The validity (months) must be a number.", Nothing)
                Return Nothing
            End If
            ' IsNumeric also accepts decimals, and CInt rounds them half to even. For example,
            ' "2.5" is stored as 2 and "3.5" as 4.
            .caValidity = CInt(tbCA_ValidMonths.Text)
            .isOperational = cbOfficeOperational.Checked
            .isWorkingOffice = cbOfficeWorking.Checked

            ' Grid row i is read as shown_ShiftTypeList.shifttype(i), the list displayOffice fills
            ' the rows from.
            For i = 0 To shown_ShiftTypeList.shifttype.Count - 1
                If dgvOfficeTypes.Rows(i).Cells(0).Value Then
                    Dim shft As New clsPossibleShiftType
                    With shft
                        .hasError = False
                        ' The possible shift is named by the shift type's abbreviation.
                        ' displayOffice looks entries up again by that same abbreviation.
                        .name = shown_ShiftTypeList.shifttype(i).abbreviation
                        For day = 0 To 6
                            Dim dayIndex As Integer
                            If day = 6 Then
                                dayIndex = 0
                            Else
                                dayIndex = day + 1
                            End If
                            ' Uses the same day mapping as displayOffice: the box in cell 2 + day
                            ' stands for getDayOfWeek(dayIndex). For example, a row with cells 2
                            ' and 8 ticked gets getDayOfWeek(1) and getDayOfWeek(0).
                            If dgvOfficeTypes.Rows(i).Cells(2 + day).Value Then
                                Call .weekdays.Add(getDayOfWeek(dayIndex))
                            End If
                            ' These four values do not depend on day. They are assigned on each of
                            ' the seven passes, and every pass gives the same result.
                            .displayed = dgvOfficeTypes.Rows(i).Cells(9).Value
                            .printed = dgvOfficeTypes.Rows(i).Cells(10).Value
                            .backColor = dgvOfficeTypes.Rows(i).Cells(9).Style.BackColor
                            .foreColor = dgvOfficeTypes.Rows(i).Cells(9).Style.ForeColor
                        Next
                    End With
                    .possibleShiftTypes.possibleShiftTypes.Add(shft)
                End If
            Next
        End With
        Return myoffice
    End Function

#End Region

#Region "LIKE SETTINGS"

    ''' <summary>
    ''' Shows the like settings in lbLikeSettings by code. shown_LikeSettings is built from lst with
    ''' the clsLikeSettingList constructor, and the list box is filled from it, so list position i
    ''' matches likeSetting(i).
    ''' </summary>
    Public Function displayLikeSettingsList(ByRef lst As clsLikeSettingList) As Boolean
        Try
            dataLoading = True

            shown_LikeSettings = New clsLikeSettingList(lst)

            ' The loop runs over an array that holds one list box.
            For Each lb In New ListBox() {lbLikeSettings}
                With lb.Items
                    .Clear()
                    For i = 0 To shown_LikeSettings.likeSetting.Count - 1
                        Call .Add(shown_LikeSettings.likeSetting(i).code)
                    Next
                End With
            Next

            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayLikeSettingsList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub lbLikeSettings_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbLikeSettings.SelectedIndexChanged
        selected_LikeSetting = lbLikeSettings.SelectedIndex
        ' The Change button is usable only while an entry is selected, because it writes to the
        ' selected index.
        btnLikesChange.Enabled = selected_LikeSetting <> -1
        If Not selected_LikeSetting = -1 Then
            tbLikeCode.Text = shown_LikeSettings.likeSetting(selected_LikeSetting).code
            tbLikeDescription.Text = shown_LikeSettings.likeSetting(selected_LikeSetting).description
        End If
    End Sub

    Private Sub btnLikesChange_Click(sender As System.Object, e As System.EventArgs) Handles btnLikesChange.Click
        ' Entries are written only when the code box is not empty and an entry is selected. And
        ' evaluates both operands.
        If areLikeEntriesOK() And selected_LikeSetting <> -1 Then
            Dim [like] As clsLikeSetting = getLikeFromForm()
            ' The form values replace the entry at the same position in shown_LikeSettings and in
            ' the list box, which keeps the two aligned.
            shown_LikeSettings.likeSetting(selected_LikeSetting) = [like]
            lbLikeSettings.Items(selected_LikeSetting) = [like].code
        End If
    End Sub

    Private Sub btnLikesAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnLikesAdd.Click
        If areLikeEntriesOK() Then
            Dim [like] As clsLikeSetting = getLikeFromForm()
            ' Appended to the list and to the list box together, so the new item has the same
            ' index in both.
            shown_LikeSettings.likeSetting.Add([like])
            lbLikeSettings.Items.Add([like].code)

        End If
    End Sub

    Private Sub btnLikesClear_Click(sender As System.Object, e As System.EventArgs) Handles btnLikesClear.Click
        tbLikeCode.Text = ""
        tbLikeDescription.Text = ""
    End Sub

    ''' <summary>
    ''' The only check is that the code is not empty. A blank description, or a code that is already
    ''' used, is accepted.
    ''' </summary>
    Private Function areLikeEntriesOK() As Boolean
        If tbLikeCode.Text = "" Then Return False
        Return True
    End Function

    Private Function getLikeFromForm() As clsLikeSetting
        Dim [like] As New clsLikeSetting
        With [like]
            .code = tbLikeCode.Text
            .description = tbLikeDescription.Text
        End With
        Return [like]
    End Function

#End Region

#Region "DAILY REQUIREMENTS"

    ''' <summary>
    ''' Fills lbRequirements with the names of the daily requirement sets.
    ''' shown_DailyRequirementsList is built from drl, and the list items are read from drl itself,
    ''' so the two lists are taken to have the same count and order.
    ''' </summary>
    Public Function displayDailyRequirementsList(ByRef drl As clsDailyRequirementsList) As Boolean
        Try
            dataLoading = True

            shown_DailyRequirementsList = New clsDailyRequirementsList(drl)

            For Each lb In New ListBox() {lbRequirements}
                With lb.Items
                    .Clear()
                    For i = 0 To drl.dailyrequirements.Count - 1
                        Call .Add(drl.dailyrequirements(i).name)
                    Next
                End With
            Next

            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftTypeList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub lbRequirements_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbRequirements.SelectedIndexChanged
        selected_DailyRequirements = lbRequirements.SelectedIndex
        ' The requirement editor panel is shown only while a requirement set is selected.
        pnlRequirements.Visible = selected_DailyRequirements <> -1
        If selected_DailyRequirements <> -1 Then
            displayDailyRequirements(shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dgvRequirements from one requirement set, with one row per requirement. Column 0
    ''' holds the amount, and option j goes in column j + 1 as its display() text. The other
    ''' handlers call this again after each structural change, so the grid always matches the data.
    ''' </summary>
    Public Function displayDailyRequirements(ByRef myDailyRequirements As clsDailyRequirements) As Boolean
        Try
            dataLoading = True

            tbRequirementName.Text = myDailyRequirements.name
            tbRequirementAbbreviation.Text = myDailyRequirements.abreviation
            ' Existing rows are removed first, so calling this again after an edit leaves no rows
            ' from before.
            dgvRequirements.Rows.Clear()
            With myDailyRequirements
                For i = 0 To .requirement.Count - 1
                    With .requirement(i)
                        Dim rowIndex = dgvRequirements.Rows.Add
                        dgvRequirements.Rows(rowIndex).Cells(0).Value = CStr(.amount)

                        ' Option cells cannot be typed into. Options are set only through the
                        ' office and shift combo boxes and the buttons.
                        For j = 0 To .requirementoption.Count - 1
                            dgvRequirements.Rows(rowIndex).Cells(j + 1).Value = .requirementoption(j).display()
                            dgvRequirements.Rows(rowIndex).Cells(j + 1).ReadOnly = True
                        Next
                        ' Columns past the options are read-only too, so only column 0 can be
                        ' edited. For example, with 2 options and 5 columns, columns 1 and 2 show
                        ' the options and columns 3 and 4 stay empty.
                        For j = .requirementoption.Count + 1 To dgvRequirements.Columns.Count - 1
                            dgvRequirements.Rows(rowIndex).Cells(j).ReadOnly = True
                        Next

                    End With
                Next
            End With

            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayDailyRequirements" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Handles edits to the amount column. The value is read from the first selected cell, and the
    ''' row comes from selected_Requirement, which dgvRequirements_CellClick sets.
    ''' </summary>
    Private Sub dgvRequirements_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRequirements.CellValueChanged
        If dataLoading Then Exit Sub
        If e.ColumnIndex = 0 Then
            Dim nVotesInt As Integer = 0
            ' Text that is not numeric counts as 0, so it leads to the same delete prompt as
            ' typing 0.
            If IsNumeric(dgvRequirements.SelectedCells(0).Value) Then
                nVotesInt = CInt(dgvRequirements.SelectedCells(0).Value)
            End If

            If nVotesInt = 0 Then
                myMessage = New frmMessage("q", "Zero amount detected.", "Setting the amount to 0 will erase that line." & vbCrLf & vbCrLf & "Do you want to continue?", {"Yes", "No"})
                If myMessage.answer = "Yes" Then
                    ' Removing the requirement shifts the rows below it up by one. The grid is
                    ' rebuilt just below so that its rows match again.
                    shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement.RemoveAt(selected_Requirement)
                Else
                    With shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement)
                        ' If the user declines, the amount is reset to 1 instead of keeping the 0
                        ' that was typed.
                        .amount = 1
                    End With
                End If

                ' The rebuild sets dataLoading, so the values it writes do not come back into this
                ' handler.
                displayDailyRequirements(shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements))
            Else
                ' Any other number, including a negative one, is stored as typed without redrawing
                ' the grid.
                shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).amount = nVotesInt
            End If
        End If

    End Sub

    Private Sub dgvRequirements_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRequirements.CellClick
        ' A click on a column header (row -1) names no requirement.
        If e.RowIndex = -1 Then Exit Sub
        ' This row index is used as the requirement index, because displayDailyRequirements adds
        ' rows in requirement order.
        selected_Requirement = e.RowIndex

        Dim officeIndex As Integer = -1
        Dim shiftIndex As Integer = -1

        ' Column 0 is the amount, so no option is selected there. Any other column c stands for
        ' option c - 1.
        If e.ColumnIndex = 0 Then
            selected_RequirementOption = -1
        Else
            selected_RequirementOption = e.ColumnIndex - 1
            ' Clicking past the last option leaves both indices at -1, so both combo boxes are
            ' cleared.
            If selected_RequirementOption < shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption.Count Then

                Dim requirementOffice = shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption(selected_RequirementOption).officetype
                Dim requirementShift = shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption(selected_RequirementOption).shifttype
                ' The office is looked up by its stored abbreviation in mysett.officetypes. The
                ' shift is looked up in that office's possible-shift list, and only if the office
                ' was found.
                officeIndex = mysett.officetypes.getOfficeTypeIndex(requirementOffice)
                If officeIndex > -1 Then
                    shiftIndex = mysett.officetypes.officetype(officeIndex).getPossibleShiftTypeIndex(requirementShift)
                End If
            End If
        End If
        ' The office is set before the shift. The office combo's change handler passes
        ' cbRequirementShift to displayShiftTypes for the new office, and only after that is the
        ' shift index applied.
        cbRequirementOffice.SelectedIndex = officeIndex
        cbRequirementShift.SelectedIndex = shiftIndex
    End Sub

    ''' <summary>
    ''' Deletes the option in the selected cell. The options to its right move one place left when
    ''' the grid is redrawn. For example, clearing B[D] from A[N], B[D], C[E] leaves A[N] in column
    ''' 1 and C[E] in column 2.
    ''' </summary>
    Private Sub btnRequirementClearCell_Click(sender As System.Object, e As System.EventArgs) Handles btnRequirementClearCell.Click
        dgvRequirements.SelectedCells(0).Value = ""
        cbRequirementOffice.SelectedIndex = -1
        cbRequirementShift.SelectedIndex = -1

        With shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement)
            ' selected_RequirementOption comes from the last cell click and is -1 for the amount
            ' column.
            .requirementoption.RemoveAt(selected_RequirementOption)
            If .requirementoption.Count = 0 Then
                myMessage = New frmMessage("q", "No options left.", "There are no options left." & vbCrLf & vbCrLf & "Do you want to delete the line?", {"Yes", "No"})
                ' If the user answers No, the requirement is kept with no options. It then shows
                ' only its amount.
                If myMessage.answer = "Yes" Then
                    shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement.RemoveAt(selected_Requirement)
                End If
            End If
        End With
        displayDailyRequirements(shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements))
        Call madeSettingsChanges(True)
    End Sub

    ''' <summary>
    ''' Writes the office and shift chosen in the combo boxes into the selected cell's requirement.
    ''' col is the grid column of the selected cell and is compared with the option count.
    ''' </summary>
    Private Sub btnRequirementChange_Click(sender As System.Object, e As System.EventArgs) Handles btnRequirementChange.Click
        Dim officeString As String = ""
        Dim shiftString As String = ""
        Dim reqString = getDisplayStringFromForm(officeString, shiftString)

        Dim col = dgvRequirements.SelectedCells(0).ColumnIndex

        Dim reqOption As New clsDailyRequirementOption(officeString, shiftString)
        ' When col is past the last option index, the option is appended and col becomes the new
        ' last index. For example, with 2 options and the cell in column 3, 3 > 1, so the option
        ' is added as index 2 and written to column 3.
        If col > shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption.Count - 1 Then
            shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption.Add(reqOption)
            col = shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption.Count - 1
        Else
            shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(selected_Requirement).requirementoption(col) = reqOption
        End If

        ' Only this one cell is updated, so the grid is not rebuilt and the current selection
        ' stays.
        dgvRequirements.Rows(dgvRequirements.SelectedCells(0).RowIndex).Cells(col + 1).Value = reqString

        Call madeSettingsChanges(True)
    End Sub

    ''' <summary>
    ''' Adds a new requirement row with amount 1 and one option made from the combo boxes. It goes
    ''' at the end of the selected set.
    ''' </summary>
    Private Sub btnRequirementAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnRequirementAdd.Click
        Dim officeString As String = ""
        Dim shiftString As String = ""
        Dim reqString = getDisplayStringFromForm(officeString, shiftString)

        ' The count before Add is the index the new requirement will have.
        Dim rowIndex = shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement.Count

        shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement.Add(New clsDailyRequirement)
        With shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements).requirement(rowIndex)
            .amount = 1
            Call .requirementoption.Add(New clsDailyRequirementOption(officeString, shiftString))

        End With

        ' The grid is rebuilt so that the new row appears with its cells set read-only.
        displayDailyRequirements(shown_DailyRequirementsList.dailyrequirements(selected_DailyRequirements))

        Call madeSettingsChanges(True)
    End Sub

    Private Function getDisplayStringFromForm(ByRef officeString As String, ByRef shiftString As String) As String
        ' Both combo boxes need a selection, because an index of -1 fails in these lookups. The
        ' office combo lists shown_OfficeTypeList, so the office is read there. The shift index
        ' is read from the selected office's possible shift list, not from the global
        ' shift type list. For example, abbreviation A with shift N returns "A[N]", the same form
        ' as option cells.
        officeString = shown_OfficeTypeList.officetype(cbRequirementOffice.SelectedIndex).abbreviation
        shiftString = shown_OfficeTypeList.officetype(cbRequirementOffice.SelectedIndex).possibleShiftTypes.possibleShiftTypes(cbRequirementShift.SelectedIndex).name
        Return officeString & "[" & shiftString & "]"
    End Function

    Private Sub cbRequirementOffice_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbRequirementOffice.SelectedIndexChanged
        Dim selectedOffice = cbRequirementOffice.SelectedIndex
        ' With no office selected, the shift combo keeps whatever it listed before.
        If selectedOffice <> -1 Then
            displayShiftTypes(shown_OfficeTypeList.officetype(selectedOffice), cbRequirementShift)

        End If
    End Sub

#End Region


#Region "AGENTS"

    ''' <summary>
    ''' Shows the agents in lbAgents as name followed by forename. shown_AgentList is built from al,
    ''' and the list is filled from it, so list position i matches agents(i).
    ''' </summary>
    Public Function displayAgentList(ByRef al As clsAgentList) As Boolean
        Try
            dataLoading = True

            shown_AgentList = New clsAgentList(al)

            For Each lb In New ListBox() {lbAgents}
                With lb.Items
                    .Clear()
                    For i = 0 To shown_AgentList.agents.Count - 1
                        Call .Add(shown_AgentList.agents(i).name & " " & shown_AgentList.agents(i).foreName)
                    Next
                End With
            Next

            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftTypeList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub lbAgents_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbAgents.SelectedIndexChanged
        selected_Agent = lbAgents.SelectedIndex
        ' The agent editor panel is visible only while an agent is selected.
        pnlAgents.Visible = selected_Agent <> -1
        If Not selected_Agent = -1 Then
            ' temp_AgentThe is the item at the selected position in shown_AgentList. The Change
            ' button is enabled once an agent has been picked.
            temp_Agent = shown_AgentList.agents(selected_Agent)
            btnAgentChange.Enabled = True
            displayAgent(temp_Agent)
        End If
    End Sub

    ''' <summary>
    ''' Copies one agent's fields and role flags into the editor and then draws its working periods.
    ''' Returns False and logs the error if anything throws.
    ''' </summary>
    Public Function displayAgent(ByRef myAgent As clsAgent) As Boolean
        Try
            dataLoading = True
            With myAgent
                tbAgentName.Text = .name
                tbAgentForename.Text = .foreName
                tbAgentAbbreviation.Text = .abbreviation
                tbAgentAbbreviationShort.Text = .abbreviationShort
                tbAgentAbbreviationCTIE.Text = .abbreviationCTIE
                ' The birth date is shown as a two-digit day, two-digit month and four-digit year,
                ' separated by dots.
                tbAgentDOB.Text = .dateOfBirth.ToString("dd.MM.yyyy")
                cbAgentExtraSoldeManager.Checked = .isExtraSoldeManager
                cbAgentCongeManager.Checked = .isCongeManager
                cbAgentShiftplanManager.Checked = .isShiftplanManager
                cbAgentSettingsManager.Checked = .isSettingsManager
                cbAgentMeetingManager.Checked = .isMeetingManager
                cbisCompetenceAssessor.Checked = .isCompetenceAssessor
                cbAgentVirtual.Checked = .isVirtualAgent
                cbAgentCongeCounted.Checked = .isCongeCounted
                cbAgentReadOnly.Checked = .isReadOnlyAgent
                ' displayWorkingperiods sets dataLoading and clears it again itself. By the time
                ' the next line runs, the flag is already False.
                displayWorkingperiods(.workPeriods)
            End With
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayAgent" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dgvAgentHistory with one row per working period. Columns 1 to 6 hold the period's
    ''' date, hours per week, congePolitique and three flags. After those, each office the agent may
    ''' work in ticks that office's column.
    ''' </summary>
    Public Function displayWorkingperiods(ByVal myPeriods As clsWorkingPeriodList) As Boolean
        Try
            dataLoading = True
            Dim rowIndex As Integer
            ' The selection is cleared before and after the rebuild, so no row is left selected
            ' once the rows have been added.
            dgvAgentHistory.ClearSelection()
            dgvAgentHistory.Rows.Clear()
            For i = 0 To myPeriods.workingPeriod.Count - 1
                With myPeriods.workingPeriod(i)
                    rowIndex = dgvAgentHistory.Rows.Add
                    dgvAgentHistory.Rows(rowIndex).Height = 20

                    ' Column 0 is ticked for every period that is loaded.
                    dgvAgentHistory.Rows(rowIndex).Cells(0).Value = True
                    dgvAgentHistory.Rows(rowIndex).Cells(1).Value = .periodDate.ToString("dd.MM.yyyy")
                    dgvAgentHistory.Rows(rowIndex).Cells(2).Value = .hoursPerWeek
                    dgvAgentHistory.Rows(rowIndex).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    dgvAgentHistory.Rows(rowIndex).Cells(3).Value = .congePolitique
                    dgvAgentHistory.Rows(rowIndex).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    dgvAgentHistory.Rows(rowIndex).Cells(4).Value = .isTrainee
                    dgvAgentHistory.Rows(rowIndex).Cells(5).Value = .hasHoraireMobile
                    dgvAgentHistory.Rows(rowIndex).Cells(6).Value = .isShownOnShiftPlan
                    ' Column 7 is filled only when whoami equals "MET". Otherwise that cell keeps
                    ' its default value.
                    If whoami = "MET" Then dgvAgentHistory.Rows(rowIndex).Cells(7).Value = .isWarningSupervisor

                    For j = 0 To .possibleOfficeTypes.possibleOffices.Count - 1
                        ' Office abbreviations that are not in shown_OfficeTypeList are skipped
                        ' without a log entry.
                        Dim index As Integer = shown_OfficeTypeList.getOfficeTypeIndex(.possibleOfficeTypes.possibleOffices(j).officeAbbr)
                        If index > -1 Then
                            ' Maps the office's position in shown_OfficeTypeList to its grid
                            ' column. An office that is in the list but has no column (-1) is
                            ' logged as an error and left unticked.
                            Dim colindex As Integer = dgv_AgentOfficeOfficeIndex_ColIndex(index)
                            If colindex <> -1 Then
                                dgvAgentHistory.Rows(rowIndex).Cells(colindex).Value = True
                            Else
                                MyLog.NewError("displayWorkingperiods: Invalid office found: " & .possibleOfficeTypes.possibleOffices(j).officeAbbr)
                            End If
                        End If
                    Next
                End With
            Next

            dgvAgentHistory.ClearSelection()
            dataLoading = False
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayWorkingperiods" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Commits checkbox edits as soon as they are clicked, as dgvOfficeTypes does, so
    ''' CellValueChanged fires without waiting for the cell to lose focus.
    ''' </summary>
    Private Sub dgvAgentHistory_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles dgvAgentHistory.CurrentCellDirtyStateChanged
        If dgvAgentHistory.IsCurrentCellDirty Then
            dgvAgentHistory.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

#End Region

End Class
