''' <summary>
''' Builds a read-only overview of agents' working wishes for each date in workingwishesDays, one
''' colored panel per day stacked in flpDays. On Load, displayRequirements finds the day's
''' requirement code with getDailyRequirementCode and mysett.dailyrequirements, then adds one row
''' per requirement option: a caption "officetype, shifttype:", one label per matching agent from
''' getAgentWorkingWishes, and a spacer that ends the row. Each panel's height is summed row by row,
''' and the form's client area is sized to fit all panels. displayedRequiredShift records every
''' option shown, in display order.
''' </summary>
Public Class frmWorkingWishesMaster
    ''' <summary>
    ''' Rebuilt from empty on every displayRequirements call; holds one clsAgentShift per option
    ''' caption shown, with an empty first constructor argument and that day's date.
    ''' </summary>
    Dim displayedRequiredShift As List(Of clsAgentShift) 'Contains each of the required shift having been displayed

    Private Sub frmWorkingWishesMaster_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Load all the agent working wishes of date workingwishesDay(i)
        Call displayRequirements()
    End Sub

    'displayRequirements: Display all the the agent working wishes of date workingwishesDay(i)
    Private Sub displayRequirements()
        ' Running total of the day panels' heights plus their top and bottom margins, used at the
        ' end to size the form.
        Dim addY As Integer
        Dim thisFlowPanel As FlowLayoutPanel
        Dim requInd As Integer 'Requirement index
        Dim dayReq As clsDailyRequirements 'Daily working requirements
        ' Despite its name, this sums vertical space: the title row plus one row per option, and
        ' becomes the panel's final height.
        Dim offsetXReq As Integer
        ' Width already used on the current option row, so the spacer label can take the rest of
        ' it.
        Dim x1 As Integer
        Dim dailyRequiredShift As String
        Dim agentList As List(Of String)
        Dim thisLabel As Label
        Dim optionLabelHeight As Integer
        Dim optionLabelMargin As Padding
        displayedRequiredShift = New List(Of clsAgentShift)

        ' Cleared first so that a second call does not leave the panels of an earlier call in
        ' place.
        flpDays.Controls.Clear()

        addY = 0
        ' With workingwishesDays empty, no panel is built and the client height becomes just 25.
        For ii = 0 To workingwishesDays.Count - 1
            thisFlowPanel = New FlowLayoutPanel
            offsetXReq = 0
            ' Even and odd day indexes get alternating background colors so neighboring days stand
            ' apart.
            If ii Mod 2 = 0 Then
                thisFlowPanel.BackColor = Color.FromArgb(255, 255, 192)
            Else
                thisFlowPanel.BackColor = Color.FromArgb(255, 224, 192)
            End If
            ' The height of 170 is temporary; it is replaced once the rows are counted.
            thisFlowPanel.Size = New Size(flpDays.Width - 6, 170)
            thisFlowPanel.Name = "flpDay_" & CStr(ii)

            thisLabel = New Label
            With thisLabel
                ' Weekday with Monday as first day returns 1 to 7, so subtracting 1 gives a
                ' 0-based index into WeekDay_Str, Monday being 0; the date follows in dd.MM.yyyy
                ' form.
                .Text = WeekDay_Str(Weekday(workingwishesDays(ii), FirstDayOfWeek.Monday) - 1) & ", le " & workingwishesDays(ii).ToString("dd.MM.yyyy")
                .Font = New Font("Tahoma", 12, FontStyle.Bold)
                .Size = New Size(thisFlowPanel.Size.Width - 10, 20)
                .Name = "lblDayTitle_" & CStr(ii)
                .ForeColor = Color.FromArgb(96, 96, 96)
            End With
            thisFlowPanel.Controls.Add(thisLabel)

            offsetXReq += (thisLabel.Margin.Top + thisLabel.Height) + thisLabel.Margin.Bottom

            'Get the index of the actual shift:
            dailyRequiredShift = getDailyRequirementCode(workingwishesDays(ii))
            requInd = mysett.dailyrequirements.getDailyRequirementsIndex(dailyRequiredShift)
            ' A result of -1 means no daily requirement matches the code, so the panel shows only
            ' its title.
            If requInd <> -1 Then
                dayReq = New clsDailyRequirements(mysett.dailyrequirements.dailyrequirements(requInd))

                For jj = 0 To dayReq.requirement.Count - 1
                    With dayReq.requirement(jj)

                        If .requirementoption.Count > 0 Then
                            For kk = 0 To .requirementoption.Count - 1
                                x1 = 0
                                thisLabel = New Label
                                'Create Office type shift type title label:
                                thisLabel.Size = New Size(72, 14)
                                thisLabel.TextAlign = ContentAlignment.MiddleRight
                                thisLabel.Text = .requirementoption(kk).officetype & ", " & .requirementoption(kk).shifttype & ":"
                                thisLabel.Font = New Font("Tahoma", 8)
                                thisLabel.Margin = New System.Windows.Forms.Padding(1)
                                thisFlowPanel.Controls.Add(thisLabel)
                                ' Adds the caption's 72-pixel width plus flpDays' left and right
                                ' margins.
                                x1 += (flpDays.Margin.Left + thisLabel.Width) + flpDays.Margin.Right
                                displayedRequiredShift.Add(New clsAgentShift("", .requirementoption(kk).officetype, .requirementoption(kk).shifttype, workingwishesDays(ii)))

                                agentList = getAgentWorkingWishes(workingwishesDays(ii), .requirementoption(kk).officetype, .requirementoption(kk).shifttype)
                                ' Captured before thisLabel is reused for agent labels, so the row
                                ' height and margins come from the caption.
                                optionLabelHeight = thisLabel.Height
                                optionLabelMargin = thisLabel.Margin

                                For ll = 0 To agentList.Count - 1
                                    thisLabel = New Label
                                    thisLabel.Text = CStr(agentList(ll))
                                    thisLabel.Font = New Font("Tahoma", 8, FontStyle.Bold)
                                    thisLabel.ForeColor = Color.Blue
                                    thisLabel.Size = New Size(35, 14)
                                    thisLabel.Margin = New System.Windows.Forms.Padding(1)
                                    thisLabel.TextAlign = ContentAlignment.MiddleLeft
                                    thisFlowPanel.Controls.Add(thisLabel)
                                    ' Each agent label adds 1 + 35 + 1 = 37 pixels; three agents
                                    ' add 111.
                                    x1 += optionLabelMargin.Left + thisLabel.Width + optionLabelMargin.Right
                                Next

                                thisLabel = New Label
                                ' Spacer width is the panel width minus the used width minus 20,
                                ' filling the row so the flow panel wraps the next caption onto a
                                ' new line.
                                thisLabel.Size = New Size(thisFlowPanel.Size.Width - x1 - 20, 14)
                                thisFlowPanel.Controls.Add(thisLabel)

                                ' Each option row adds 1 + 14 + 1 = 16 pixels to the panel height.
                                offsetXReq += optionLabelMargin.Top + optionLabelHeight + optionLabelMargin.Bottom
                            Next
                        End If
                    End With
                Next
            End If
            ' Final height is the title row plus 16 per option row; for example, two options add
            ' 32 below the title.
            thisFlowPanel.Size = New Size(thisFlowPanel.Width, offsetXReq)

            flpDays.Controls.Add(thisFlowPanel)
            offsetXReq = 0
            addY += thisFlowPanel.Margin.Top + thisFlowPanel.Height + thisFlowPanel.Margin.Bottom
        Next
        ' The client height is the stacked panel height plus 25 pixels of extra room.
        Me.SetClientSizeCore(flpDays.Width, addY + 25)

    End Sub

    'getAgentWorkingWishes: get all the agent names having set a working wish of type 
    'queryofficetype queryshifttype for the day querydate
    Private Function getAgentWorkingWishes(ByVal querydate As Date, queryofficetype As String, queryshifttype As String) As List(Of String)
        Dim i As Integer
        Dim as1 As clsAgentShift
        Dim oft As String

        ' The result starts empty, so a date or type with no matching wish yields an empty list
        ' and no agent labels.
        getAgentWorkingWishes = New List(Of String)
        For i = 0 To mysett.workingwishes.agentshifts.Count - 1
            as1 = mysett.workingwishes.agentshifts(i)
            oft = as1.officetype
            ' Wishes stored with office type "Obs_B" are counted as "Obs", so they appear under
            ' "Obs" options.
            If oft = "Obs_B" Then
                oft = "Obs"
            End If

            ' Date equality compares the full value including time of day, so only wishes whose
            ' shiftDate exactly equals the queried date are listed; an agent with two matching
            ' entries is added twice.
            If as1.shiftDate = querydate And
                oft = queryofficetype And
                as1.shifttype = queryshifttype Then

                getAgentWorkingWishes.Add(as1.agentAbbr)
            End If
        Next
    End Function
End Class
