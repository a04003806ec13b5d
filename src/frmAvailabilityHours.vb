''' <summary>
''' Modal dialog for editing one agent's 24 hourly availability flags for a day and checking which
''' of the agent's shifts still fit them. The constructor wires in the caller's availability list
''' and shift list, runs the shift check, draws the hour bar into an off-screen bitmap and then
''' blocks in ShowDialog. Mouse input on the picture box flips hours and triggers a redraw and
''' recheck. OK is enabled only while doAvailabilityCheck finds at least one fitting shift and
''' doDocCheck accepts the doctor-visit rule.
''' </summary>
Public Class frmAvailabilityHours
    Dim xcursorHour% = -1, cursorHour% = -1, graphStart% = 0
    Dim buffer As Bitmap
    Property availability As List(Of Boolean)
    Property agentIndex As Integer
    Property agentShiftList As List(Of clsAgentShift)
    Property agentShiftListPossible As List(Of Boolean)
    Property isDoctorVisit As Boolean
    Property cancelled As Boolean = False

    ''' <summary>
    ''' Returns True only when every hour is available; an empty list also yields True.
    ''' </summary>
    ReadOnly Property allGreen() As Boolean
        Get
            For i = 0 To availability.Count - 1
                If availability(i) = False Then Return False
            Next
            Return True
        End Get
    End Property

    Sub New()
        InitializeComponent()
        ' The bitmap is sized to the form's client area at construction; every redraw paints into
        ' this same bitmap.
        buffer = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        agentShiftListPossible = New List(Of Boolean)
    End Sub

    Sub New(inDate As Date, in_AvailHours As List(Of Boolean), in_IsDoctorVisit As Boolean, in_agentindex As Integer, ByRef in_agentShiftList As List(Of clsAgentShift))
        Me.New()
        availability = in_AvailHours
        agentShiftList = in_agentShiftList
        agentIndex = in_agentindex

        ' One flag per shift, in the same order as agentShiftList; doAvailabilityCheck overwrites
        ' them, so the initial True values are placeholders.
        For i = 0 To agentShiftList.Count - 1
            agentShiftListPossible.Add(True)
        Next

        doAvailabilityCheck()
        recreateBufferImage()

        ' This runs after the first check, so setting it to True raises CheckedChanged and reruns
        ' the check with the doctor rule applied.
        cbDoctorVisit.Checked = in_IsDoctorVisit
        lblTitle.Text = mysett.agents.agents(agentIndex).getFullName() & vbNewLine & _
            WeekDay_Str(Weekday(inDate, FirstDayOfWeek.Monday) - 1) & ", " & inDate.ToString("dd.MM.yyyy")

        ' This blocks until OK or Cancel ends the dialog. Hour edits go straight into the caller's
        ' list, even on cancel.
        Me.ShowDialog()
    End Sub

    Private Sub picDisplay_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picDisplay.MouseDown
        ' A press is handled like a move so a single click sets the hour without dragging.
        picDisplay_MouseMove(sender, e)
    End Sub

    Private Sub picDisplay_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picDisplay.MouseMove
        'determine clicked hour
        Dim changed As Boolean = False

        ' Cells start at x=10 and are 22 pixels wide: e.X=54 gives (54-10)/22=2, hour 2; e.X=5
        ' gives Floor(-0.23)=-1, outside the bar.
        cursorHour = Math.Floor((e.X - 10) / 22)
        If cursorHour >= 0 And cursorHour <= 23 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                availability(cursorHour) = False
                changed = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                availability(cursorHour) = True
                changed = True
            End If
        End If

        ' Redraws only when the cursor moves to another hour or a flag changes; the shift check
        ' runs only on changes.
        If Not xcursorHour = cursorHour Or changed Then
            recreateBufferImage()
            If changed Then
                doAvailabilityCheck()
            End If
        End If
        xcursorHour = cursorHour
    End Sub

    Private Sub picDisplay_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picDisplay.Paint
        picDisplay.Image = buffer
    End Sub

    Private Sub recreateBufferImage()
        Dim gr As Graphics = Graphics.FromImage(buffer)
        gr.Clear(Me.BackColor)

        'hours
        For i = 0 To 23
            If availability(i) Then
                Using br As New SolidBrush(lblAvail.BackColor)
                    gr.FillRectangle(br, 10 + (i) * 22, graphStart + 1, 21, 20)
                End Using
            Else
                Using br As New SolidBrush(lblUnavail.BackColor)
                    gr.FillRectangle(br, 10 + (i) * 22, graphStart + 1, 21, 20)
                End Using
            End If
        Next

        'times
        Using fnt As New Font("Tahoma", 8)
            ' 25 labels mark the hour boundaries, each drawn 8 pixels left of its cell so it sits
            ' under the boundary line.
            For i = 0 To 24
                gr.DrawString(i.ToString("00"), fnt, Brushes.Black, 2 + (i) * 22, graphStart + 21)
            Next
        End Using

        'mouse cursor
        If cursorHour >= 0 And cursorHour <= 23 Then
            ' The outline starts one pixel left of and above the 21x20 fill, framing the hovered
            ' cell.
            gr.DrawRectangle(Pens.Black, 9 + (cursorHour) * 22, graphStart + 0, 22, 21)
        End If
        gr.Dispose()
    End Sub

    Private Sub doAvailabilityCheck()
        Dim possibleShifts = 0
        For i = 0 To agentShiftList.Count - 1
            ' A shift whose type is not found counts as impossible and is not added to the count.
            Dim referenceShifttypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(agentShiftList(i).shifttype)
            If referenceShifttypeIndex = -1 Then
                agentShiftListPossible(i) = False
            Else
                agentShiftListPossible(i) = mysett.shifttypes.shifttype(referenceShifttypeIndex).isShiftPossible(availability)
                If agentShiftListPossible(i) Then possibleShifts += 1
            End If
        Next
        lblWarning.Visible = possibleShifts = 0
        ' OK needs at least one fitting shift and a passing doctor check; the warning label shows
        ' only when no shift fits.
        btnOK.Enabled = (possibleShifts > 0) And doDocCheck()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK ' ends ShowDialog; under Mono Hide() leaves the forms below disabled
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        cancelled = True
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cbDoctorVisit_CheckedChanged(sender As Object, e As System.EventArgs) Handles cbDoctorVisit.CheckedChanged
        isDoctorVisit = cbDoctorVisit.Checked
        doAvailabilityCheck()
    End Sub

    Private Function doDocCheck() As Boolean
        Dim earlyWarn As Boolean = False
        Dim lateWarn As Boolean = False
        Dim isDoctorSelected As Boolean = cbDoctorVisit.Checked
        For i = 0 To 6
            If Not availability(i) Then earlyWarn = True
        Next
        For i = 17 To 23
            If Not availability(i) Then lateWarn = True
        Next

        ' Without a doctor visit this always passes; with one, every hour 0–6 and 17–23 must be
        ' available, so hour 18 unavailable fails.
        Dim isOK As Boolean = (Not isDoctorSelected) Or (Not (earlyWarn Or lateWarn))

        lblDocWarning.Visible = Not (isOK)

        Return (isOK)
    End Function

End Class
