''' <summary>
''' Backs a per-agent settings window whose handlers act on the logged-in agent, given by the shared
''' loginIndex, and on the shared settings, password, congé and other data lists, mostly saving the
''' changed store straight to file. It covers password change and reset, a monthly primes summary, a
''' congé diagram drawn onto a picture box, a news grid of pending requests, a panel of opinion
''' sliders, triple-weekend and operational-workload reports, and bulk maintenance buttons.
''' createAgentLikes builds the opinion controls into three parallel arrays in the order of
''' mysett.likesettings. displayAgentLikes, the slider handler and btnSaveOpinions_Click all rely on
''' that order, so createAgentLikes must run first. Form fields keep state between clicks: the
''' test-account attempt counter and the agent picked for a password reset.
''' </summary>
Public Class frmAgentSettings

    ''' <summary>
    ''' Counts change attempts on the "XXX" account for the life of this form instance and picks
    ''' which reply btnConfirm_Click shows.
    ''' </summary>
    Dim xxxChangeTries As Integer = 0
    ''' <summary>
    ''' Agent index chosen in cbResetPasswordAgent; -1 means none, and btnResetPassword_Click then
    ''' does nothing.
    ''' </summary>
    Dim selAgentPasswordChange As Integer = -1
    Dim newsDisplayMode As Integer
    ''' <summary>
    ''' Parallel arrays: element i of each belongs to like setting i of mysett.likesettings, filled
    ''' by createAgentLikes.
    ''' </summary>
    Dim lblAgentLike() As Label
    Dim picAgentLike() As PictureBox
    Dim traAgentLike() As TrackBar

    ''' <summary>
    ''' Changes the logged-in agent's password when the new entry and its confirmation match; the
    ''' "XXX" account gets a message instead and is never changed.
    ''' </summary>
    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Dim newPass, newPassConfirm, oldPass As String

        ' loginIndex is checked first, and AndAlso short-circuits, so the abbreviation lookup
        ' never indexes with -1.
        If loginIndex <> -1 AndAlso mysett.agents.agents(loginIndex).abbreviation = "XXX" Then

            'below is a silly easter egg, don't pay attention
            Dim testUserIndex As Integer = mysett.agents.getAgentIndex(lastUserLoggedIn)

            ' Stays empty unless the last logged-in user is found and has a forename other than
            ' "Test", in which case the first reply names that forename.
            Dim testNameSnippet As String = ""
            Dim testNameSnippet2 As String = ""


            Dim responseMessage As String = ""
            Dim responseTitle As String = ""

            If testUserIndex <> -1 Then
                testNameSnippet = mysett.agents.agents(testUserIndex).foreName
                If testNameSnippet <> "Test" Then testNameSnippet2 = " You are " & testNameSnippet & "."
            End If

            ' The reply escalates with the counter: 0, 1 and 2 each have their own text, 3 to 6
            ' share "No", 7 has its own, and above 7 the warnings count from 1, so the ninth
            ' attempt (counter 8) says "Warning 1". Two particular counts extend or replace that
            ' text.
            Select Case xxxChangeTries
                Case 0
                    responseTitle = "Yes, but actually no"
                    responseMessage = "I changed my mind. You CANNOT change the password for the test user." & vbCrLf & _
                                      "Who are you anyway? You are not my master." & testNameSnippet2 & vbCrLf & _
                                      "No really, why would you do that?" & vbCrLf & _
                                      "Don't try to do that again." & vbCrLf & _
                                      "Ever."
                Case 1
                    responseTitle = "Still no"
                    responseMessage = "I... ...erm... ..just told you that it is NOT POSSIBLE" & vbCrLf & _
                                      "to change the password for the test user." & vbCrLf & _
                                      "But you tried anyway." & vbCrLf & _
                                      "Just stop it." & vbCrLf & _
                                      "Now."
                Case 2
                    responseTitle = "Really no"
                    responseMessage = "You do't get it, do you?" & vbCrLf & _
                                      "DO YOU?" & vbCrLf & _
                                      "Stop. It. Now. It won't work!" & vbCrLf & _
                                      "Ever."
                Case 3 To 6
                    responseTitle = "No"
                    responseMessage = "No"
                Case 7
                    responseTitle = "Nooooooooooooooooooooooooo"
                    responseMessage = "I can play this game until the end of days." & vbCrLf & _
                                      "Can you?"
                Case Is > 7
                    responseTitle = "No you filth"
                    responseMessage = "No. I won't do it. " & vbCrLf & _
                                      "Warning " & (xxxChangeTries - 7) & " of 1.000.000.000.000"
                    If xxxChangeTries = 76 Then
                        responseMessage &= vbCrLf & "You like 69, don't you?"
                        responseMessage &= vbCrLf & "KINKY !!!!"
                    End If
                    If xxxChangeTries = 6976 Then
                        responseTitle = "Nanananananananananana Batman!!!"
                        responseMessage = "You got too much free time..." & vbCrLf & _
                                          "C'mon man, stop it already."
                    End If
            End Select

            ' Incremented after the message is chosen, so the first attempt uses Case 0.
            xxxChangeTries += 1

            myMessage = New frmMessage("e", responseTitle, responseMessage, New String() {"OK"})
            ' Return skips the password logic below entirely for this account.
            Return
        End If

        oldPass = tbOldPassword.Text
        newPass = tbNewPassword.Text
        newPassConfirm = tbNewPasswordConfirm.Text

        ' Checked before anything else, so a mismatch never reaches the password store.
        If newPass <> newPassConfirm Then
            myMessage = New frmMessage("e", "New password incoherence", "The new password and the confirmation password must be the same.", Nothing)
        Else
            If loginIndex = -1 Then
                myMessage = New frmMessage("e", "What ???", "You're not even logged in. How did you get here?", Nothing)
            Else
                ' The store is only touched when changeLogin returns True for this agent and old
                ' password; on False no message is raised here.
                If changeLogin(loginIndex, oldPass) Then
                    If myPassList.changePassword(mysett.agents.agents(loginIndex).abbreviation, oldPass, newPass) Then
                        myMessage = New frmMessage("i", "Password changed", "Your password has been changed", Nothing)
                        ' Fields are cleared only on success, so a failed attempt keeps the input
                        ' for correction.
                        clearFields()
                    Else
                        myMessage = New frmMessage("e", "Error", "There was an error changing your password!", Nothing)
                    End If
                End If
            End If

        End If


    End Sub

    Private Sub clearFields()
        tbOldPassword.Text = ""
        tbNewPassword.Text = ""
        tbNewPasswordConfirm.Text = ""
    End Sub


    ''' <summary>
    ''' Fills the four primes labels and the detail text for the logged-in agent for one month.
    ''' </summary>
    Private Sub btnCalculatePrimes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculatePrimes.Click
        Dim errMsg As String
        Dim firstDate, lastDate As Date

        ' The month text gets a "01." prefix, so an entry such as "03.2024" becomes the first day
        ' of that month in a day-first date; the joined string is then converted directly to
        ' firstDate.
        errMsg = "01." & tbPrimesMonth.Text
        If IsDate(errMsg) Then

            firstDate = errMsg
            ' The last day comes from DaysInMonth, so February 2024 ends on the 29th.
            lastDate = New Date(firstDate.Year, firstDate.Month, Date.DaysInMonth(firstDate.Year, firstDate.Month))

            Dim myPrim = New clsPrimes()
            ' The four totals and the detail text read below are all produced by this single call
            ' over the whole month.
            myPrim.addPrimes(firstDate, lastDate, loginIndex, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Undef, True)

            ' Each total shows "-" when zero and is otherwise divided by 60, so 450 shows as 7.5.
            If myPrim.p1TSA_tot = 0 Then
                lbl_pas.Text = "-"
            Else
                ' The Double result is assigned to Text through implicit conversion to String.
                lbl_pas.Text = myPrim.p1TSA_tot / 60
            End If
            If myPrim.p1TNU_tot = 0 Then
                lbl_pan.Text = "-"
            Else
                lbl_pan.Text = myPrim.p1TNU_tot / 60
            End If
            If myPrim.p1TDI_tot = 0 Then
                lbl_pad.Text = "-"
            Else
                lbl_pad.Text = myPrim.p1TDI_tot / 60
            End If
            If myPrim.p1TFE_tot = 0 Then
                lbl_paf.Text = "-"
            Else
                lbl_paf.Text = myPrim.p1TFE_tot / 60
            End If
            tbDetailPrimes.Text = myPrim.detail

        Else
            myMessage = New frmMessage("e", "Invalid data", "Invalid month", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF from the docu folder under the application start path, or reports the full
    ''' path it looked for when the file is missing.
    ''' </summary>
    Private Sub btnPrimesHelp_Click(sender As Object, e As EventArgs) Handles btnPrimesHelp.Click
        Dim helpDoc As String

        helpDoc = Application.StartupPath & "\docu\Shift primes.pdf"
        If IO.File.Exists(helpDoc) Then
            startWithShell(helpDoc)
        Else
            myMessage = New frmMessage("e", "File not found", "File not found: " & vbCrLf & helpDoc, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Prefills the reset box with a fixed prefix plus the selected agent's abbreviation; the user
    ''' can edit it before pressing reset. The combo index is used directly as an index into
    ''' mysett.agents.agents, so the combo must list agents in that order.
    ''' </summary>
    Private Sub cbResetPasswordAgent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbResetPasswordAgent.SelectedIndexChanged
        Dim agentAbbr As String
        Dim passwordPlainText As String

        ' Kept in the field so btnResetPassword_Click knows which agent to reset.
        selAgentPasswordChange = cbResetPasswordAgent.SelectedIndex
        If selAgentPasswordChange = -1 Then Return

        agentAbbr = mysett.agents.agents(selAgentPasswordChange).abbreviation

        passwordPlainText = "<DEFAULT_PASSWORD_PREFIX>" & agentAbbr
        tbPasswordReset.Text = passwordPlainText

    End Sub

    ''' <summary>
    ''' Replaces every stored password entry of the selected agent with one new entry holding the
    ''' text of the reset box, then writes the password list to file.
    ''' </summary>
    Private Sub btnResetPassword_Click(sender As Object, e As EventArgs) Handles btnResetPassword.Click
        Dim newPassword As clsPassword
        Dim passList As clsPasswordList
        Dim inx As Integer

        If selAgentPasswordChange = -1 Then Return

        newPassword = New clsPassword(mysett.agents.agents(selAgentPasswordChange).abbreviation, tbPasswordReset.Text)

        passList = myPassList
        With passList
            inx = 0
            ' inx only advances when nothing is removed, because RemoveAt shifts the next entry
            ' into the same position; with matching entries at 0 and 1, both go while inx stays 0.
            Do
                If .passwords(inx).agentAbbr = mysett.agents.agents(selAgentPasswordChange).abbreviation Then
                    .passwords.RemoveAt(inx)
                Else
                    inx += 1
                End If
            Loop While inx <= .passwords.Count - 1
            ' Added after the scan so the new entry is not itself removed; the list ends with
            ' exactly one entry for this agent.
            .passwords.Add(newPassword)

            .saveToFile("")
        End With
        passList = Nothing

    End Sub

    ''' <summary>
    ''' Draws the congé diagram of the logged-in agent for the typed year.
    ''' </summary>
    Private Sub btnDrawConge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawConge.Click
        Dim inYear As Integer

        ' Non-numeric text is reported as invalid. The box accepts at most 4 characters.
        If Not Integer.TryParse(tbCongeYear.Text, inYear) Then
            myMessage = New frmMessage("e", "Invalid data", "Invalid year", Nothing)
            Return
        End If
        drawCongeDiagram(pbConge, loginIndex, inYear)


    End Sub

    ''' <summary>
    ''' Draws one year of congé for an agent: alternating grey month bands at 2 pixels per day, a
    ''' grid every 5 days, a red 25-day reference line, a green line for the agent's yearly total
    ''' and a blue staircase of cumulative congé days. Values map to y as 300 - days * 8, so 25 days
    ''' sits at y 100 and 5 days at y 260.
    ''' </summary>
    Private Sub drawCongeDiagram(ByRef pb As PictureBox, ByVal agentIndex As Integer, ByVal inYear As Integer)

        ' Drawing goes straight onto the control through CreateGraphics, so it is not kept when
        ' the control repaints.
        Dim g As Graphics = pb.CreateGraphics
        Dim xHelp As Integer
        Dim abbr As String
        Dim congeList As List(Of Date)
        Dim yVal, yLimit As Integer
        Dim congeSummaryByWeek() As Integer, tmpWeek As Long
        Dim workDate As Date

        Dim dayCount, daysInMonth As Integer
        Dim monthColor As Color
        Dim penDouble, penSingle As Pen
        Dim yFactor As Single
        Dim m As Integer

        'initialize data
        yFactor = 8.0

        dayCount = 0
        abbr = mysett.agents.agents(agentIndex).abbreviation
        'Draw the grey background


        For m = 1 To 12 'Loop through months
            ' Each band is daysInMonth * 2 pixels wide and starts where the previous one ended; a
            ' 365-day year ends at x 730, matching the 729-wide frame.
            daysInMonth = DateTime.DaysInMonth(inYear, m)

            ' Even months get the lighter grey, so neighbouring months always differ.
            monthColor = IIf(m Mod 2 = 0, Color.FromArgb(230, 230, 230), Color.FromArgb(210, 210, 210))
            Using monthBrush As New SolidBrush(monthColor)
                g.FillRectangle(monthBrush, New Rectangle(dayCount, 0, dayCount + (daysInMonth * 2), 300))
            End Using
            dayCount += daysInMonth * 2

        Next
        g.DrawRectangle(Pens.Gray, New Rectangle(0, 0, 729, 299))
        Dim gridFont As New Font("Tahoma", 10)
        Dim boldFont As New Font("Tahoma", 10, FontStyle.Bold)
        'Draw horizontal lines
        For m = 5 To 40 Step 5
            g.DrawLine(Pens.Gray, New Point(17, CInt(300 - (m * yFactor))), New Point(712, CInt(300 - (m * yFactor))))
            ' Labels are drawn at both edges, 8 pixels above their line, so the text sits centred
            ' on it.
            g.DrawString(m, gridFont, Brushes.Gray, New Point(0, CInt(292 - (m * yFactor))))
            g.DrawString(m, gridFont, Brushes.Gray, New Point(713, CInt(292 - (m * yFactor))))
        Next


        'reference line at 25 days and total congé line for this year:
        yLimit = 25
        ' The green value is getCongeDays for the year plus the number of dates returned by
        ' getCongeCCDates for the same year.
        yVal = mysett.agents.agents(agentIndex).getCongeDays(inYear) + getCongeCCDates(inYear).Count

        penDouble = New Pen(Brushes.Red, 2)
        penSingle = New Pen(Brushes.Green, 2)
        xHelp = 20
        ' Both reference lines are inset by 20 pixels at each end, leaving room for the labels.
        g.DrawLine(penDouble, New Point(xHelp, CInt(300 - (yLimit * yFactor))), New Point(729 - xHelp, CInt(300 - (yLimit * yFactor))))

        g.DrawLine(penSingle, New Point(xHelp, CInt(300 - (yVal * yFactor))), New Point(729 - xHelp, CInt(300 - (yVal * yFactor))))

        g.DrawString(yLimit, boldFont, Brushes.Red, New Point(0, CInt(300 - (yLimit * yFactor)) - 8))
        g.DrawString(yLimit, boldFont, Brushes.Red, New Point(713, CInt(300 - (yLimit * yFactor)) - 8))
        g.DrawString(yVal, boldFont, Brushes.Green, New Point(0, CInt(300 - (yVal * yFactor)) - 8))
        g.DrawString(yVal, boldFont, Brushes.Green, New Point(713, CInt(300 - (yVal * yFactor)) - 8))

        'initialize a complete year in Conge days:
        ReDim congeSummaryByWeek(DateTime.DaysInMonth(inYear, 2) + 336)

        'get the congeblocks of the current agent.
        workDate = New Date(inYear, 1, 1)
        congeList = getAgentCongeDays(abbr, inYear)

        'Loop through each block, and check when it starts relative to first day of year.
        For m = 0 To congeList.Count - 1
            ' The array has one slot per day of the year (February's length plus 336 gives an
            ' upper bound of 364 or 365), indexed by days since 1 January: 3 February gives 33.
            ' Offsets past the end are skipped, and a date listed twice counts once because the
            ' slot is set to 1, not incremented.
            tmpWeek = DateDiff(DateInterval.Day, New Date(inYear, 1, 1), congeList(m))
            If tmpWeek <= congeSummaryByWeek.GetUpperBound(0) Then congeSummaryByWeek(tmpWeek) = 1
        Next

        'Add up all day totals to the end:
        For m = 1 To congeSummaryByWeek.GetUpperBound(0)
            ' Running sum: afterwards slot m holds the congé days from 1 January through day m, so
            ' congé at offsets 2 and 3 gives 0, 0, 1, 2, 2, and so on.
            congeSummaryByWeek(m) += congeSummaryByWeek(m - 1)
        Next

        'draw the box lines.
        Dim bp As New Drawing2D.GraphicsPath

        For m = 0 To congeSummaryByWeek.GetUpperBound(0) - 1
            ' Each segment is vertical at x = 2m + 1, from the count at day m to day m + 1; a
            ' GraphicsPath joins consecutive lines, which adds the horizontal steps between them
            ' and yields a staircase.
            bp.AddLine(New Point((m * 2) + 1, CInt(300 - (congeSummaryByWeek(m) * yFactor))), New Point((m * 2) + 1, CInt(300 - (congeSummaryByWeek(m + 1) * yFactor))))
        Next

        'Draw a line for the current agent
        Dim bluePen = New Pen(Brushes.Blue, 2)

        g.DrawPath(bluePen, bp)

        ' Every pen, font, path and Graphics created in this method is disposed here; the stock
        ' Pens and Brushes are not.
        bluePen.Dispose()
        bp.Dispose()
        penDouble.Dispose()
        penSingle.Dispose()
        gridFont.Dispose()
        boldFont.Dispose()
        g.Dispose()

    End Sub


    ''' <summary>
    ''' Fills the news grid as soon as the form loads.
    ''' </summary>
    Private Sub frmAgentSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        displayAgentNews()
    End Sub

    ''' <summary>
    ''' Rebuilds the news grid for the logged-in agent: a warning row when the current calendar year
    ''' has no two-week congé block, then one row each for congé, CET congé and extra-solde
    ''' requests. Each row uses icon 0 when something is pending or ongoing and icon 2 when nothing
    ''' is, and every row is 52 pixels high.
    ''' </summary>
    Private Sub displayAgentNews()
        Dim imgConge, imgCetConge, imgExtraSolde As Bitmap
        Dim pendingConge, pendingCetConge, pendingExtraSolde As Integer
        Dim ongoingConge, ongoingCetConge As Integer
        Dim strConge, strCetConge As String
        Dim tmpPending As String

        If loginIndex = -1 Then Return

        With dgvNews
            ' Cleared first, so repeated calls, such as from the display-mode combo, do not stack
            ' rows.
            .Rows.Clear()

            'Do some checks
            If Not myCongeList.conges.hasAgent2wCongeBlock(mysett.agents.agents(loginIndex).abbreviation, New Date(Date.Now.Year, 1, 1), New Date(Date.Now.Year, 12, 31)) Then
                ' Rows.Add returns the new row's index, used at once to set that row's height.
                .Rows(.Rows.Add(My.Resources.attention_big, "You did not put any 2 week congé for the year " & Date.Now.Year.ToString("0000"))).Height = 52
            End If

            'Prepare conge info
            strConge = ""
            pendingConge = getAgentCongeRequests(mysett.agents.agents(loginIndex).abbreviation, False, clsConge.clsCongeHodApproval.Conge_HodApp_Pending)
            ongoingConge = getAgentCongeRequests(mysett.agents.agents(loginIndex).abbreviation, False, clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing)
            ' With both counts zero a single sentence is shown; otherwise two lines, each giving
            ' its count or its absence, so 2 pending and 0 ongoing gives "Pending congé requests:
            ' 2" then "No ongoing congé requests.".
            If (pendingConge = 0) And (ongoingConge = 0) Then
                strConge &= "You have no pending or ongoing congé requests."
                imgConge = imaIcons.Images(2)
            Else
                If pendingConge <> 0 Then
                    strConge &= "Pending congé requests: " & pendingConge
                Else
                    strConge &= "No Pending congé requests."
                End If
                strConge &= vbCrLf
                If ongoingConge <> 0 Then
                    strConge &= "Ongoing congé requests: " & ongoingConge
                Else
                    strConge &= "No ongoing congé requests."
                End If

                imgConge = imaIcons.Images(0)
            End If
            .Rows(.Rows.Add(imgConge, "Congé", strConge)).Height = 52

            'Prepare CET conge info
            strCetConge = ""
            ' Same layout as the congé row, but counted by getAgentCetCongeRequests with its
            ' second argument set to True.
            pendingCetConge = getAgentCetCongeRequests(mysett.agents.agents(loginIndex).abbreviation, True, clsConge.clsCongeHodApproval.Conge_HodApp_Pending)
            ongoingCetConge = getAgentCetCongeRequests(mysett.agents.agents(loginIndex).abbreviation, True, clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing)
            If (pendingCetConge = 0) And (ongoingCetConge = 0) Then
                strCetConge &= "You have no pending or ongoing CET congé requests."
                imgCetConge = imaIcons.Images(2)
            Else
                If pendingCetConge <> 0 Then
                    strCetConge &= "Pending CET congé requests: " & pendingCetConge
                Else
                    strCetConge &= "No Pending CET congé requests."
                End If
                strCetConge &= vbCrLf
                If ongoingCetConge <> 0 Then
                    strCetConge &= "Ongoing CET congé requests: " & ongoingCetConge
                Else
                    strCetConge &= "No ongoing CET congé requests."
                End If

                imgCetConge = imaIcons.Images(0)
            End If
            .Rows(.Rows.Add(imgCetConge, "CET Congé", strCetConge)).Height = 52

            ' Only pending extra-solde requests are counted; this row has no ongoing line.
            pendingExtraSolde = getAgentExtraSoldeRequests(mysett.agents.agents(loginIndex).abbreviation, clsExtraSolde.clsExtraSoldeHodApproval.extraSolde_HodApp_Pending)
            If pendingExtraSolde = 0 Then
                imgExtraSolde = imaIcons.Images(2)
                tmpPending = "You have no pending extra solde requests."
            Else
                imgExtraSolde = imaIcons.Images(0)
                tmpPending = "Pending extra solde requests: " & pendingExtraSolde
            End If
            .Rows(.Rows.Add(imgExtraSolde, "Extra soldes", tmpPending)).Height = 52
        End With

    End Sub

    ''' <summary>
    ''' Stores the chosen mode, then rebuilds the news grid.
    ''' </summary>
    Private Sub cmbNewsDisplay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewsDisplay.SelectedIndexChanged
        newsDisplayMode = cmbNewsDisplay.SelectedIndex
        displayAgentNews()
    End Sub

    Private Sub btnHelp_CongeOverview_Click(sender As Object, e As EventArgs) Handles btnHelp_CongeOverview.Click

        showHelp(sender)

    End Sub

    Private Sub cbEncodeData_CheckedChanged(sender As Object, e As EventArgs) Handles cbEncodeData.CheckedChanged

        ' Sets the shared encryptData flag straight from the check box; nothing is saved here.
        encryptData = cbEncodeData.Checked

    End Sub

    Private Sub dgvNews_SelectionChanged(sender As Object, e As EventArgs) Handles dgvNews.SelectionChanged
        ' Clearing on every selection change keeps news rows from ever showing as selected.
        dgvNews.ClearSelection()
    End Sub

    ''' <summary>
    ''' Shows an agent's stored opinions on the sliders that createAgentLikes built.
    ''' </summary>
    Public Sub displayAgentLikes(als As clsAgentLikeSettingsList)

        Dim ls As Integer

        ' Back to the start value first, so an agent without opinions does not get the previous agent's.
        For inx As Integer = 0 To traAgentLike.Count - 1
            traAgentLike(inx).Value = 4
        Next
        For inx As Integer = 0 To als.likeSetting.Count - 1
            ' Each opinion is matched to its slider through its code's position in
            ' mysett.likesettings; codes not found there return -1 and are skipped. The opinion
            ' must fall within the slider's 0 to 9 range, since a TrackBar throws when Value is
            ' set outside it.
            ls = mysett.likesettings.getLikeSettingIndex(als.likeSetting(inx).code)
            If ls <> -1 Then traAgentLike(ls).Value = als.likeSetting(inx).opinion
        Next

    End Sub


    ''' <summary>
    ''' Builds one label, smiley picture and slider per like setting into the flow panel, in
    ''' settings order, with rows alternating between two pale yellow tones.
    ''' </summary>
    Public Sub createAgentLikes()


        Dim cnt As Integer
        cnt = mysett.likesettings.likeSetting.Count

        ' With no like settings, count - 1 is -1 and each array becomes empty, so no controls are
        ' added.
        ReDim lblAgentLike(cnt - 1)
        ReDim picAgentLike(cnt - 1)
        ReDim traAgentLike(cnt - 1)

        For inx As Integer = 0 To cnt - 1
            lblAgentLike(inx) = New Label
            With lblAgentLike(inx)
                .BackColor = If(inx Mod 2 = 0, Color.FromArgb(255, 255, 192), Color.FromArgb(245, 245, 182))
                .Size = New Drawing.Size(385, 32)
                .Text = mysett.likesettings.likeSetting(inx).description
                .Margin = New Padding(3, 3, 0, 3)
                .TextAlign = ContentAlignment.MiddleRight
                .Name = "lblAgentLike_" & inx
            End With

            picAgentLike(inx) = New PictureBox
            With picAgentLike(inx)
                .BackColor = If(inx Mod 2 = 0, Color.FromArgb(255, 255, 192), Color.FromArgb(245, 245, 182))
                .Margin = New Padding(0, 3, 0, 3)
                ' Image 4 matches the slider's start value 4, so picture and slider agree before
                ' any change.
                .Image = imaSmilies.Images(4)
                .Size = New Drawing.Size(32, 32)
                .Name = "picAgentLike_" & inx
            End With

            traAgentLike(inx) = New TrackBar
            With traAgentLike(inx)
                .BackColor = If(inx Mod 2 = 0, Color.FromArgb(255, 255, 192), Color.FromArgb(245, 245, 182))

                .AutoSize = False
                ' A range of 0 to 9 in steps of 1 lets each value pick one image in imaSmilies.
                .LargeChange = 1
                .Margin = New Padding(0, 3, 3, 3)
                .Minimum = 0
                .Maximum = 9
                .Value = 4
                ' The numeric suffix of this name is what handler_traAgentLike_ValueChanged reads
                ' back to find the matching picture.
                .Name = "traAgentLike_" & inx
                .Size = New Drawing.Size(312, 32)
            End With
            AddHandler traAgentLike(inx).ValueChanged, AddressOf handler_traAgentLike_ValueChanged
            AddHandler traAgentLike(inx).MouseWheel, AddressOf handler_traAgentLike_MouseWheel

            ' Added as label, picture, slider, which the flow panel lays out side by side as one
            ' row.
            flpAgentLikes.Controls.Add(lblAgentLike(inx))
            flpAgentLikes.Controls.Add(picAgentLike(inx))
            flpAgentLikes.Controls.Add(traAgentLike(inx))

        Next


    End Sub

    ''' <summary>
    ''' Keeps a slider's picture in step with its value.
    ''' </summary>
    Private Sub handler_traAgentLike_ValueChanged(sender As Object, e As EventArgs)
        Dim inx As Integer
        Dim n As String
        Dim ctrl1 As TrackBar

        ctrl1 = sender
        n = ctrl1.Name
        ' Mid from position 14 skips the 13-character "traAgentLike_" prefix, so "traAgentLike_12"
        ' yields "12", which converts implicitly to the Integer 12.
        inx = Mid(n, 14)

        ' The slider value, 0 to 9, selects the smiley image with the same index.
        picAgentLike(inx).Image = imaSmilies.Images(ctrl1.Value)

    End Sub

    ''' <summary>
    ''' WinForms passes HandledMouseEventArgs for MouseWheel, so the cast holds; marking it handled
    ''' stops the wheel from moving the slider, leaving opinions to be changed by dragging or keys.
    ''' </summary>
    Private Sub handler_traAgentLike_MouseWheel(sender As Object, e As MouseEventArgs)

        Dim Args As HandledMouseEventArgs

        Args = e
        Args.Handled = True

    End Sub

    ''' <summary>
    ''' Replaces the logged-in agent's opinion list with one entry per like setting, holding its
    ''' code and the current slider value, then writes the settings to file. Slider i is paired with
    ''' setting i, which holds because createAgentLikes built the sliders in the same order.
    ''' </summary>
    Private Sub btnSaveOpinions_Click(sender As Object, e As EventArgs) Handles btnSaveOpinions.Click
        Dim asl As clsAgentLikeSetting
        Dim orgLike As clsAgentLikeSettingsList

        orgLike = New clsAgentLikeSettingsList
        For inx As Integer = 0 To mysett.likesettings.likeSetting.Count - 1
            asl = New clsAgentLikeSetting
            asl.code = mysett.likesettings.likeSetting(inx).code
            asl.opinion = traAgentLike(inx).Value
            orgLike.likeSetting.Add(asl)
        Next

        mysett.agents.agents(loginIndex).agentlikeSettings = orgLike
        mysett.saveToFile("")

    End Sub

    ''' <summary>
    ''' Builds a triple-weekend report for the chosen agent and period, shows it, and writes it to a
    ''' text file in twesFolder.
    ''' </summary>
    Private Sub btn_TWES_Caculate_Click(sender As Object, e As EventArgs) Handles btn_TWES_Caculate.Click
        Dim output As String
        Dim endDate, startDate As Date
        Dim agentAbbr, agentFullname, fileName As String
        Dim TWES_counters As List(Of Integer)
        Dim TWES_dates As List(Of String)
        Dim Weeknd_Integers As List(Of Integer)

        If cb_TWES_Agent.SelectedIndex = -1 Then Return

        output = ""
        output &= "TWES Calculations for Agent" & vbCrLf
        output &= "---------------------------" & vbCrLf

        startDate = dat_TWES_StartDate.Value
        endDate = dat_TWES_EndDate.Value
        agentAbbr = mysett.agents.agents(cb_TWES_Agent.SelectedIndex).abbreviation
        agentFullname = mysett.agents.agents(cb_TWES_Agent.SelectedIndex).getFullName
        Weeknd_Integers = getWeekend_Integer_ArrayforAgent(agentAbbr, startDate, endDate)
        TWES_dates = getWeekend_DateString_ArrayforAgent(agentAbbr, startDate, endDate)
        ' The counters come from the weekend integers while the dates come from a separate call;
        ' the loop below treats the two lists as parallel, reading TWES_counters(inx) for each
        ' date.
        TWES_counters = countArrayBlocks(Weeknd_Integers, 3)

        output &= "Agent name: " & agentFullname & vbCrLf
        output = output & "Start date: " & startDate.ToString("dd.MM.yyyy") & vbCrLf
        output = output & "End date: " & endDate.ToString("dd.MM.yyyy") & vbCrLf

        output &= "---------------------------" & vbCrLf
        For inx As Integer = 0 To TWES_dates.Count - 1
            ' A counter of 0 prints the date alone and 1 prints it marked "+ 1"; any other value
            ' prints no line for that date, though the sum below still includes it.
            If TWES_counters(inx) = 0 Then
                output = output & TWES_dates(inx) & vbCrLf
            Else
                If TWES_counters(inx) = 1 Then
                    output = output & TWES_dates(inx) & " ---> + 1" & vbCrLf
                End If
            End If

        Next
        output &= "---------------------------" & vbCrLf
        output &= "Triple Weekend occurrences: " & TWES_counters.Sum.ToString("0") & vbCrLf
        ' Each occurrence is worth 8 hours, so 3 occurrences report 24.
        output &= "Hours extra: " & (TWES_counters.Sum() * 8).ToString("0")

        tb_TWESOutput.Text = output

        ' CreateDirectory does nothing when the folder already exists.
        System.IO.Directory.CreateDirectory(twesFolder)
        ' The dates use dots, so the name holds no path separators; WriteAllText overwrites an
        ' earlier report for the same agent and period.
        fileName = "TWES for " & agentAbbr & " for the period between " & startDate.ToString("dd.MM.yyyy") & " and " & endDate.ToString("dd.MM.yyyy") & ".txt"
        System.IO.File.WriteAllText(twesFolder & "\" & fileName, output)

    End Sub

    ''' <summary>
    ''' Shows the chosen agent's operational work ratio for each calendar-month slice of the period,
    ''' then for the whole period.
    ''' </summary>
    Private Sub btn_OWC_Calculate_Click(sender As Object, e As EventArgs) Handles btn_OWC_Calculate.Click
        Dim agentIndex As Integer
        Dim startDate, stopDate, lastOfMonth As Date
        Dim datums As List(Of Date)
        Dim workRatio As Single
        Dim todoMin, workedMin As Integer
        Dim output As String

        startDate = dat_OWC_startDate.Value
        stopDate = dat_OWC_endDate.Value
        agentIndex = cb_OWC_Agent.SelectedIndex

        ' datums holds start/end pairs. For 15.01 to 20.03 in a non-leap year it becomes 15.01,
        ' 31.01, 01.02, 28.02, 01.03, 20.03, and then the whole period 15.01, 20.03 is appended as
        ' a final pair.
        datums = New List(Of Date)
        lastOfMonth = startDate
        datums.Add(lastOfMonth)
        Do
            'add each last date of the month to the list
            If lastOfMonth.Day = System.DateTime.DaysInMonth(lastOfMonth.Year, lastOfMonth.Month) Then
                ' On a month end, step to the next day to open a new slice; otherwise jump to the
                ' month end to close the current one.
                lastOfMonth = lastOfMonth.AddDays(1)
            Else
                lastOfMonth = getLastOfMonth(lastOfMonth)
            End If
            If lastOfMonth <= stopDate Then
                datums.Add(lastOfMonth)
            Else
                ' A slice end past stopDate is clamped to stopDate.
                datums.Add(stopDate)
            End If

        Loop Until lastOfMonth >= stopDate AndAlso datums.Count Mod 2 = 0
        ' The loop exits only with an even count, so every slice has both ends before the overall
        ' pair is added.
        datums.Add(startDate)
        datums.Add(stopDate)

        todoMin = 0
        workedMin = 0

        If agentIndex <> -1 Then
            output = ""
            For inx As Integer = 0 To datums.Count - 1 Step 2
                workRatio = getAgentOperationalWorkRatio(agentIndex, datums(inx), datums(inx + 1), todoMin, workedMin)
                ' Only the final overall pair starts at startDate with inx above 0, because each
                ' slice starts after the previous one ends, so the separator sits just above the
                ' total line.
                If (inx > 0) And (datums(inx) = startDate) Then
                    output &= "---------------------------------" & vbCrLf
                End If
                output &= datums(inx).ToString("dd.MM.yyyy") & " - " & datums(inx + 1).ToString("dd.MM.yyyy") & ": "
                ' Minutes are shown as hours, so 6000 minutes prints as 100h.
                output &= workedMin / 60 & "h / "
                output &= todoMin / 60 & "h = "
                output &= (workRatio * 100).ToString("#0.00") & "%" & vbCrLf

            Next

            tbWorkloadCounterOutput.Text = output


        End If


    End Sub

    ''' <summary>
    ''' Returns the last day of inDate's month, so 10.02.2024 gives 29.02.2024.
    ''' </summary>
    Private Function getLastOfMonth(inDate As Date) As Date
        Dim outDate As Date

        outDate = New Date(inDate.Year, inDate.Month, Date.DaysInMonth(inDate.Year, inDate.Month))

        Return outDate

    End Function

    ''' <summary>
    ''' Moves to the first of the month before adding one, so 31.01 becomes 01.02 and then the last
    ''' day of February.
    ''' </summary>
    Private Function getLastOfNextMonth(indate As Date) As Date
        Dim outdate As Date

        outdate = New Date(indate.Year, indate.Month, 1)

        Return getLastOfMonth(outdate.AddMonths(1))

    End Function


    ''' <summary>
    ''' Returns worked operational minutes divided by to-do minutes for the agent and date range,
    ''' and hands both totals back through the ByRef parameters; with agentIndex -1 it returns -1
    ''' and leaves them untouched.
    ''' </summary>
    Private Function getAgentOperationalWorkRatio(ByVal agentIndex As Integer, ByVal startDate As Date, ByVal endDate As Date, ByRef todoMin As Integer, ByRef workedMin As Integer) As Single
        Dim toDoDays As Single
        Dim officeMin As Integer
        Dim agnSL As clsAgentShiftList
        Dim agn As clsAgent

        toDoDays = -1

        If agentIndex <> -1 Then
            agnSL = New clsAgentShiftList
            agn = mysett.agents.agents(agentIndex)
            ' Only shifts of the final plan type are loaded for the range.
            agnSL.addAgentShiftList(startDate, endDate, agentIndex, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final, False, False)

            todoMin = agn.getToDoMinutes(startDate, endDate, False)
            workedMin = 0

            For inx As Integer = 0 To agnSL.agentshifts.Count - 1
                ' Only shifts whose office type is operational add their duration; 6000 worked of
                ' 8000 to do gives 0.75, printed by the caller as 75.00%.
                If mysett.officetypes.getOffice(agnSL.agentshifts(inx).officetype).isOperational Then
                    officeMin = agnSL.agentshifts(inx).getDuration(False)
                    workedMin += officeMin
                End If
            Next
            toDoDays = CSng(workedMin) / CSng(todoMin)

        End If

        Return toDoDays

    End Function

    ''' <summary>
    ''' Writes every shared data store to file at once, each through its own save method.
    ''' </summary>
    Private Sub btnSaveAll_Click(sender As Object, e As EventArgs) Handles btnSaveAll.Click

        mysett.saveToFile("")
        myExtraSoldes.saveToFile("")
        myExtraShiftWork.saveToXmlFile("")
        mySpecialOccurrences.saveToFile("")
        myCongeList.saveToFile("")
        myMeetings.saveToFile("")
        myProjects.saveToFile("")
        myPassList.saveToFile("")
        myDinData.saveToXmlFile("", Nothing)

    End Sub

    ''' <summary>
    ''' Copies the chosen agent's list of visible rows to every other agent, then saves the
    ''' settings.
    ''' </summary>
    Private Sub btnApplySelectedColumns_Click(sender As Object, e As EventArgs) Handles btnApplySelectedColumns.Click
        Dim selRows As List(Of String)

        If cbSelectedAgent.SelectedIndex <> -1 Then
            selRows = mysett.agents.agents(cbSelectedAgent.SelectedIndex).agentVisibileRows

            For inx As Integer = 0 To mysett.agents.agents.Count - 1
                If inx <> cbSelectedAgent.SelectedIndex Then
                    ' Each agent gets a new list filled from selRows, so the agents do not share
                    ' one list object and later edits stay per agent.
                    mysett.agents.agents(inx).agentVisibileRows = New List(Of String)
                    mysett.agents.agents(inx).agentVisibileRows.AddRange(selRows)
                End If
            Next
            mysett.saveToFile("")

        End If

    End Sub

    ''' <summary>
    ''' Rewrites the agent code of every congé and every wish in myCongeList from its short form to
    ''' the full abbreviation, then saves the list.
    ''' </summary>
    Private Sub btnChange2LetterCodes_Click(sender As Object, e As EventArgs) Handles btnChange2LetterCodes.Click

        Dim cgStr As String
        Dim wList As clsWishList
        Dim cList As clsCongeWishList
        Dim fnAgent As String

        cList = myCongeList
        'Change conges:
        With cList.conges
            For inx As Integer = 0 To .conge.Count - 1
                With .conge(inx)
                    cgStr = .agent
                    ' Short abbreviations are replaced by full ones. When no match is found, an
                    ' attached debugger breaks and the entry keeps its old value.
                    fnAgent = mysett.agents.getAgentAbbrFromShortAbbr(cgStr)
                    If fnAgent = "" Then
                        If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
                    Else
                        .agent = fnAgent
                    End If

                End With

            Next
        End With

        'Change wishes:
        wList = cList.wishes
        With wList
            For inx As Integer = 0 To .wish.Count - 1
                With .wish(inx)
                    cgStr = .agent
                    ' Same lookup as for the congés; an unmatched wish keeps its old code.
                    fnAgent = mysett.agents.getAgentAbbrFromShortAbbr(cgStr)
                    If fnAgent = "" Then
                        If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
                    Else
                        .agent = fnAgent
                    End If

                End With

            Next
        End With

        cList.saveToFile("")

    End Sub
End Class
