''' <summary>
''' Shows leave wishes across three consecutive month displays that the user steps through together,
''' filters by status, and uses to see how much leave and how many wishes remain. Moving between
''' years or saving recalculates the remaining counts from the first displayed month's year. Edits
''' are tracked by the madeChanges flag, which also shows or hides the save button. Saving replaces
''' myCongeList with a list built from temp_myCongeList before writing it to file, and closing asks
''' whether unsaved changes should be saved first.
''' </summary>
Public Class frmCongeWish

    Public myMonth1 As clsMonthDisplay
    Public myMonth2 As clsMonthDisplay
    Public myMonth3 As clsMonthDisplay

    ''' <summary>
    ''' Backing field for madeChanges; set it through the property so the save button stays in step.
    ''' </summary>
    Private _madeChanges As Boolean = False
    ''' <summary>
    ''' Both counts stay -1 until redoCongeLeft runs with someone logged in.
    ''' </summary>
    Public Property agentCongeLeft As Integer = -1
    Public Property agentWishesLeft As Integer = -1

    Public Property displayedIndex As Integer = -1


    Public Property madeChanges As Boolean
        Get
            Return _madeChanges
        End Get
        Set(value As Boolean)
            _madeChanges = value
            btnSaveChanges.Visible = _madeChanges
        End Set
    End Property

    Private Sub tslChangeUser_Click(sender As System.Object, e As System.EventArgs) Handles tslChangeUser.Click
        changeUser()
    End Sub

    ''' <summary>
    ''' All three months move by the same step so they stay consecutive. The year is read from
    ''' myMonth1 before and after the move, so going forward from December to January triggers a
    ''' recount for the new year.
    ''' </summary>
    Private Sub navigate(sender As System.Object, e As System.EventArgs) Handles btnBack.Click, btnForward.Click

        Dim oldYear As Integer = myMonth1.displayedMonth.Year


        ' Only these two button names move the months; any other sender leaves them unchanged but
        ' still refreshes the offscreen text.
        Select Case CType(sender, Button).Name
            Case "btnBack"
                myMonth1.monthAdd(-1)
                myMonth2.monthAdd(-1)
                myMonth3.monthAdd(-1)
            Case "btnForward"
                myMonth1.monthAdd(1)
                myMonth2.monthAdd(1)
                myMonth3.monthAdd(1)
        End Select

        Dim newYear As Integer = myMonth1.displayedMonth.Year
        showOffscreenConge()

        If Not oldYear = newYear Then redoCongeLeft()

    End Sub

    Private Sub frmCongeWish_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Answering "No" clears the flag, which hides the button. The close is never cancelled,
        ' and the month displays are killed either way.
        If madeChanges Then
            myMessage = New frmMessage("q", "Unsaved changes found", "You made changes that were not saved yet." & vbCrLf & vbCrLf & "Do you want to save them now?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                saveChanges()
            Else
                madeChanges = False
            End If
        End If

        closeWindow()
    End Sub

    Private Sub closeWindow()

        myMonth1.kill()
        myMonth2.kill()
        myMonth3.kill()
    End Sub

    Private Sub cbCongeDisplayFilter_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbCongeDisplayFilter.SelectedIndexChanged

        ' Ignores selection changes while the program is busy.
        If programState = programStateEnum.programState_Busy Then Exit Sub
        ' An index outside 0 to 4, such as -1 when nothing is selected, leaves displayType as
        ' Nothing, which for an enum is its zero value.
        Dim displayType As clsMonthDisplay.clsMonthDisplay_CongeDisplay = Nothing
        Select Case cbCongeDisplayFilter.SelectedIndex
            Case 0
                displayType = clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All
            Case 1
                displayType = clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_Pending
            Case 2
                displayType = clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_Ongoing
            Case 3
                displayType = clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_Approved
            Case 4
                displayType = clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_Declined
        End Select
        myMonth1.displayCongeType(displayType)
        myMonth2.displayCongeType(displayType)
        myMonth3.displayCongeType(displayType)
        showOffscreenConge()

    End Sub

    Sub showOffscreenConge()

        ' The left number counts wishes before the first month and the right number counts wishes
        ' after the last month. Each part is skipped if its display is Nothing.
        Dim totalText As String = "Offscreen Congés: <--"
        If Not IsNothing(myMonth1) Then totalText &= myMonth1.beforeConges
        totalText &= " | "
        If Not IsNothing(myMonth3) Then totalText &= myMonth3.afterConges & "-->"

        tsslMaster.Text = totalText

    End Sub

    Private Sub btnMasterTools_Click(sender As System.Object, e As System.EventArgs) Handles btnTools.Click
        My.Forms.frmCongeWishTools.ShowDialog()
    End Sub

    Private Sub btnSaveChanges_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveChanges.Click
        saveChanges()
    End Sub

    Private Sub saveChanges()

        ' Pending edits live in temp_myCongeList until this point. Only the rebuilt list is saved
        ' and then displayed again.
        myCongeList = New clsCongeWishList(temp_myCongeList)
        showSaveMessage(myCongeList.saveToFile(""))
        displayPendingConges()
        redoCongeLeft()
        madeChanges = False
    End Sub

    Private Sub frmCongeWish_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

        ' Under 500 pixels one column is shown, from 500 to 999 two columns are shown, and from
        ' 1000 all three are shown. For example, a width of 800 gives columns 0 and 1 half of
        ' tlpShiftPlans' width each.
        If Me.Width < 1000 Then
            If Me.Width < 500 Then
                tlpShiftPlans.ColumnStyles(0).Width = tlpShiftPlans.Width
                tlpShiftPlans.ColumnStyles(1).Width = 0
                tlpShiftPlans.ColumnStyles(2).Width = 0
            Else
                tlpShiftPlans.ColumnStyles(0).Width = tlpShiftPlans.Width / 2
                tlpShiftPlans.ColumnStyles(1).Width = tlpShiftPlans.Width / 2
                tlpShiftPlans.ColumnStyles(2).Width = 0
            End If
        Else
            tlpShiftPlans.ColumnStyles(0).Width = tlpShiftPlans.Width / 3
            tlpShiftPlans.ColumnStyles(1).Width = tlpShiftPlans.Width / 3
            tlpShiftPlans.ColumnStyles(2).Width = tlpShiftPlans.Width / 3
        End If

    End Sub


    ''' <summary>
    ''' Hours are shown as 8-hour days, so 120 hours reads "15d". The wishes line appears only when
    ''' a limit is set (not -1). For example, a limit of 5 with 2 wishes this year shows 3.
    ''' </summary>
    Sub redoCongeLeft()

        If loginIndex <> -1 Then
            agentCongeLeft = getAgentCongeLeftHours(mysett.agents.agents(loginIndex).abbreviation, myMonth1.displayedMonth.Year)

            Dim congeleft As String = "Congé " & myMonth1.displayedMonth.Year & " left: " & (agentCongeLeft / 8).ToString("0") & "d"
            If mysett.congeWishLimiter.max_agentwishes_per_year > -1 Then
                agentWishesLeft = mysett.congeWishLimiter.max_agentwishes_per_year - myCongeList.wishes.getAgentWishesForYear(mysett.agents.agents(loginIndex).abbreviation, myMonth1.displayedMonth, False).Count
                congeleft &= vbCrLf & "Wishes " & myMonth1.displayedMonth.Year & " left: " & agentWishesLeft
            End If

            lblCongeCount.Text = congeleft
        End If


        ' With no login the label is hidden, and its old text is left unchanged.
        lblCongeCount.Visible = loginIndex <> -1
    End Sub

    Private Sub frmCongeWish_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        redoCongeLeft()
    End Sub
End Class
