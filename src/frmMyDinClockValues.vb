''' <summary>
''' A form for recording in and out times for one agent. Each time is typed as four digits (hours
''' then minutes) into tbIn and tbOut. displayUserData puts the agent into lblAgent. Pressing Enter
''' in tbOut with two valid times appends two text lines to tbDinClockAdd, moves the date picker on
''' one day and clears the boxes for the next entry. The date can also be stepped with the keypad
''' plus/minus keys or with the two buttons.
''' </summary>
Public Class frmMyDinClockValues
#Region "Declarations"
    Dim display_agentAbbr As String
#End Region

#Region "User data reception"
    Public Sub displayUserData(agentAbbr As String)
        ' The field keeps the abbreviation, but addData reads the agent from lblAgent.Text, so the
        ' label is what ends up in the output.
        display_agentAbbr = agentAbbr
        lblAgent.Text = display_agentAbbr
        displayDinCLockListforAgent(display_agentAbbr)
    End Sub


#End Region

#Region "Display Din Clock Data for specific agent"
    Private Sub displayDinCLockListforAgent(agentAbbr As String)
        MsgBox("disabled. see code")
    End Sub


#End Region


#Region "Simple entry of In/Out interval"

    Private Sub tbIn_KeyDown(sender As Object, e As KeyEventArgs) Handles tbIn.KeyDown
        'RETURN
        If e.KeyCode = Keys.Enter Then
            ' Enter on an empty In box skips the current day: the date advances and both boxes
            ' clear, with no entry added.
            If tbIn.Text = "" Then
                jumpTonextEntry(1)
            Else
                tbOut.Select()
            End If
        End If

        'MODIFY DATE
        If e.KeyCode = Keys.Add Then
            ' SuppressKeyPress stops the plus or minus sign from being typed into the box after
            ' the date is stepped.
            addDay(1)
            e.SuppressKeyPress = True
        End If
        If e.KeyCode = Keys.Subtract Then
            addDay(-1)
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub tbOut_KeyDown(sender As Object, e As KeyEventArgs) Handles tbOut.KeyDown
        'RETURN
        If e.KeyCode = Keys.Enter Then
            ' If either time is invalid, Enter does nothing and both boxes keep their text for
            ' correction.
            If getTimeMinutes(tbIn.Text) <> -1 And getTimeMinutes(tbOut.Text) <> -1 Then
                addData()
                jumpTonextEntry(1)
            End If
        End If

        'MODIFY DATE
        If e.KeyCode = Keys.Add Then
            addDay(1)
            e.SuppressKeyPress = True
        End If
        If e.KeyCode = Keys.Subtract Then
            addDay(-1)
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub btnDateMinus_Click(sender As Object, e As EventArgs) Handles btnDateMinus.Click
        addDay(-1)
    End Sub
    Private Sub btnDatePlus_Click(sender As Object, e As EventArgs) Handles btnDatePlus.Click
        addDay(1)
    End Sub

    Private Sub addDay(interval As Integer)
        datDinClockDate.Value = datDinClockDate.Value.AddDays(interval)
    End Sub
    ''' <summary>
    ''' Clears both boxes and puts focus back on In, so entries go day by day.
    ''' </summary>
    Private Sub jumpTonextEntry(addDays As Integer)
        addDay(addDays)
        tbOut.Text = ""
        tbIn.Text = ""
        tbIn.Select()
    End Sub
    ''' <summary>
    ''' Applies the same checks as getTimeMinutes but returns a Boolean.
    ''' </summary>
    Private Function isTimeData(inStr As String) As Boolean
        If inStr.Length <> 4 Then Return False
        If inStr Like "####" = False Then Return False
        Dim timeHour As Integer = Mid(inStr, 1, 2)
        If timeHour < 0 Or timeHour > 23 Then Return False
        Dim timeMin As Integer = Mid(inStr, 3, 2)
        If timeMin < 0 Or timeMin > 59 Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Returns minutes since midnight, or -1 unless the text is exactly four digits with hours
    ''' 00–23 and minutes 00–59. For example, "0730" gives 7*60+30 = 450, and "2460" gives -1.
    ''' </summary>
    Private Function getTimeMinutes(inStr As String) As Integer
        If inStr.Length <> 4 Then Return -1
        If inStr Like "####" = False Then Return -1
        Dim timeHour As Integer = Mid(inStr, 1, 2)
        If timeHour < 0 Or timeHour > 23 Then Return -1
        Dim timeMin As Integer = Mid(inStr, 3, 2)
        If timeMin < 0 Or timeMin > 59 Then Return -1

        Return CInt(Mid(inStr, 1, 2)) * 60 + CInt(Mid(inStr, 3, 2))
    End Function
    Private Sub addData()
        Dim timeIn_Str As String = ""
        Dim timeOut_Str As String = ""
        Dim outputIn As String
        Dim outputOut As String
        Dim nextDay As Integer
        Dim hour, minute As Integer
        Dim timeIn_Minutes, timeOut_Minutes As Integer
        timeIn_Minutes = getTimeMinutes(tbIn.Text)
        timeOut_Minutes = getTimeMinutes(tbOut.Text)

        ' Turns the minute counts back into HH:mm, so 450 becomes "07:30".
        If timeIn_Minutes <> -1 And timeOut_Minutes <> -1 Then
            hour = timeIn_Minutes \ 60
            timeIn_Str = hour.ToString("00") & ":" & (timeIn_Minutes Mod 60).ToString("00")
            hour = timeOut_Minutes \ 60
            timeOut_Str = hour.ToString("00") & ":" & (timeOut_Minutes Mod 60).ToString("00")
        End If


        ' An Out time earlier than the In time is treated as crossing midnight. For example, In
        ' 2200 (1320) and Out 0600 (360) dates the Out line on the next day.
        If timeOut_Minutes < timeIn_Minutes Then
            nextDay = 1
        Else
            nextDay = 0
        End If

        ' Each entry appends two lines of the form "agent; dd.MM.yyyy HH:mm; In" and "...; Out".
        outputIn = lblAgent.Text & "; " & datDinClockDate.Value.ToString("dd.MM.yyyy") & " " & timeIn_Str & "; In"
        outputOut = lblAgent.Text & "; " & datDinClockDate.Value.AddDays(nextDay).ToString("dd.MM.yyyy") & " " & timeOut_Str & "; Out"
        tbDinClockAdd.Text = tbDinClockAdd.Text & outputIn & vbNewLine & outputOut & vbNewLine
    End Sub
    Private Sub tbOut_TextChanged(sender As Object, e As EventArgs) Handles tbOut.TextChanged
        highlightTextBox(tbOut)
    End Sub
    Private Sub tbIn_TextChanged(sender As Object, e As EventArgs) Handles tbIn.TextChanged
        highlightTextBox(tbIn)
    End Sub
    ''' <summary>
    ''' An empty box keeps its current colour. Valid text turns the box white and invalid text turns
    ''' it light red.
    ''' </summary>
    Private Sub highlightTextBox(ByRef txt As TextBox)
        If txt.Text = "" Then Exit Sub
        If getTimeMinutes(txt.Text) <> -1 Then
            txt.BackColor = Color.White
        Else
            txt.BackColor = Color.FromArgb(255, 230, 230)
        End If
    End Sub

    Private Sub btnEnterDinClockData_Click(sender As Object, e As EventArgs) Handles btnEnterDinClockData.Click
      
    End Sub

  
    Private Sub frmMyDinClockValues_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
#End Region


End Class
