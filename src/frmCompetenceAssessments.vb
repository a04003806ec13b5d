Public Class frmCompetenceAssessments

    ' Index of selected CA Agent
    Private selCAAgent As Integer = -1

    ' Index of selected CA item for selected Agent
    Private selCa As Integer = -1

    ' Office type indices corresponding to the entries of the office combobox
    Private shownOfficeList As List(Of Integer)

    ' List of CA Expiries for displayed agents
    Private agentCaExpiries As List(Of List(Of Long))

    ' Back color for agents shown in CA form based on expiries
    Private agentBackColor As List(Of Color)

    ' Owner Draw sets the back color for each item of the CA Agent Listbox, according to least expired CA
    Private Sub lbCA_Agents_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lbCA_Agents.DrawItem
        If e.Index <> -1 Then
            ' agentBackColor is indexed in parallel with the list items, so reloadAgentList must
            ' always fill both in the same order.
            Using backBrush As New SolidBrush(Me.agentBackColor.Item(e.Index))
                e.Graphics.FillRectangle(backBrush, e.Bounds)
            End Using
            Dim font As Font
            If Me.lbCA_Agents.SelectedIndex = e.Index Then
                font = New Font(e.Font.Name, e.Font.Size, FontStyle.Bold)
            Else
                font = New Font(e.Font.Name, e.Font.Size, FontStyle.Regular)
            End If
            e.Graphics.DrawString(Me.lbCA_Agents.Items(e.Index).ToString(), _
                                  font, _
                                  Brushes.Black, _
                                  e.Bounds, _
                                  StringFormat.GenericDefault)
            font.Dispose()
            e.DrawFocusRectangle()
        End If
    End Sub

    ' Agent List Item selected
    Private Sub lbCA_Agents_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbCA_Agents.SelectedIndexChanged
        Me.selCAAgent = Me.lbCA_Agents.SelectedIndex
        If Me.selCAAgent <> -1 Then
            Me.displayAgentDetails(Me.selCAAgent)
        End If
        ' Redraws the whole list so the bold font moves from the previously selected agent to the
        ' new one.
        Me.lbCA_Agents.Invalidate()
    End Sub

    ' CA List Item selected
    Private Sub lbCA_Assessments_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbCA_Assessments.SelectedIndexChanged
        Me.selCa = Me.lbCA_Assessments.SelectedIndex
        If Me.selCa <> -1 Then
            Me.displayCADetails(Me.selCa)
        End If
    End Sub

    Private Sub reloadAgentList()
        Dim tempName As String

        lbCA_Agents.Items.Clear()
        ' Rebuilt from scratch on every reload so that entry i of the expiries, the colours and
        ' the list items all refer to agent i.
        Me.agentCaExpiries = New List(Of List(Of Long))
        Me.agentBackColor = New List(Of Color)

        For i As Integer = 0 To mysett.agents.agents.Count - 1
            Dim anAgent = mysett.agents.agents.Item(i)

            'get CA expiries for agent
            Me.agentCaExpiries.Add(anAgent.getCaExpiries)
            If Me.agentCaExpiries.Item(i).Count = 0 Then
                ' grey if no CA-s
                Me.agentBackColor.Add(Color.FromArgb(192, 192, 192))
            Else
                Dim minCAexp As Long = Me.agentCaExpiries.Item(i).Min
                ' Already expired assessments give negative days and also fall in the red band.
                ' For example, 59 is red, 60 and 179 are orange, 180 and 365 are yellow, and 366
                ' is green.
                If minCAexp < 60 Then
                    ' red if the shortest time to expire is less than two months
                    Me.agentBackColor.Add(Color.FromArgb(255, 192, 192))
                ElseIf minCAexp >= 60 AndAlso minCAexp <= 179 Then
                    ' orange if the shortest time is between two and six months
                    Me.agentBackColor.Add(Color.FromArgb(255, 224, 192))
                ElseIf minCAexp >= 180 AndAlso minCAexp <= 365 Then
                    ' yellow if the shortest time is between six and twelve months
                    Me.agentBackColor.Add(Color.FromArgb(255, 255, 192))
                ElseIf minCAexp > 365 Then
                    ' green else (more than a year)
                    Me.agentBackColor.Add(Color.FromArgb(192, 255, 192))
                End If
            End If


            'add to listbox
            tempName = anAgent.getFullName
            If Me.agentCaExpiries.Item(i).Count = 0 Then
                tempName += " (n/a)"
            ElseIf Me.agentCaExpiries.Item(i).Count = 1 Then
                ' The days appear in the order getCaExpiries returns them, for example "Name (12,
                ' 340)".
                tempName += " (" & Me.agentCaExpiries.Item(i)(0) & ")"
            Else
                tempName += " (" & Me.agentCaExpiries.Item(i)(0)
                For j As Integer = 1 To Me.agentCaExpiries.Item(i).Count - 1
                    tempName += ", " & Me.agentCaExpiries.Item(i)(j)
                Next
                tempName += ")"
            End If
            lbCA_Agents.Items.Add(tempName)
        Next
    End Sub

    ' AGENT SELECTED: Display Agent Details - CA length, which CA-office combinations the agent has, etc
    Private Sub displayAgentDetails(ByVal agentIndex As Integer)
        If agentIndex = -1 Then Exit Sub

        Dim anAgent As clsAgent
        Dim oCAs As List(Of String)
        Dim officeTypeIndex As Integer

        Me.tlpCA_Details.Visible = True
        anAgent = mysett.agents.agents.Item(agentIndex)
        Me.lblCA_Agent.Text = anAgent.getFullName

        ' DISPLAY CA-s

        ' Clear office selection
        Me.cbCA_Details_Offices.SelectedIndex = -1

        ' Clear the CA listbox and length indicator
        Me.lbCA_Assessments.Items.Clear()
        Me.lblCA_Details_Expires.Text = ""


        ' If the agent has no CA-s, tell us so.
        ' Otherwise display the CA-s the agent has 
        If anAgent.competenceAssessments.Count = 0 Then
            Me.lblNotFound.Visible = True
            Me.lbCA_Assessments.Visible = False
        Else
            Me.lblNotFound.Visible = False
            Me.lbCA_Assessments.Visible = True
            For i As Integer = 0 To anAgent.competenceAssessments.Count - 1
                ' Assumes getCaExpiries returns one entry per assessment, in the same order as
                ' competenceAssessments.
                Me.lbCA_Assessments.Items.Add(anAgent.competenceAssessments(i).getDisplayString & " (" & Me.agentCaExpiries.Item(agentIndex)(i) & " days)")
            Next
        End If

        ' DISPLAY EMPTY OFFICE COMBOBOX
        oCAs = mysett.getAllAgentOfficesString(agentIndex, Date.Now)
        Me.cbCA_Details_Offices.Items.Clear()
        shownOfficeList = New List(Of Integer)

        ' Add only offices that require competence assessments
        For i As Integer = 0 To oCAs.Count - 1
            ' Offices that are not in competenceAssessmentOffices are left out of the combobox.
            If competenceAssessmentOffices.Contains(oCAs(i)) Then
                officeTypeIndex = mysett.officetypes.getOfficeTypeIndex(oCAs(i))
                shownOfficeList.Add(officeTypeIndex)
                Me.cbCA_Details_Offices.Items.Add(mysett.officetypes.officetype(officeTypeIndex).name)
            End If
        Next
    End Sub

    Private Sub displayCADetails(ByVal cAIndex As Integer)

        If selCAAgent = -1 Or cAIndex = -1 Then
            Me.datCA_Details_ValidDate.Visible = False
            Me.lblCA_Details_Expires.Text = ""
            Exit Sub
        End If

        Dim Cadays As Long
        Dim Cavald As Date
        Dim shownIndex, officetypeindex As Integer
        Dim anAgent As clsAgent
        Dim Office As String
        Dim selectedCA As clsCompetenceAssessment

        anAgent = mysett.agents.agents.Item(selCAAgent)
        selectedCA = anAgent.competenceAssessments.Item(cAIndex)
        Office = selectedCA.office

        officetypeindex = mysett.officetypes.getOfficeTypeIndex(Office)
        ' This is -1 when the assessment's office is not among the shown offices, which leaves the
        ' combobox without a selection.
        shownIndex = shownOfficeList.IndexOf(officetypeindex)
        Me.cbCA_Details_Offices.SelectedIndex = shownIndex
        Me.datCA_Details_ValidDate.Value = selectedCA.validDate

        Cavald = selectedCA.validDate
        ' For example, a valid date of 10.01.2020 with a caValidity of 24 months expires on
        ' 10.01.2022.
        Cavald = Cavald.AddMonths(mysett.officetypes.officetype(officetypeindex).caValidity)
        ' Counts calendar-day boundaries, so any time of day in validDate does not change the
        ' count, and the result is negative once the assessment has expired.
        Cadays = DateDiff(DateInterval.Day, Date.Today, Cavald)
        Me.lblCA_Details_Expires.Text = "expires the " & Cavald.ToString("dd.MM.yyyy") & " (" & Cadays & " days)"
    End Sub

    Private Sub btnToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToday.Click
        Me.datCA_Details_ValidDate.Value = Date.Now
    End Sub

    Private Sub btnAddChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddChange.Click
        Dim shownIndex, officeTypeIndex, i, newASIndex As Integer
        Dim office As String

        shownIndex = Me.cbCA_Details_Offices.SelectedIndex
        If shownIndex = -1 Then Exit Sub

        officeTypeIndex = shownOfficeList.Item(shownIndex)
        ' Assessments are matched by the office type's abbreviation.
        office = mysett.officetypes.officetype(officeTypeIndex).abbreviation

        newASIndex = -1
        ' If several assessments share the office, the last one is the one replaced.
        For i = 0 To mysett.agents.agents.Item(Me.selCAAgent).competenceAssessments.Count - 1
            If mysett.agents.agents.Item(Me.selCAAgent).competenceAssessments(i).office = office Then
                newASIndex = i
            End If
        Next

        If newASIndex = -1 Then
            mysett.agents.agents.Item(Me.selCAAgent).competenceAssessments.Add(New clsCompetenceAssessment(office, datCA_Details_ValidDate.Value))

        Else
            ' Replacing the entry keeps a single assessment per office instead of adding a
            ' duplicate.
            mysett.agents.agents.Item(Me.selCAAgent).competenceAssessments.Item(newASIndex) = New clsCompetenceAssessment(office, datCA_Details_ValidDate.Value)

        End If

        Me.lbCA_Assessments.Visible = True
        ' Must run before displayAgentDetails, which reads agentCaExpiries by index and would
        ' otherwise show stale or missing day counts.
        Dim agentIndex As Integer = Me.selCAAgent
        reloadAgentList()
        Me.lbCA_Agents.SelectedIndex = agentIndex
        displayAgentDetails(Me.selCAAgent)
    End Sub

    Private Sub btnSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAll.Click
        ' Changes made here live only in memory until this save.
        mysett.saveToFile("")
    End Sub

    Private Sub frmCompetenceAssessments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.reloadAgentList()
        Me.lblCA_Details_Expires.Text = ""
        ' Hidden until an agent is selected, because there is no agent whose details could be
        ' shown yet.
        Me.tlpCA_Details.Visible = False
    End Sub
End Class
