' Holds editable working copies of the settings lists, fills the shift-type and office-type
' controls from them, and writes them back to mysett and to the files on save.
' displayShiftTypeList and displayOfficeTypeList each copy a list into its shown_ property and
' rebuild their list boxes and grids from that copy. The shift-type handlers load the selected
' entry into the editor fields and write validated edits back into the shown list. Each accepted
' edit calls madeSettingsChanges, so makeSaveCheck or madeOfficeSaveCheck can ask the user before
' unsaved work is dropped. saveChanges checks the leave-wish limit boxes, copies every shown list
' into mysett, saves it, then updates the soldes of listed agents and saves each shift plan.
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    Public Property settingsAreGeneral() As Boolean
        Get
            Return _settingsAreGeneral
        End Get
        Set(ByVal value As Boolean)
            ' changeSettingsInfo runs on every assignment, even when the new value equals the old
            ' one.
            _settingsAreGeneral = value
            changeSettingsInfo()
        End Set
    End Property

#Region "shifttype"

    ''' <summary>
    ''' The shown_ lists are the form's working copies: edits land here, and only saveChanges copies
    ''' them into mysett.
    ''' </summary>
    Public Property shown_ShiftTypeList() As clsShiftTypeList
    ''' <summary>
    ''' Holds the list box index, so -1 means no shift type is selected.
    ''' </summary>
    Public Property selected_ShiftType() As Integer
    Public Property temp_ShiftType() As clsShiftType

#End Region

#Region "officetype"

    Public Property shown_OfficeTypeList() As clsOfficeTypeList
    Public Property selected_OfficeType() As Integer
    Public Property temp_OfficeType() As clsOfficeType
    Public Property lookup_ShiftTypeIndex_PossibleIndex() As List(Of Integer)

#End Region

#Region "likesettings"

    Public Property shown_LikeSettings() As clsLikeSettingList
    Public Property selected_LikeSetting() As Integer
    Public Property temp_LikeSettin() As clsLikeSetting

#End Region

#Region "requirements"

    Public Property shown_DailyRequirementsList() As clsDailyRequirementsList
    Public Property selected_DailyRequirements() As Integer
    Public Property selected_Requirement() As Integer
    Public Property selected_RequirementOption() As Integer

#End Region

#Region "Agent"

    Public Property shown_AgentList() As clsAgentList
    Public Property selected_Agent() As Integer
    Public Property temp_Agent() As clsAgent
    Public Property shown_shiftPlanAgentOrder() As clsShiftPlanAgentOrder
    Public Property shwon_shiftPlanHighlights() As clsShiftPlanHighlights

#End Region

#Region "Vakanz"

    Public Property shown_VakanzList() As clsVakanzList
    Public Property selected_VakanzType() As Integer
    Public Property temp_VakanzType() As clsVakanz

#End Region


#Region "GENERAL Settings"
    Public Property shown_GeneralSettings() As clsgeneralSettings
#End Region


    ''' <summary>
    ''' Calling with False marks the settings as saved; the default True marks them as changed.
    ''' </summary>
    Private Sub madeSettingsChanges(Optional ByVal notSaved As Boolean = True)
        settings_ChangesNotSaved = notSaved
    End Sub

    ''' <summary>
    ''' The office name comes from the shown list at selected_OfficeType, so the selection must
    ''' still point at the edited office when this runs.
    ''' </summary>
    Private Sub madeOfficeSaveCheck()
        If office_ChangesNotSaved Then
            myMessage = New frmMessage("q", "Unsaved changes detected", "The changes you made for office " & shown_OfficeTypeList.officetype(selected_OfficeType).name & " were not saved." & vbCrLf & vbCrLf & _
                                       "Do you want to save the changes now?", {"Yes", "No"})
            ' The answer is read as soon as the message is created; only "Yes" saves the office.
            If myMessage.answer = "Yes" Then
                saveOffice()
            End If
            ' The flag is cleared after either answer, so leaving the tab asks once per set of
            ' office edits.
            office_ChangesNotSaved = False
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as madeOfficeSaveCheck, but for the whole settings form; the flag is cleared
    ''' whatever the answer.
    ''' </summary>
    Private Sub makeSaveCheck()
        If settings_ChangesNotSaved Then
            myMessage = New frmMessage("q", "Unsaved changes detected", "The settings have been modified after they were last saved." & vbCrLf & vbCrLf & _
                                       "Do you want to save the changes now?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                saveChanges()
            End If
            settings_ChangesNotSaved = False
        End If
    End Sub

    Private Sub saveChanges()
        ' The leave-wish limits are checked first, so that a bad box leaves every file unwritten.
        For Each limitBox As TextBox In {tb_max_agentwishes_per_year, tb_max_agentwishes_per_month, tb_max_totalwishes_per_month, tb_max_agentconge_granted, tb_max_agentconge_possible}
            If Not IsNumeric(limitBox.Text) Then
                myMessage = New frmMessage("e", "Error in format.", "The leave-wish limits must be numbers. Nothing was saved.", Nothing)
                Exit Sub
            End If
        Next

        ' The vacancy and pass lists are written before the settings file and before the limit
        ' values are copied.
        myVakanzen = shown_VakanzList
        myVakanzen.saveToFile("")

        myPassList.saveToFile("")

        With mysett
            ' Each mysett list is replaced by a new instance built from its shown list rather than
            ' by the shown object itself.
            .generalsettings = New clsgeneralSettings(shown_GeneralSettings)
            .shifttypes = New clsShiftTypeList(shown_ShiftTypeList)
            .officetypes = New clsOfficeTypeList(shown_OfficeTypeList)
            .likesettings = New clsLikeSettingList(shown_LikeSettings)
            .agents = New clsAgentList(shown_AgentList)
            .shiftplanagentorder = New clsShiftPlanAgentOrder(shown_shiftPlanAgentOrder)
            .dailyrequirements = New clsDailyRequirementsList(shown_DailyRequirementsList)
            With .congeWishLimiter
                ' The five limit boxes hold numbers: saveChanges checks them before any file is
                ' written.
                mysett.congeWishLimiter.max_agentwishes_per_year = CInt(Me.tb_max_agentwishes_per_year.Text)
                mysett.congeWishLimiter.max_agentwishes_per_month = CInt(Me.tb_max_agentwishes_per_month.Text)
                mysett.congeWishLimiter.max_totalwishes_per_month = CInt(Me.tb_max_totalwishes_per_month.Text)
                mysett.congeWishLimiter.max_agentconge_granted = CInt(Me.tb_max_agentconge_granted.Text)
                mysett.congeWishLimiter.max_agentconge_possible = CInt(Me.tb_max_agentconge_possible.Text)
            End With
            ' The settings file is written after the leave-wish limits are assigned to mysett.
            showSaveMessage(.saveToFile(""))
        End With
        ' The agent boxes of the other forms (login among them) list the saved agents.
        modDisplay.displayAgentList(mysett.agents)

        For i As Integer = 0 To myShiftPlans.Count - 1
            'set soldes for the validity year of each listed agent
            If myShiftPlans(i).needsSoldesReloadAgentList.Count > 0 Then
                ' Each listed agent is updated in every sub-plan of the plan, so with 3 sub-plans
                ' and 2 agents setSolde runs 6 times.
                For sp As Integer = 0 To myShiftPlans(i).shiftplans.shiftPlans.Count - 1
                    For ag As Integer = 0 To myShiftPlans(i).needsSoldesReloadAgentList.Count - 1
                        Dim name_Agent As String = myShiftPlans(i).needsSoldesReloadAgentList(ag)
                        ' The year is taken from the plan's validityStart, so every sub-plan gets
                        ' the same value for a given agent.
                        Dim congeMinutes As Integer = getAgentCongeHours(name_Agent, myShiftPlans(i).validityStart.Year)
                        myShiftPlans(i).shiftplans.shiftPlans(sp).soldes.setSolde(name_Agent, clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_Old, congeMinutes)
                    Next
                Next
            End If

            myShiftPlans(i).saveToFile("")
        Next

    End Sub

#Region "office types"

    ''' <summary>
    ''' A Nothing result from getOfficeTypeFromForm leaves the list, the list box and the unsaved
    ''' flag unchanged.
    ''' </summary>
    Private Sub saveOffice()
        Dim newOffice As New clsOfficeType
        newOffice = getOfficeTypeFromForm()

        If Not IsNothing(newOffice) Then
            ' The entry at the selected index is replaced by a new instance built from the form
            ' result, and the list box text is updated to the new name.
            shown_OfficeTypeList.officetype(selected_OfficeType) = New clsOfficeType(newOffice)
            office_ChangesNotSaved = False
            lbOfficeType.Items(selected_OfficeType) = newOffice.name
            ' This saves only into the shown list; the settings still count as unsaved until
            ' saveChanges writes them.
            madeSettingsChanges()

        End If

    End Sub

    ''' <summary>
    ''' Returns False after logging when filling the controls throws; dataLoading is set back to
    ''' False only on the success path.
    ''' </summary>
    Public Function displayShiftTypeList(ByRef shiftTypes As clsShiftTypeList) As Boolean
        Try
            dataLoading = True

            ' The shown list becomes a new instance built from the argument, replacing whatever
            ' shown_ShiftTypeList held before.
            shown_ShiftTypeList = New clsShiftTypeList(shiftTypes)
#Region "shift type"
            For Each theBox As ListBox In {lbShiftType}
                With theBox.Items
                    .Clear()
                    For i As Integer = 0 To shown_ShiftTypeList.shifttype.Count - 1
                        .Add(shown_ShiftTypeList.shifttype(i).name)
                    Next
                End With
            Next
#End Region

#Region "officetypes"
            ' The office grid gets one row per shift type; rows are rebuilt from the argument, so
            ' any checks in it are lost.
            With dgvOfficeTypes
                .Rows.Clear()
                For iO As Integer = 0 To shiftTypes.shifttype.Count - 1
                    With .Rows(.Rows.Add(1))
                        .Height = 20
                        .Cells(0).Value = False     'enabled
                        ' Column 1 labels the row as abbreviation plus name, e.g. abbreviation E
                        ' and name Early give "E (Early)".
                        .Cells(1).Value = shiftTypes.shifttype(iO).abbreviation & " (" & shiftTypes.shifttype(iO).name & ")"
                        ' Columns 2 to 8 are seven flags reset to False, and column 9 is an empty
                        ' text cell.
                        For iD As Integer = 0 To 6
                            .Cells(iD + 2).Value = False
                        Next
                        .Cells(9).Value = ""
                    End With
                Next
            End With
#End Region

            dataLoading = False

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftTypeList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

#Region "shifttype GUI"

    Private Sub lbShiftType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbShiftType.SelectedIndexChanged
        ' A selected index of -1, with nothing selected, hides the editor panel and leaves the
        ' fields as they were.
        selected_ShiftType = lbShiftType.SelectedIndex
        pnlShifts.Visible = (selected_ShiftType <> -1)


        If selected_ShiftType <> -1 Then

            ' temp_ShiftType is taken straight from the shown list at the selected index;
            ' btnShiftTypeChange later replaces that entry in the list.
            temp_ShiftType = shown_ShiftTypeList.shifttype(selected_ShiftType)
            btnShiftTypeChange.Enabled = True

            With temp_ShiftType
                tbShiftTypeName.Text = .name
                tbShiftTypeAbbreviation.Text = .abbreviation

                tbShiftTypeStart.Text = getTimeFromMinutes(.startMin)
                tbShiftTypeEnd.Text = getTimeFromMinutes(.endMin)
                ' End values from 1440 (one day in minutes, 24:00) on count as ending the next day.
                chkShiftTypeNextDay.Checked = (.endMin >= 1440)

                cbShiftTypePasDe.Checked = .isPasDeWish
                cbShiftTypeHiddenInSelector.Checked = .isHiddenInShiftSelector
                ' The usage count is looked up by abbreviation, not by index or name.
                lblSiftTypeTimesUsed.Text = getTimesUsedStr(timesUsed_ShiftType(.abbreviation))
            End With
        End If

    End Sub

    ''' <summary>
    ''' Integer division binds tighter than Mod, so 1530 minutes gives 1530 \ 60 = 25, Mod 24 = 1,
    ''' and 1530 Mod 60 = 30, shown as "01:30"; the next-day part is dropped and shown by the check
    ''' box instead.
    ''' </summary>
    Private Function getTimeFromMinutes(ByVal minutes As Integer) As String
        Dim hours As Integer
        Dim restminutes As Integer

        hours = minutes \ 60 Mod 24
        restminutes = minutes Mod 60

        Return hours.ToString("00") & ":" & restminutes.ToString("00")
    End Function
    ''' <summary>
    ''' Returns -1 after showing an error when the text has the wrong format; callers must test for
    ''' -1.
    ''' </summary>
    Private Function getMinutesFromTime(ByVal timeString As String, ByVal endsNextDay As Boolean) As Integer
        Dim minutes As Integer = 0

        ' A one-digit hour is padded first, so "7:30" becomes "07:30".
        If timeString Like "#:##" Then
            timeString = "0" & timeString
        End If

        If Not timeString Like "##:##" Then
            myMessage = New frmMessage("e", "Error in format.", "Error in timestring!" & vbCrLf & _
                                       vbCrLf & _
                                       "Expected format: ##:## (ex: 12:00)", Nothing)
            Return -1
        Else
            ' Only the digit pattern is checked, not the ranges: "07:30" gives 7 * 60 + 30 = 450,
            ' and "25:99" would give 1599.
            minutes = CInt(Mid(timeString, 1, 2)) * 60 + CInt(Mid(timeString, 4, 2))
        End If

        ' A next-day end adds a full day, so 06:00 ending next day is 360 + 1440 = 1800.
        If endsNextDay Then
            minutes += 1440
        End If

        Return minutes

    End Function

    Private Sub btnShiftTypeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftTypeChange.Click
        Dim newShiftType As New clsShiftType

        newShiftType = getShiftTypeFromForm()

        If Not IsNothing(newShiftType) Then
            ' The edited shift type replaces the entry in place, so its index and position in the
            ' list box stay the same.
            shown_ShiftTypeList.shifttype(selected_ShiftType) = newShiftType
            lbShiftType.Items(selected_ShiftType) = newShiftType.name
            madeSettingsChanges()
        End If
    End Sub
    Private Sub btnShiftTypeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftTypeAdd.Click
        Dim newShiftType As New clsShiftType

        newShiftType = getShiftTypeFromForm()

        If Not IsNothing(newShiftType) Then
            shown_ShiftTypeList.shifttype.Add(newShiftType)
            ' Redisplaying rebuilds the list box and also clears and rebuilds the office grid rows
            ' for the new shift type count.
            displayShiftTypeList(shown_ShiftTypeList)
            madeSettingsChanges()
        End If
    End Sub

    Private Sub btnShiftTypeClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftTypeClear.Click
        Me.tbShiftTypeName.Text = ""
        Me.tbShiftTypeAbbreviation.Text = ""
        Me.tbShiftTypeStart.Text = ""
        Me.tbShiftTypeEnd.Text = ""
        Me.cbShiftTypePasDe.Checked = False
        Me.chkShiftTypeNextDay.Checked = False
    End Sub

    ''' <summary>
    ''' Runs on every keystroke in either time box and on the next-day check box, so it must handle
    ''' half-typed text.
    ''' </summary>
    Private Sub timeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbShiftTypeEnd.TextChanged, tbShiftTypeStart.TextChanged, chkShiftTypeNextDay.CheckedChanged
        Dim startMinutes As Integer = -1
        Dim endMinutes As Integer = -1
        Dim durationMinutes As Integer = -1

        ' Unlike getMinutesFromTime, a one-digit hour is not padded here, so "7:30" shows
        ' "format!".
        If Me.tbShiftTypeStart.Text Like "##:##" Then
            startMinutes = CInt(Mid(Me.tbShiftTypeStart.Text, 1, 2)) * 60 + CInt(Mid(Me.tbShiftTypeStart.Text, 4, 2))
        End If

        If Me.tbShiftTypeEnd.Text Like "##:##" Then
            endMinutes = CInt(Mid(Me.tbShiftTypeEnd.Text, 1, 2)) * 60 + CInt(Mid(Me.tbShiftTypeEnd.Text, 4, 2))
        End If

        If startMinutes <> -1 And endMinutes <> -1 Then
            ' Example: start 22:00 (1320) and end 06:00 (360) with next day checked give 360 -
            ' 1320 + 1440 = 480, shown as "08h 00m".
            durationMinutes = endMinutes - startMinutes
            If Me.chkShiftTypeNextDay.Checked Then
                durationMinutes += 1440
            End If

            lblShiftTypeDuration.Text = (durationMinutes \ 60).ToString("00") & "h " & (durationMinutes Mod 60).ToString("00") & "m"
        Else
            lblShiftTypeDuration.Text = "format!"
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when validation fails, and the add and change handlers then do nothing.
    ''' </summary>
    Private Function getShiftTypeFromForm() As clsShiftType
        If Not areShiftTypeEntriesOK() Then
            Return Nothing
        End If

        Dim newShiftType As New clsShiftType
        Dim retrunTimeInt As Integer

        With newShiftType
            .name = Me.tbShiftTypeName.Text
            .abbreviation = Me.tbShiftTypeAbbreviation.Text

            ' Validation has already required ##:##, so a -1 from getMinutesFromTime would leave
            ' the default start value in place.
            retrunTimeInt = getMinutesFromTime(Me.tbShiftTypeStart.Text, False)
            If retrunTimeInt <> -1 Then
                .startMin = retrunTimeInt
            End If

            ' The next-day check box is passed only for the end time, so only endMin can reach
            ' 1440 or more.
            retrunTimeInt = getMinutesFromTime(Me.tbShiftTypeEnd.Text, Me.chkShiftTypeNextDay.Checked)
            If retrunTimeInt <> -1 Then
                .endMin = retrunTimeInt
            End If

            .isPasDeWish = Me.cbShiftTypePasDe.Checked
            .isHiddenInShiftSelector = Me.cbShiftTypeHiddenInSelector.Checked
        End With

        Return newShiftType
    End Function
    ''' <summary>
    ''' Collects every problem before showing one message, so the user sees all errors at once
    ''' instead of one per try.
    ''' </summary>
    Private Function areShiftTypeEntriesOK() As Boolean
        Dim errorMessage As String = ""
        If Me.tbShiftTypeName.Text = "" Then
            errorMessage &= vbCrLf & "- The shift type's name cannot be empty."
        End If
        If Me.tbShiftTypeAbbreviation.Text = "" Then
            errorMessage &= vbCrLf & "- The shift type's abbreviation cannot be empty."
        End If
        If Me.tbShiftTypeStart.Text = "" Then
            errorMessage &= vbCrLf & "- The shift type's start time cannot be empty."
        End If
        ' An empty box fails this test too, so an empty time gives two lines in the message.
        If Not Me.tbShiftTypeStart.Text Like "##:##" Then
            errorMessage &= vbCrLf & "- The shift type's start time must have this format HH:mm. Ex: 07:00"
        End If
        If Me.tbShiftTypeEnd.Text = "" Then
            errorMessage &= vbCrLf & "- The shift type's end time cannot be empty."
        End If
        If Not Me.tbShiftTypeEnd.Text Like "##:##" Then
            errorMessage &= vbCrLf & "- The shift type's end time must have this format HH:mm. Ex: 07:00"
        End If

        If errorMessage = "" Then
            Return True
        Else
            myMessage = New frmMessage("!", "Data error(s).", "The following problems occurred:" & errorMessage, Nothing)
            Return False
        End If
    End Function

#End Region
#Region "officetype GUI"

    Private Sub tbOfficeTypeName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOfficeTypeName.TextChanged
        ' Any typing in the office name or abbreviation marks the office as changed, including
        ' text set by code.
        office_ChangesNotSaved = True
    End Sub
    Private Sub tbOfficeTypeAbbreviation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOfficeTypeAbbreviation.TextChanged
        office_ChangesNotSaved = True
    End Sub

#End Region


    ''' <summary>
    ''' Returns False after logging on an exception; dataLoading is cleared only when the fill
    ''' succeeds.
    ''' </summary>
    Public Function displayOfficeTypeList(ByRef officeTypes As clsOfficeTypeList) As Boolean
        Try
            dataLoading = True

            shown_OfficeTypeList = New clsOfficeTypeList(officeTypes)


#Region "office type"
            For Each theBox As ListBox In {lbOfficeType}
                With theBox.Items
                    .Clear()
                    For i As Integer = 0 To shown_OfficeTypeList.officetype.Count - 1
                        .Add(shown_OfficeTypeList.officetype(i).name)
                    Next
                End With
            Next

            ' The office names also fill a combo box on frmSpecialOccurrences through its My.Forms
            ' default instance, so the two lists stay in the same order.
            For Each theCombo As ComboBox In {Me.cbRequirementOffice, My.Forms.frmSpecialOccurrences.cbSOOffice}
                With theCombo.Items
                    .Clear()
                    For i As Integer = 0 To shown_OfficeTypeList.officetype.Count - 1
                        .Add(shown_OfficeTypeList.officetype(i).name)
                    Next
                End With
            Next
#End Region

#Region "history"
            ' dgv_AgentOfficeColIndex_OfficeIndex maps a history grid column to an office index,
            ' and dgv_AgentOfficeOfficeIndex_ColIndex maps an office index to its grid column; -1
            ' marks no match in either list.
            dgv_AgentOfficeColIndex_OfficeIndex = New List(Of Integer)
            dgv_AgentOfficeOfficeIndex_ColIndex = New List(Of Integer)
            For i As Integer = 0 To dgvAgentPeriodsFixedColumnCount - 1
                dgv_AgentOfficeColIndex_OfficeIndex.Add(-1)
            Next

            ' Columns left from an earlier call are removed, so a repeated call does not add
            ' duplicate office columns after the fixed ones.
            While dgvAgentHistory.Columns.Count > dgvAgentPeriodsFixedColumnCount
                dgvAgentHistory.Columns.RemoveAt(dgvAgentPeriodsFixedColumnCount)
            End While

            ' Only restricted offices get a check-box column. With F fixed columns and offices 0
            ' (restricted), 1 (not) and 2 (restricted), the column list becomes F entries of -1
            ' followed by 0 and 2, and the office list becomes F, -1 and F + 1.
            For io As Integer = 0 To shown_OfficeTypeList.officetype.Count - 1
                If shown_OfficeTypeList.officetype(io).isRestricted Then
                    Dim txtC As New DataGridViewCheckBoxColumn()
                    With txtC
                        ' The column name is built from the office abbreviation, so two restricted
                        ' offices with the same abbreviation give columns with the same name.
                        .Name = "clm_v_" & shown_OfficeTypeList.officetype(io).abbreviation
                        .HeaderCell.Value = shown_OfficeTypeList.officetype(io).name
                        .Width = 24
                        .HeaderCell.Style.BackColor = Color.LightGray
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    dgvAgentHistory.Columns.Add(txtC)

                    dgv_AgentOfficeColIndex_OfficeIndex.Add(io)
                    dgv_AgentOfficeOfficeIndex_ColIndex.Add(dgvAgentHistory.Columns.Count - 1)
                Else
                    dgv_AgentOfficeOfficeIndex_ColIndex.Add(-1)
                End If

            Next
#End Region

            dataLoading = False


            Return True

        Catch ex As Exception
            MyLog.NewError("Function: displayShiftTypeList" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    Private Sub tabOfficeTypes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabOfficeTypes.Enter
        ' Under Mono, Enter comes again when the focus goes from the tab control back into the page
        ' (e.g. after a cell edit in the grid); only the first one after Leave enters the tab.
        If officeTabEntered Then Exit Sub
        ' The flag is set before clearing, so that later Enter events exit until Leave resets it.
        officeTabEntered = True
        Me.lbOfficeType.SelectedIndex = -1
        Me.clearOfficeData()
        ' clearOfficeData changes the name and abbreviation boxes, which fires their TextChanged
        ' handlers and marks the office as changed; this line undoes that.
        office_ChangesNotSaved = False
    End Sub

    Private Sub tabOfficeTypes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabOfficeTypes.Leave
        ' Resetting the flag lets the next Enter clear the tab again.
        officeTabEntered = False
        madeOfficeSaveCheck()
    End Sub
    Private officeTabEntered As Boolean = False
    ''' <summary>
    ''' Resets the office editor fields and every row of the office grid, but not lbOfficeType or
    ''' the shown list.
    ''' </summary>
    Private Sub clearOfficeData()
        Me.tbOfficeTypeName.Text = ""
        Me.tbOfficeTypeAbbreviation.Text = ""
        Me.cbOfficeTypeRestr.Checked = False
        Me.cbOfficeTypeRestr.Checked = False
        Me.cbOfficeType_reqCA.Checked = False
        Me.tbCA_ValidMonths.Text = "0"
        Me.tbCA_ValidMonths.Enabled = Me.cbOfficeType_reqCA.Checked

        For i As Integer = 0 To Me.dgvOfficeTypes.Rows.Count - 1
            ' Column 1, the shift type label, is skipped; the enabled column and the seven flag
            ' columns are set to False.
            For Each iD As Integer In {0, 2, 3, 4, 5, 6, 7, 8}
                Me.dgvOfficeTypes.Rows(i).Cells(iD).Value = False
            Next
            ' Column 9 gets an empty text and is set back to white with black text.
            Me.dgvOfficeTypes.Rows(i).Cells(9).Value = ""
            Me.dgvOfficeTypes.Rows(i).Cells(9).Style.BackColor = Color.White
            Me.dgvOfficeTypes.Rows(i).Cells(9).Style.ForeColor = Color.Black

        Next

    End Sub

#End Region

End Class
