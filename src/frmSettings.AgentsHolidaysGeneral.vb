' Handles the settings window's editing of agents and their working-period history, holiday types,
' general settings with a colour legend, and the agent order on the shift plan. Every editor works
' on the form's shown_ copies (shown_AgentList, shown_VakanzList, shown_GeneralSettings,
' shown_shiftPlanAgentOrder) and calls madeSettingsChanges(True) after an edit; btnSaveChanges
' persists them through saveChanges. Agent edits pass through areAgentEntriesOK before
' changeAgentDataFromForm writes anything, and that write compares grid rows with temp_Agent's
' working periods to decide which shift plans need their soldes reloaded. dataLoading is raised
' while the code fills controls itself.
Option Explicit On

Imports System.ComponentModel
Imports System.Security.Cryptography

Partial Public Class frmSettings
    Inherits Form


#Region "Working Period"

    ''' <summary>
    ''' Adds a history row checked as used, dated today and set to 40 hours. When earlier rows
    ''' exist, every cell of the new row is then overwritten with the row above, so those defaults
    ''' only survive on the first row. A zero-hour clsWorkingPeriod is appended to temp_Agent so its
    ''' list stays index-aligned with the grid; because that placeholder holds 0 hours, a row at
    ''' that index with, say, 40 hours differs when the form is applied and counts as a new history
    ''' entry.
    ''' </summary>
    Private Sub btnWorkingPeriodAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWorkingPeriodAdd.Click
        dataLoading = True
        Dim newRow As Integer = dgvAgentHistory.Rows.Add


        dgvAgentHistory.Rows(newRow).Height = 20
        dgvAgentHistory.Rows(newRow).Cells(0).Value = True
        ' The date is stored as dd.MM.yyyy text, which is the shape areAgentEntriesOK accepts for
        ' working-period dates.
        dgvAgentHistory.Rows(newRow).Cells(1).Value = Date.Now.ToString("dd.MM.yyyy")
        dgvAgentHistory.Rows(newRow).Cells(2).Value = "40"
        dgvAgentHistory.Rows(newRow).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        'Duplicate last line
        If newRow > 0 Then
            ' The copy covers all cells, including the office-type checkbox columns after the
            ' fixed ones, so the new period inherits the previous row's offices.
            For i As Integer = 0 To dgvAgentHistory.Rows(newRow).Cells.Count - 1
                dgvAgentHistory.Rows(newRow).Cells(i).Value = dgvAgentHistory.Rows(newRow - 1).Cells(i).Value
            Next
        End If

        Dim workPeriod As New clsWorkingPeriod
        workPeriod.periodDate = Date.Now
        workPeriod.hoursPerWeek = 0

        temp_Agent.workPeriods.workingPeriod.Add(workPeriod)
        dataLoading = False
    End Sub

#End Region

#Region "Agent settings"

    ''' <summary>
    ''' Writes the form into the agent object at the selected index of shown_AgentList; nothing is
    ''' marked changed when validation fails.
    ''' </summary>
    Private Sub btnAgentChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgentChange.Click
        If changeAgentDataFromForm(shown_AgentList.agents(selected_Agent)) Then
            madeSettingsChanges(True)
        End If
    End Sub

    ''' <summary>
    ''' A fresh clsAgent becomes temp_Agent, is filled from the form, appended to the shown list and
    ''' given an initial password registered under its abbreviation.
    ''' </summary>
    Private Sub btnAgentAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgentAdd.Click

        temp_Agent = New clsAgent
        Dim loggedInAbbreviation As String
        Dim loggedInPassword As String

        If changeAgentDataFromForm(temp_Agent) Then
            ' The logged-in agent's abbreviation is taken before the list changes so loginIndex
            ' can be looked up again by abbreviation afterwards instead of being kept as a number.
            loggedInAbbreviation = mysett.agents.agents(loginIndex).abbreviation

            If Not IsNothing(temp_Agent) Then
                shown_AgentList.agents.Add(temp_Agent)

                'Add agent pass
                loggedInPassword = createInitialPassword()
                ' The generated password is stored in myPassList and reported once in an
                ' information message; it is not kept anywhere else in this code.
                myPassList.addNewUser(temp_Agent.abbreviation, loggedInPassword)
                myMessage = New frmMessage("i", "Initial password", "The initial password of agent " & temp_Agent.abbreviation & _
                            " is: " & loggedInPassword, Nothing)

                madeSettingsChanges(True)
            End If

            loginIndex = mysett.agents.getAgentIndex(loggedInAbbreviation)
            ' Both lists are redrawn after the add so the new agent appears in the agent list and
            ' the agent-order list is rebuilt from shown_shiftPlanAgentOrder.
            displayAgentList(shown_AgentList)
            displayShiftPlanAgentOrder(shown_shiftPlanAgentOrder)

        End If
    End Sub

    ''' <summary>
    ''' Builds a 12-character password from cryptographically random bytes. Each byte is reduced
    ''' modulo the length of the character set to pick one character.
    ''' </summary>
    Friend Shared Function createInitialPassword() As String
        Const passwordChars As String = "ABCDEFGHJKLMNPQRSTUVWXYZabcdefghijkmnopqrstuvwxyz23456789"
        ' VB array bounds are inclusive, so (11) gives 12 bytes and therefore 12 characters.
        Dim randomBytes(11) As Byte
        Using rng As New RNGCryptoServiceProvider
            rng.GetBytes(randomBytes)
        End Using
        Dim sb As New System.Text.StringBuilder
        For Each b As Byte In randomBytes
            ' The index is b Mod 57, always in 0 to 56; a byte of 60 gives index 3, the fourth
            ' character of the set.
            sb.Append(passwordChars(b Mod passwordChars.Length))
        Next
        Return sb.ToString()
    End Function

    Private Sub btnAgentClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgentClear.Click
        clearAgentFields()
    End Sub

    ''' <summary>
    ''' Resets the agent editor: a new temp_Agent with an empty working-period history, all text
    ''' boxes and right/parameter checkboxes cleared, and the history grid emptied. Called on form
    ''' load as well as from the Clear button.
    ''' </summary>
    Private Sub clearAgentFields()
        temp_Agent = New clsAgent
        dataLoading = True
        'Clear all entries of the form
        tbAgentName.Text = ""
        tbAgentForename.Text = ""
        tbAgentAbbreviation.Text = ""
        tbAgentAbbreviationShort.Text = ""
        tbAgentAbbreviationCTIE.Text = ""
        tbAgentDOB.Text = ""

        cbAgentVirtual.Checked = False
        cbAgentCongeCounted.Checked = False
        cbAgentReadOnly.Checked = False
        cbAgentShiftplanManager.Checked = False
        cbAgentSettingsManager.Checked = False
        cbAgentExtraSoldeManager.Checked = False
        cbisCompetenceAssessor.Checked = False
        cbAgentMeetingManager.Checked = False
        cbAgentCongeManager.Checked = False

        'AgentWorkingPeriod
        dgvAgentHistory.Rows.Clear()
        dataLoading = False
    End Sub

    ''' <summary>
    ''' Validates the form, then copies names, date of birth, rights and parameters into inAgent and
    ''' rebuilds its working periods from the checked grid rows. Rows that are new or whose hours
    ''' changed put the agent's abbreviation on the soldes-reload list of the matching shift plans.
    ''' Returns False without touching inAgent when validation fails.
    ''' </summary>
    Private Function changeAgentDataFromForm(ByRef inAgent As clsAgent) As Boolean
        Dim isNewHistoryEntry As Boolean
        Dim hoursPerWeek As Integer
        Dim workPeriod As clsWorkingPeriod
        Dim i, j As Integer
        Dim officeTypeAbbreviation As String
        Dim officeTypeIndex As Integer

        If Not areAgentEntriesOK() Then
            myMessage = New frmMessage("i", "Problem with data", "There was a problem with the data inside the window. " & Chr(13) & _
                        Chr(10) & "Unable to create/modify agent", Nothing)
            Return False
        End If
        With inAgent

            'General info
            .name = tbAgentName.Text
            .foreName = tbAgentForename.Text
            .abbreviation = tbAgentAbbreviation.Text
            .abbreviationShort = tbAgentAbbreviationShort.Text
            .abbreviationCTIE = tbAgentAbbreviationCTIE.Text

            ' Date of birth is only assigned when it has the dd.MM.yyyy shape; validation has
            ' already required that shape, so this normally holds.
            If tbAgentDOB.Text Like "##.##.####" Then
                .dateOfBirth = CDate(tbAgentDOB.Text)
            End If

            'Rights
            .isExtraSoldeManager = cbAgentExtraSoldeManager.Checked
            .isCongeManager = cbAgentCongeManager.Checked
            .isShiftplanManager = cbAgentShiftplanManager.Checked
            .isSettingsManager = cbAgentSettingsManager.Checked
            .isMeetingManager = cbAgentMeetingManager.Checked
            .isCompetenceAssessor = cbisCompetenceAssessor.Checked

            'Parameters
            .isVirtualAgent = cbAgentVirtual.Checked
            .isCongeCounted = cbAgentCongeCounted.Checked
            .isReadOnlyAgent = cbAgentReadOnly.Checked

            ' The history is rebuilt from scratch: unchecked rows are dropped, and rows are stored
            ' in grid order.
            .workPeriods = New clsWorkingPeriodList
            With .workPeriods.workingPeriod

                For i = 0 To dgvAgentHistory.Rows.Count - 1
                    ' check that the entry is used
                    If CBool(dgvAgentHistory.Rows(i).Cells(0).Value) Then

                        workPeriod = New clsWorkingPeriod

                        'Get the date
                        workPeriod.periodDate = CDate(dgvAgentHistory.Rows(i).Cells(1).Value)
                        'Get the hours
                        hoursPerWeek = CInt(dgvAgentHistory.Rows(i).Cells(2).Value)
                        'Tell if it is a new history entry or just a modification
                        isNewHistoryEntry = False

                        ' The comparison uses temp_Agent by grid row index. When inAgent is
                        ' temp_Agent, as on Add, its list was just replaced by an empty one, so
                        ' the count is 0 and every checked row counts as new.
                        If i > temp_Agent.workPeriods.workingPeriod.Count - 1 Then
                            'If we add a new history lines at the bottom
                            isNewHistoryEntry = True
                        ElseIf Not hoursPerWeek = temp_Agent.workPeriods.workingPeriod(i).hoursPerWeek Then
                            'If we modify an existing history line, modify its hours
                            isNewHistoryEntry = True
                        End If

                        'If it is a new hour entry or a history modification
                        'we have to update the resulting soldes of the shift plans concerned
                        If isNewHistoryEntry Then
                            With myShiftPlans
                                For j = 0 To myShiftPlans.Count - 1
                                    ' A plan is flagged when it starts in January of the period's
                                    ' year, on or before the period date. A period dated in March
                                    ' marks that year's January plan but not a plan starting in
                                    ' the next year or in another month.
                                    If myShiftPlans(j).validityStart.Year = workPeriod.periodDate.Year And _
                                    myShiftPlans(j).validityStart <= workPeriod.periodDate And _
                                    myShiftPlans(j).validityStart.Month = 1 Then
                                        myShiftPlans(j).needsSoldesReloadAgentList.Add(inAgent.abbreviation)
                                    End If
                                Next
                            End With
                        End If


                        ' The hours are assigned only after the comparison above, which needed
                        ' them separately.
                        workPeriod.hoursPerWeek = hoursPerWeek

                        ' Fixed cells after the hours: 3 is the conge policy, 4 trainee, 5 horaire
                        ' mobile, 6 shown on the shift plan, and 7 warning supervisor.
                        workPeriod.congePolitique = CInt(dgvAgentHistory.Rows(i).Cells(3).Value)

                        workPeriod.isTrainee = CBool(dgvAgentHistory.Rows(i).Cells(4).Value)
                        workPeriod.hasHoraireMobile = CBool(dgvAgentHistory.Rows(i).Cells(5).Value)
                        workPeriod.isShownOnShiftPlan = CBool(dgvAgentHistory.Rows(i).Cells(6).Value)
                        ' Column 7 is read only when whoami is "MET"; in other cases
                        ' isWarningSupervisor keeps its default.
                        If whoami = "MET" Then workPeriod.isWarningSupervisor = CBool(dgvAgentHistory.Rows(i).Cells(7).Value)
                        'Possible OfficeType
                        For j = dgvAgentPeriodsFixedColumnCount To dgvAgentHistory.Columns.Count - 1
                            If CBool(dgvAgentHistory.Rows(i).Cells(j).Value) Then
                                officeTypeIndex = dgv_AgentOfficeColIndex_OfficeIndex(j)
                                officeTypeAbbreviation = shown_OfficeTypeList.officetype(officeTypeIndex).abbreviation
                                workPeriod.possibleOfficeTypes.possibleOffices.Add(New clsPossibleOfficeType(officeTypeAbbreviation))
                            End If
                        Next
                        .Add(workPeriod)
                    End If
                Next
            End With
        End With
        Return True
    End Function

    ''' <summary>
    ''' Collects every problem into one text instead of stopping at the first one, then shows them
    ''' all in a single message. Returns True only when nothing was collected.
    ''' </summary>
    Private Function areAgentEntriesOK() As Boolean
        Dim myErrorMessage As String = ""
        Dim currentWorkingPeriodDate As Date

        If tbAgentName.Text = "" Then
            myErrorMessage += Chr(13) & Chr(10) & "The agent's name cannot be empty."
        End If

        If tbAgentForename.Text = "" Then
            myErrorMessage += Chr(13) & Chr(10) & "The agent's forename cannot be empty."
        End If

        If tbAgentAbbreviation.Text = "" Then
            myErrorMessage += Chr(13) & Chr(10) & "The agent's abbreviation cannot be empty."
        End If

        If tbAgentDOB.Text = "" Then
            myErrorMessage += Chr(13) & Chr(10) & "The agent's date of birth cannot be empty."
        End If

        ' Like checks only the dd.MM.yyyy shape and IsDate checks that the date exists, so
        ' "31.02.1980" passes the shape test but fails IsDate.
        If Not tbAgentDOB.Text Like "##.##.####" OrElse Not IsDate(tbAgentDOB.Text) Then
            myErrorMessage += Chr(13) & Chr(10) & "The agent's date of birth has to be in the following format: " & _
             "dd.MM.yyyy. Ex: 02.03.1980"
        End If

        ' New Date(2000, 1, 1) is the sentinel for no valid row date seen yet; the first valid
        ' dated row replaces it, and later rows are compared with their predecessor.
        Dim lastWorkingPeriodDate As Date = New Date(2000, 1, 1)

        For i As Integer = 0 To dgvAgentHistory.Rows.Count - 1
            ' check that the entry is used
            If CBool(dgvAgentHistory.Rows(i).Cells(0).Value) Then

                'If the date is entered in the correct format
                If Not CStr(dgvAgentHistory.Rows(i).Cells(1).Value) Like "##.##.####" OrElse _
                   Not IsDate(CStr(dgvAgentHistory.Rows(i).Cells(1).Value)) Then
                    myErrorMessage += Chr(13) & Chr(10) & "The agent's working period date has to be in the following format: " & _
                     "dd.MM.yyyy. Ex: 02.03.1980"
                Else

                    'lastDate is here to compare to current entered date
                    If lastWorkingPeriodDate = New Date(2000, 1, 1) Then
                        lastWorkingPeriodDate = CDate(dgvAgentHistory.Rows(i).Cells(1).Value)
                    Else
                        'Check if dates are listed in chronological order
                        currentWorkingPeriodDate = CDate(dgvAgentHistory.Rows(i).Cells(1).Value)

                        ' One message is added for each out-of-order neighbouring pair; equal
                        ' dates are accepted.
                        If currentWorkingPeriodDate < lastWorkingPeriodDate Then
                            myErrorMessage += Chr(13) & Chr(10) & "The dates are not in chronologiclal order."
                        End If
                        lastWorkingPeriodDate = currentWorkingPeriodDate
                    End If
                End If

                ' Hours must be one or two digits: "0", "20" and "40" pass, while "100", "4.5" or
                ' an empty cell fail, so the range is 0 to 99.
                If Not CStr(dgvAgentHistory.Rows(i).Cells(2).Value) Like "##" And _
                                  Not CStr(dgvAgentHistory.Rows(i).Cells(2).Value) Like "#" Then

                    myErrorMessage += Chr(13) & Chr(10) & _
                    "The agent's working period hours have to be in the following format: ## or #. Ex: 40, 20, 0"
                End If
            End If
        Next

        If myErrorMessage = "" Then
            Return True
        Else
            myMessage = New frmMessage("!", "Data error(s).", "The following problems occurred:" & myErrorMessage, Nothing)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Copies spao into shown_shiftPlanAgentOrder and lists one line per entry; an entry whose
    ''' abbreviation equals agentOrder_dateBreak shows as a separator. Agent names come from
    ''' mysett.agents, located by abbreviation, and the list rows keep the same indexes as
    ''' shiftplanagents, which moveAgentOrder depends on.
    ''' </summary>
    Public Sub displayShiftPlanAgentOrder(ByVal spao As clsShiftPlanAgentOrder)
        shown_shiftPlanAgentOrder = New clsShiftPlanAgentOrder(spao)
        Dim i, ai As Integer
        With lbAgentOrder.Items
            .Clear()
            For i = 0 To shown_shiftPlanAgentOrder.shiftplanagents.Count - 1
                If shown_shiftPlanAgentOrder.shiftplanagents(i).abbreviation = agentOrder_dateBreak Then
                    .Add("---- Date break ----")
                Else
                    ai = mysett.agents.getAgentIndex(shown_shiftPlanAgentOrder.shiftplanagents(i).abbreviation)
                    .Add(mysett.agents.agents(ai).abbreviation & " - " & mysett.agents.agents(ai).name & " " & _
                        mysett.agents.agents(ai).foreName)
                End If
            Next
        End With
    End Sub

#End Region

#Region "Holiday Types"

    ''' <summary>
    ''' Copies the given list into shown_VakanzList and fills lbHolidays with the holiday names in
    ''' list order, so listbox indexes match Vakanz indexes. Returns False after logging when an
    ''' exception is raised.
    ''' </summary>
    Public Function displayVakanzList(ByRef vakanzList As clsVakanzList) As Boolean
        Dim i As Integer

        Try
            dataLoading = True
            shown_VakanzList = New clsVakanzList(vakanzList)

            ' The loop runs over a one-element array, so only lbHolidays is filled.
            For Each listbox As ListBox In {lbHolidays}
                With listbox.Items
                    .Clear()
                    For i = 0 To vakanzList.Vakanz.Count - 1
                        .Add(vakanzList.Vakanz(i).name)
                    Next
                End With
            Next

            dataLoading = False
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: displayShiftTypeList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected; then the Change button is disabled because
    ''' btnHolidayChange_Click writes at selected_VakanzType.
    ''' </summary>
    Private Sub lbHolidays_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbHolidays.SelectedIndexChanged
        selected_VakanzType = lbHolidays.SelectedIndex
        If selected_VakanzType <> -1 Then
            temp_VakanzType = shown_VakanzList.Vakanz(selected_VakanzType)
            btnHolidayChange.Enabled = True
            With temp_VakanzType
                tbHolidayName.Text = .name
                ' Dates are shown as dd.MM.yyyy, the same text format CDate reads back in
                ' getHolidayTypeFromForm.
                tbHolidayStartDate.Text = .startDate.ToString("dd.MM.yyyy")
                tbHolidayEndDate.Text = .endDate.ToString("dd.MM.yyyy")
            End With
        Else
            btnHolidayChange.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when validation fails; both callers test for Nothing before using the
    ''' result.
    ''' </summary>
    Private Function getHolidayTypeFromForm() As clsVakanz
        If Not areHolidayTypeEntriesOK() Then
            Return Nothing
        End If

        Dim newHolidayType As New clsVakanz

        With newHolidayType
            .name = tbHolidayName.Text
            ' CDate relies on IsDate having accepted the text; unlike agent dates, no dd.MM.yyyy
            ' shape is required here.
            .startDate = CDate(tbHolidayStartDate.Text)
            .endDate = CDate(tbHolidayEndDate.Text)
        End With

        Return newHolidayType
    End Function

    Private Function areHolidayTypeEntriesOK() As Boolean
        Dim errorList As String = ""

        If tbHolidayName.Text = "" Then
            errorList += Chr(13) & Chr(10) & "The holiday name cannot be empty."
        End If
        ' Only parseability is checked; the end date is not compared with the start date.
        If Not IsDate(tbHolidayStartDate.Text) Then
            errorList += Chr(13) & Chr(10) & "The holidays's start date is invalid."
        End If
        If Not IsDate(tbHolidayEndDate.Text) Then
            errorList += Chr(13) & Chr(10) & "The holidays's end date is invalid."
        End If

        If errorList = "" Then
            Return True
        Else
            myMessage = New frmMessage("!", "Data error(s).", "The following problems occurred:" & errorList, Nothing)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Replaces the entry at the selected index and updates only that listbox line, so the
    ''' selection and the list order stay as they were.
    ''' </summary>
    Private Sub btnHolidayChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHolidayChange.Click
        Dim newHolidayType As New clsVakanz

        newHolidayType = getHolidayTypeFromForm()

        If Not IsNothing(newHolidayType) Then
            shown_VakanzList.Vakanz(selected_VakanzType) = newHolidayType
            lbHolidays.Items(selected_VakanzType) = newHolidayType.name
            madeSettingsChanges(True)
        End If
    End Sub

    ''' <summary>
    ''' Appends the new holiday and redraws the whole list, which also makes a fresh copy of
    ''' shown_VakanzList.
    ''' </summary>
    Private Sub btnHoldidayAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHoldidayAdd.Click
        Dim newHolidayType As New clsVakanz

        newHolidayType = getHolidayTypeFromForm()

        If Not IsNothing(newHolidayType) Then
            shown_VakanzList.Vakanz.Add(newHolidayType)
            displayVakanzList(shown_VakanzList)
            madeSettingsChanges(True)
        End If
    End Sub

    ''' <summary>
    ''' Only the text boxes are cleared; the listbox selection and selected_VakanzType stay as they
    ''' were.
    ''' </summary>
    Private Sub btnHolidayClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHolidayClear.Click
        With Me
            tbHolidayName.Text = ""
            tbHolidayStartDate.Text = ""
            tbHolidayEndDate.Text = ""
        End With
    End Sub


#End Region

#Region "General Settings"


    ''' <summary>
    ''' Fills and outlines rect, then centres the text using its measured size. For a width of 100
    ''' and a text width of 40, offset is (100 - 40) / 2 = 30, so the text starts 30 pixels in from
    ''' rect.X.
    ''' </summary>
    Private Sub drawTextBox(ByVal g As Graphics, ByVal text As String, ByVal textFont As Font, ByVal textBrush As Brush, _
                            ByVal rect As Rectangle, ByVal linecolor As Pen, ByVal fillColor As Brush)

        g.FillRectangle(fillColor, rect)
        g.DrawRectangle(linecolor, rect)



        Dim offset As Single
        Dim siz As SizeF = g.MeasureString(text, textFont)
        offset = (rect.Width - siz.Width) / 2

        Dim offsety As Single
        offsety = (rect.Height - siz.Height) / 2
        g.DrawString(text, textFont, textBrush, rect.X + offset, rect.Y + offsety)
    End Sub

    ''' <summary>
    ''' Copies gs into shown_GeneralSettings and shows its trainee suffix; the wish and conge limits
    ''' are read from mysett.congeWishLimiter, not from gs. The colour legend is then rebuilt in
    ''' flpColors as three header labels followed by three labels per colour (code, description and
    ''' a preview).
    ''' </summary>
    Public Sub displayGeneralSettings(ByVal gs As clsgeneralSettings)
        Dim i, j As Integer

        dataLoading = True
        'Display GeneralSettings Data
        shown_GeneralSettings = New clsgeneralSettings(gs)
        tbTraineeSuffix.Text = shown_GeneralSettings.traineeSuffix


        tb_max_agentwishes_per_year.Text = mysett.congeWishLimiter.max_agentwishes_per_year

        tb_max_agentwishes_per_month.Text = mysett.congeWishLimiter.max_agentwishes_per_month
        tb_max_totalwishes_per_month.Text = mysett.congeWishLimiter.max_totalwishes_per_month

        tb_max_agentconge_granted.Text = mysett.congeWishLimiter.max_agentconge_granted
        tb_max_agentconge_possible.Text = mysett.congeWishLimiter.max_agentconge_possible

        shown_GeneralSettings.colors = shown_GeneralSettings.colors

        flpColors.Controls.Clear()
        Dim colorCount As Integer = shown_GeneralSettings.colors.colors.Count

        ' colorLabels has one row per colour and columns 0 to 2; colorLabelBordercolor holds one
        ' border colour per row. With no colours both arrays are empty and the loop below does not
        ' run.
        ReDim colorLabels(colorCount - 1, 2)
        ReDim colorLabelBordercolor(colorCount - 1)
        ' The three header labels share the widths of the row labels (160, 220 and 75) so the
        ' panel's flow places each column under its header.
        Dim colorLabel_colorcode, colorLabel_colorname, colorLabel_null_colorpreview As New Label

        With colorLabel_colorcode
            .AutoSize = False
            .Text = "Color Code"
            .Size = New Size(160, 20)
            .Font = New Font("Tahoma", 10, FontStyle.Bold)

        End With

        With colorLabel_colorname
            .AutoSize = False
            .Text = "Description"
            .Size = New Size(220, 20)
            .Font = New Font("Tahoma", 10, FontStyle.Bold)
        End With

        With colorLabel_null_colorpreview
            .AutoSize = False
            .Text = "Color Preview"
            .Size = New Size(75, 20)
            .Font = New Font("Tahoma", 10, FontStyle.Bold)
        End With

        flpColors.Controls.Add(colorLabel_colorcode)
        flpColors.Controls.Add(colorLabel_colorname)
        flpColors.Controls.Add(colorLabel_null_colorpreview)

        For i = 0 To colorCount - 1
            For j = 0 To 2
                colorLabels(i, j) = New Label
                colorLabels(i, j).Margin = New Padding(2, 2, 2, 2)
            Next

            With colorLabels(i, 0)
                .AutoSize = False
                .Size = New Size(160, 20)
                .Text = shown_GeneralSettings.colors.colors(i).name
                ' Names follow colorLabel_NN_k; "colorLabel_" is 11 characters, so the click and
                ' paint handlers read the row index with Mid(name, 12, 2). The two-digit format
                ' covers indexes 00 to 99.
                .Name = "colorLabel_" & i.ToString("00") & "_1"
            End With

            With colorLabels(i, 1)
                .AutoSize = False
                .Size = New Size(220, 20)
                .Text = shown_GeneralSettings.colors.colors(i).description
                .Name = "colorLabel_" & i.ToString("00") & "_2"
            End With

            With colorLabels(i, 2)
                .AutoSize = False
                .Size = New Size(75, 20)
                .Text = "Text"
                .Name = "colorLabel_" & i.ToString("00") & "_3"
                .TextAlign = ContentAlignment.MiddleCenter
                ' Fore and back colours fall back to the panel's own colours when the entry
                ' defines none.
                If shown_GeneralSettings.colors.colors(i).hasForeColor Then
                    .ForeColor = shown_GeneralSettings.colors.colors(i).forecolor
                Else
                    .ForeColor = flpColors.ForeColor
                End If

                If shown_GeneralSettings.colors.colors(i).hasBackColor Then
                    .BackColor = shown_GeneralSettings.colors.colors(i).backcolor
                Else
                    .BackColor = flpColors.BackColor
                End If

                If shown_GeneralSettings.colors.colors(i).hasLineColor Then
                    ' A border colour is recorded only when hasLineColor is set; the paint handler
                    ' checks the same flag before drawing.
                    colorLabelBordercolor(i) = shown_GeneralSettings.colors.colors(i).linecolor
                End If
            End With

            ' Only the preview label gets the paint handler, while all three labels of a row share
            ' one click handler.
            AddHandler colorLabels(i, 2).Paint, AddressOf handler_colorLabel_Paint
            AddHandler colorLabels(i, 0).Click, AddressOf handler_colorLabel_Click
            AddHandler colorLabels(i, 1).Click, AddressOf handler_colorLabel_Click
            AddHandler colorLabels(i, 2).Click, AddressOf handler_colorLabel_Click


            flpColors.Controls.Add(colorLabels(i, 0))
            flpColors.Controls.Add(colorLabels(i, 1))
            flpColors.Controls.Add(colorLabels(i, 2))
        Next
        dataLoading = False
    End Sub

    ''' <summary>
    ''' The row index is parsed from the label name, and the colour editing panel is shown.
    ''' </summary>
    Private Sub handler_colorLabel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim myLabel As Label = DirectCast(sender, Label)

        Dim i As Integer
        i = CInt(Mid(myLabel.Name, 12, 2))
        pnlEditColor.Visible = (Not (i = -1))
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel border in the colour's line colour, inset by one pixel, over the preview
    ''' label after the label has painted itself. Colours without a line colour get no border.
    ''' </summary>
    Private Sub handler_colorLabel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim myLabel As Label = DirectCast(sender, Label)

        Dim i As Integer = CInt(Mid(myLabel.Name, 12, 2))

        Dim linepn As Pen = New Pen(colorLabelBordercolor(i))
        Dim backbr As Brush = New SolidBrush(colorLabels(i, 2).BackColor)
        linepn.Width = 2

        Dim rect As Rectangle = New Rectangle(1, 1, colorLabels(i, 2).Width - 2, colorLabels(i, 2).Height - 2)
        If shown_GeneralSettings.colors.colors(i).hasLineColor Then
            e.Graphics.DrawRectangle(linepn, rect)
        End If
        ' The pen and brush are created on every paint, so they are disposed before returning.
        linepn.Dispose()
        backbr.Dispose()

    End Sub

    ''' <summary>
    ''' Changes the label between general settings and settings for the current month, depending on
    ''' settingsAreGeneral.
    ''' </summary>
    Private Sub changeSettingsInfo()
        If settingsAreGeneral Then
            lblSettingsInfo.Text = "General Settings: "
        Else
            lblSettingsInfo.Text = "Settings are for this month only."
        End If
    End Sub
  
    ''' <summary>
    ''' Header cells of columns named clm_v_* get their caption drawn vertically. The origin moves
    ''' to the cell's bottom-left corner and a 270° rotation makes the text run upward from there.
    ''' The transform is reset so later cells paint normally, and Handled stops the default header
    ''' drawing.
    ''' </summary>
    Private Sub dgvAgentHistory_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles dgvAgentHistory.CellPainting
        'Check if it is part of column and header
        If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 AndAlso dgvAgentHistory.Columns(e.ColumnIndex).Name Like "clm_v_*" Then
            e.PaintBackground(e.CellBounds, True)
            e.Graphics.TranslateTransform(e.CellBounds.Left, e.CellBounds.Bottom)
            e.Graphics.RotateTransform(270)
            e.Graphics.DrawString(CStr(e.FormattedValue), e.CellStyle.Font, Brushes.Black, 1, 1)
            e.Graphics.ResetTransform()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' settings_ChangesNotSaved is cleared after saveChanges returns.
    ''' </summary>
    Private Sub btnSaveChanges_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveChanges.Click
        saveChanges()
        settings_ChangesNotSaved = False
    End Sub

#End Region


#Region "MenuStrip"

    Private Sub tslChangeUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tslChangeUser.Click
        ' Delegates switching the logged-in user to changeUser.
        changeUser()

    End Sub

#End Region


#Region "AgentOrder"
    ''' <summary>
    ''' One handler serves both buttons and tells them apart by control name. It moves the listbox
    ''' line and the matching shiftplanagents entry in the same way so their indexes stay aligned.
    ''' Up with i = 2: a copy is inserted at 1, which pushes the original to 3, and index 3 (i + 1)
    ''' is removed. Down with i = 2: a copy is inserted at 4 because the original still sits at 2,
    ''' then index 2 is removed and the item ends at 3.
    ''' </summary>
    Private Sub moveAgentOrder(ByVal sender As Object, ByVal e As EventArgs) Handles btnMoveUp.Click, btnMoveDown.Click
        Dim i As Integer
        Dim btn As Button
        Dim btnName As String

        i = lbAgentOrder.SelectedIndex
        If Not i = -1 Then
            btn = CType(sender, Button)
            btnName = btn.Name

            Select Case btnName
                Case "btnMoveUp"
                    If i > 0 Then
                        lbAgentOrder.Items.Insert(i - 1, lbAgentOrder.Items(i))
                        lbAgentOrder.Items.RemoveAt(i + 1)
                        lbAgentOrder.SelectedIndex = (i - 1)
                        'Move item
                        shown_shiftPlanAgentOrder.shiftplanagents.Insert(i - 1, shown_shiftPlanAgentOrder.shiftplanagents(i))
                        shown_shiftPlanAgentOrder.shiftplanagents.RemoveAt(i + 1)
                    End If
                Case "btnMoveDown"
                    If i < lbAgentOrder.Items.Count - 1 Then
                        lbAgentOrder.Items.Insert(i + 2, lbAgentOrder.Items(i))
                        lbAgentOrder.Items.RemoveAt(i)
                        lbAgentOrder.SelectedIndex = (i + 1)

                        shown_shiftPlanAgentOrder.shiftplanagents.Insert(i + 2, shown_shiftPlanAgentOrder.shiftplanagents(i))
                        shown_shiftPlanAgentOrder.shiftplanagents.RemoveAt(i)
                    End If
            End Select
            ' Any click with a selection marks the settings changed, including one at an end of
            ' the list where nothing moves.
            madeSettingsChanges(True)
        End If
    End Sub

#End Region

    Private Sub tbTraineeSuffix_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbTraineeSuffix.TextChanged
        ' Every text change writes the suffix straight into shown_GeneralSettings and marks the
        ' settings changed.
        shown_GeneralSettings.traineeSuffix = tbTraineeSuffix.Text
        madeSettingsChanges(True)
    End Sub

    Private Sub frmSettings_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The save check runs before the form closes.
        makeSaveCheck()

    End Sub

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Starts with no unsaved changes and a fresh temp_Agent, so the first added history rows
        ' are compared against an empty history.
        settings_ChangesNotSaved = False
        clearAgentFields()
    End Sub


    Private Sub flpColors_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles flpColors.Scroll
        Dim i As Integer
        'Force colorLabel to redraw themselves to avoid colorLabel_backcolor to be buggy
        For i = 0 To colorLabels.GetUpperBound(0)
            colorLabels(i, 2).Invalidate()
        Next

    End Sub

    Private Sub cbOfficeType_reqCA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbOfficeType_reqCA.CheckedChanged
        ' The validity-months box is only editable while the requirement checkbox is ticked.
        tbCA_ValidMonths.Enabled = cbOfficeType_reqCA.Checked
    End Sub

    Private Sub tbShiftTypeName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbShiftTypeName.TextChanged

    End Sub

End Class
