Public Class frmWorkingWishes

    Dim displayedYear As Integer
    Dim agentshiftList As List(Of clsAgentShift)
    ''' <summary>
    ''' Parallel to agentshiftList: checkbox N shows agentshiftList(N), and the save step relies on
    ''' both lists growing together.
    ''' </summary>
    Dim checkBoxList As List(Of CheckBox)

    Private Sub tslChangeUser_Click(sender As System.Object, e As System.EventArgs) Handles tslChangeUser.Click
        changeUser()
    End Sub

    Private Sub uncheckAll()
        ' The loop is bounded by agentshiftList but indexes checkBoxList, so both lists must keep
        ' the same length.
        For counter As Integer = 0 To agentshiftList.Count - 1
            checkBoxList(counter).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Call reArrangeForm first; before that the lists are Nothing. Setting Checked here also fires
    ''' the handler, so wished shifts turn bold.
    ''' </summary>
    Public Sub displayAgentWishes(ByVal inAgentAbbr As String)
        Dim i, j As Integer

        uncheckAll()

        For i = 0 To mysett.workingwishes.agentshifts.Count - 1
            'for each stored end-of-year wish
            If mysett.workingwishes.agentshifts(i).agentAbbr = inAgentAbbr Then
                'loop on every wish.

                'On the list displayed to the user
                For j = 0 To agentshiftList.Count - 1
                    'search for the wish
                    If (mysett.workingwishes.agentshifts(i).isEqualToSimple(agentshiftList(j))) Then
                        'show it to the user
                        checkBoxList(j).Checked = True
                    End If
                Next

            End If
        Next

    End Sub

    Public Sub reArrangeForm(ByVal inyear As Integer, ByVal agentAbbr As String)
        Dim singleDay As FlowLayoutPanel
        Dim dayLbl As Label
        Dim singleCb As CheckBox
        Dim myAgentIndex As Integer
        Dim currentAgentShifts As List(Of clsAgentShift)
        Dim elemcount As Integer

        ' Rebuilt on every call together with the cleared panel, so indexes always start again at
        ' zero.
        agentshiftList = New List(Of clsAgentShift)
        checkBoxList = New List(Of CheckBox)

        elemcount = 0

        displayedYear = inyear
        lblMainTitle.Text = "End of Year " & inyear & " Working Wishes"

        With flpDays
            For Each oldDay As Control In .Controls.Cast(Of Control)().ToList()
                For Each oldItem As Control In oldDay.Controls.Cast(Of Control)().ToList()
                    Dim oldFont As Font = oldItem.Font
                    oldItem.Dispose()
                    oldFont.Dispose()
                Next
                oldDay.Dispose()
            Next
            .Controls.Clear()

            For counter As Integer = 0 To workingwishesDays.Count - 1
                'For each end-of-year day
                'create a flow layout panel
                singleDay = New System.Windows.Forms.FlowLayoutPanel

                ' Even days and odd days get different background colours.
                If (counter Mod 2 = 0) Then
                    singleDay.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
                Else
                    singleDay.BackColor = Color.FromArgb(&HFF, &HE0, &HC0)
                End If

                'in this panel put a label as title.
                singleDay.Size = New System.Drawing.Size(flpDays.Width - 10, 90)
                singleDay.Name = "flpDay_" & counter

                dayLbl = New System.Windows.Forms.Label
                With dayLbl
                    'Put the day in short format
                    .Text = WeekDay_Str(Weekday(workingwishesDays.Item(counter), FirstDayOfWeek.Monday) - 1) & ", le " & workingwishesDays.Item(counter).ToString("dd.MM.yyyy")
                    .Font = New Font("Tahoma", 16, FontStyle.Bold)
                    .Size = New System.Drawing.Size(singleDay.Size.Width - 10, 25)
                    .Name = "lblDayTitle_" & counter
                    .ForeColor = Color.FromArgb(96, 96, 96)

                End With

                singleDay.Controls.Add(dayLbl)

                'get the agent in order for this day
                myAgentIndex = mysett.agents.getAgentIndex(agentAbbr)

                ' When the agent is not found, the day shows only its title and adds nothing to
                ' either list.
                If myAgentIndex <> -1 Then
                    currentAgentShifts = mysett.agents.agents.Item(myAgentIndex).getAgentShiftsForDay(workingwishesDays.Item(counter), True)

                    'find out the possible shifts given the day and the agentshift
                    agentshiftList.AddRange(currentAgentShifts)

                    'create a checkbox
                    For inneritem As Integer = 0 To currentAgentShifts.Count - 1
                        'to allow the user to select the wished ones
                        singleCb = New System.Windows.Forms.CheckBox
                        With singleCb
                            .AutoSize = True
                            .Text = currentAgentShifts(inneritem).officetype & ": " & currentAgentShifts(inneritem).shifttype
                            ' elemcount runs across all days, so names match the checkBoxList
                            ' index.
                            .Name = "cbAgentShift_" & elemcount
                            .Font = New Font("Tahoma", 12)

                        End With

                        checkBoxList.Add(singleCb)

                        'add it to our panel on the own line
                        singleDay.Controls.Add(singleCb)


                        AddHandler singleCb.CheckedChanged, AddressOf handler_checkbox_checkchanged

                        elemcount += 1

                    Next

                End If

                'add this panel to the flow layout panel
                .Controls.Add(singleDay)


            Next

        End With

    End Sub

    Private Sub handler_checkbox_checkchanged(sender As System.Object, e As System.EventArgs)
        Dim tmpCheckbox As CheckBox

        tmpCheckbox = CType(sender, CheckBox)
        If tmpCheckbox.Checked Then
            tmpCheckbox.Font = New Font("Tahoma", 12, FontStyle.Bold)
        Else
            tmpCheckbox.Font = New Font("Tahoma", 12)
        End If
    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Dim selectedAgentShiftList As List(Of clsAgentShift)

        selectedAgentShiftList = New List(Of clsAgentShift)

        'for each checkbox see if it's checked.
        'If checked then take the correspondent agentshift item
        For counter As Integer = 0 To checkBoxList.Count - 1
            If checkBoxList(counter).Checked Then
                'add the found agentshift to the list of selected agentshifts
                selectedAgentShiftList.Add(agentshiftList(counter))
            End If
        Next

        'store the selected agent shifts
        mysett.workingwishes.addAgentWishes(selectedAgentShiftList)

        mysett.saveToFile("")

        Me.Close()

    End Sub
End Class
