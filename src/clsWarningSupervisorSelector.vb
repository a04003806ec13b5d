Partial Public Class clsWarningSupervisorSelector
    ''' <summary>
    ''' The dialog window is built entirely in code. The public constructor shows it modally, so
    ''' every field is filled before the user can interact.
    ''' </summary>
    Private WithEvents MyForm As Form
    Private lblTitle As Label
    Private lblDoubleclick As Label
    Private lbSupervisors As ListBox
    Private flpButtons As FlowLayoutPanel
    Private flpButtonsBottom As FlowLayoutPanel
    ''' <summary>
    ''' Holds one button per entry in warningsupervisors, at the same index. Each button's Text is
    ''' the abbreviation that the click handler adds.
    ''' </summary>
    Private btn_supervisor() As Button
    Private btn_OK As Button
    Private btn_Cancel As Button
    Private tlpMain As TableLayoutPanel

    ''' <summary>
    ''' Only the OK handler sets this to True. The FormClosing handler reads it, so closing with the
    ''' title-bar X counts as a cancel, just like the Cancel button.
    ''' </summary>
    Private userClicked_OK As Boolean
    Private borderSize As System.Drawing.Size

    Private in_agents As clsAgentList
    Private in_Position As System.Drawing.Point
    Private in_currentDay As clsShiftPlanDay
    ''' <summary>
    ''' Holds the abbreviations of agents who may act as warning supervisor on in_currentDay. It
    ''' sets how many supervisor buttons are created.
    ''' </summary>
    Private warningsupervisors As List(Of String)


    ''' <summary>
    ''' The edited, ordered list the caller reads after the constructor returns. Index 0 is shown as
    ''' Supervisor and index 1 as Backup. It keeps the user's edits even after Cancel, so the caller
    ''' must check entryWasCancelled first.
    ''' </summary>
    Public Property out_WarningSupervisors As List(Of String)
    Public Property entryWasCancelled As Boolean

    ''' <summary>
    ''' Creates the form and the empty candidate list that the public constructor's steps then fill.
    ''' </summary>
    Private Sub New()
        MyForm = New Form
        warningsupervisors = New List(Of String)
    End Sub

    ''' <summary>
    ''' The whole dialog runs inside this constructor, and the order matters. The candidate list
    ''' must exist before the buttons are sized from it. The list box must exist before
    ''' loadExistingWarningSupervisorList fills it. ShowDialog comes last and blocks, so the out_
    ''' properties are final when New returns.
    ''' </summary>
    Public Sub New(ByRef agentList As clsAgentList, ByRef currentDay As clsShiftPlanDay, ByVal position As System.Drawing.Point)
        Me.New()

        in_agents = agentList
        in_currentDay = currentDay
        in_Position = position

        createWarningSupervisorList()
        createFormContents()
        loadExistingWarningSupervisorList()
        showForm()

    End Sub

    Private Sub showForm()
        MyForm.ShowDialog()
    End Sub

    Private Sub createWarningSupervisorList()
        ' Clearing first means a repeated call cannot add duplicate buttons.
        warningsupervisors.Clear()
        For a = 0 To in_agents.agents.Count - 1
            If in_agents.agents(a).workPeriods.isWarningSupervisor(in_currentDay.validity) Then
                warningsupervisors.Add(in_agents.agents(a).abbreviation)
            End If
        Next a
    End Sub

    Private Sub loadExistingWarningSupervisorList()
        ' A copy, so that Cancel leaves the day's list as it was.
        out_WarningSupervisors = New List(Of String)(in_currentDay.warningsupervisors.warningSupervisor)
        ' Entries from the day's list are displayed even when they are not among the current
        ' candidates, because the display looks each one up in the full agent list.
        redoWarningSupervisorList()
    End Sub

    Private Sub createFormContents()

        lblTitle = New Label
        With Me.lblTitle
            .Dock = DockStyle.Fill
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New Font("Tahoma", 12, FontStyle.Bold)
            .Text = "Warning Supervisors"
            .Name = "lblTitle"
        End With

        lblDoubleclick = New Label
        With lblDoubleclick
            .Dock = DockStyle.Fill
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New Font("Tahoma", 8)
            .Text = "(doubleclick to delete)"
            .Name = "lblDoubleclick"
        End With

        lbSupervisors = New ListBox
        With lbSupervisors
            .Dock = DockStyle.Fill
            ' With IntegralHeight off, the list box can fill its table row exactly instead of
            ' snapping to whole item heights.
            .IntegralHeight = False
            .Name = "lbSupervisors"
            .Font = New Font("Tahoma", 10)
            .Items.Clear()
        End With

        AddHandler lbSupervisors.DoubleClick, AddressOf handler_lbSupervisors

        ' An empty candidate list gives bounds 0 To -1, a zero-length array. The loop here and the
        ' one that adds the buttons to the panel then do nothing.
        ReDim btn_supervisor(0 To warningsupervisors.Count - 1)
        For a = 0 To warningsupervisors.Count - 1
            btn_supervisor(a) = New System.Windows.Forms.Button
            With btn_supervisor(a)
                .Size = New System.Drawing.Size(48, 36)
                .Text = warningsupervisors.Item(a)
                .Font = New System.Drawing.Font("tahoma", 10)
                .Name = "btn_Super_" & a.ToString("0")
            End With
            ' All supervisor buttons share one handler, which tells them apart by the sender's
            ' Text.
            AddHandler btn_supervisor(a).Click, AddressOf handler_btnsupervisorButton
        Next a

        flpButtons = New FlowLayoutPanel
        With flpButtons
            .SuspendLayout()
            .Dock = DockStyle.Fill
            For b = 0 To btn_supervisor.GetUpperBound(0)
                .Controls.Add(btn_supervisor(b))
            Next
            .ResumeLayout()
        End With

        btn_OK = New Button
        With btn_OK
            .Size = New Size(96, 36)
            .Text = "OK"
            .Font = New System.Drawing.Font("tahoma", 12, System.Drawing.FontStyle.Bold)
            .Name = "btn_OK"
        End With
        AddHandler btn_OK.Click, AddressOf handler_btn_Ok_Click

        btn_Cancel = New Button
        With btn_Cancel
            .Size = New Size(96, 36)
            .Text = "Cancel"
            .Font = New System.Drawing.Font("tahoma", 12, System.Drawing.FontStyle.Bold)
            .Name = "btn_Cancel"
        End With
        AddHandler btn_Cancel.Click, AddressOf handler_btn_Cancel_Click

        flpButtonsBottom = New FlowLayoutPanel
        With flpButtonsBottom
            .SuspendLayout()
            .Dock = DockStyle.Fill
            .Controls.Add(btn_OK)
            .Controls.Add(btn_Cancel)
            .ResumeLayout()
        End With

        tlpMain = New TableLayoutPanel
        With tlpMain
            .SuspendLayout()
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Name = "tlpMain"
            .ColumnCount = 1
            .ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            .Margin = New Padding(0)
            .Name = "tlpMain"
            .RowCount = 4
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
            ' This is the only percentage row, so the list box takes all height left after the
            ' fixed 24, 16, 48 and 48 pixel rows.
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))

            .Size = New System.Drawing.Size(400, 180)
            .Controls.Add(lblTitle, 0, 0)
            .Controls.Add(lblDoubleclick, 0, 1)
            .Controls.Add(lbSupervisors, 0, 2)
            .Controls.Add(flpButtons, 0, 3)
            .Controls.Add(flpButtonsBottom, 0, 4)
            .ResumeLayout()

        End With


        With MyForm
            .Controls.Add(tlpMain)
            .FormBorderStyle = FormBorderStyle.FixedSingle
            ' The form's height is taken from the 180 pixels set on tlpMain. Setting MaximumSize
            ' and MinimumSize to the same value below fixes the form at 400 by 180.
            .Size = New Size(400, tlpMain.Height)


            ' Manual start position is required, or Windows would ignore the Top and Left taken
            ' from in_Position.
            .StartPosition = FormStartPosition.Manual
            .Top = in_Position.Y
            .Left = in_Position.X

            .MaximumSize = .Size
            .MinimumSize = .Size


        End With
        ' FormClosing fires for every way of closing, so the cancel flag is set in one place.
        AddHandler MyForm.FormClosing, AddressOf handler_myform


    End Sub

    Private Sub handler_btn_Ok_Click(sender As Object, e As EventArgs)
        userClicked_OK = True
        MyForm.Close()
    End Sub

    Private Sub handler_btn_Cancel_Click(sender As Object, e As EventArgs)
        userClicked_OK = False
        MyForm.Close()
    End Sub

    ''' <summary>
    ''' The list box index matches the index in out_WarningSupervisors, because
    ''' redoWarningSupervisorList rebuilds the box in list order. Deleting index 0 from [A, B, C]
    ''' leaves [B, C], so B becomes Supervisor and C becomes Backup.
    ''' </summary>
    Private Sub handler_lbSupervisors(sender As Object, e As EventArgs)
        'remove the selected warning supervisor
        Select Case lbSupervisors.SelectedIndex
            Case Is > -1
                out_WarningSupervisors.RemoveAt(lbSupervisors.SelectedIndex)
                redoWarningSupervisorList()

        End Select
    End Sub

    ''' <summary>
    ''' New abbreviations are appended at the end. On an empty list the first click makes that agent
    ''' Supervisor and the second makes another Backup. Clicking one already listed changes nothing.
    ''' </summary>
    Private Sub handler_btnsupervisorButton(sender As Object, e As EventArgs)
        'add the clicked supervisor to the current day, unless already listed
        Dim abbreviation As String
        Dim cancel As Boolean = False
        Dim a As Int32

        abbreviation = DirectCast(sender, System.Windows.Forms.Button).Text
        For a = 0 To out_WarningSupervisors.Count - 1
            If out_WarningSupervisors(a) = abbreviation Then
                cancel = True
            End If
        Next

        If cancel = False Then
            out_WarningSupervisors.Add(abbreviation)
            redoWarningSupervisorList()
        End If

    End Sub

    Private Sub handler_myform(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        If userClicked_OK = False Then
            entryWasCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list box from out_WarningSupervisors after each change. The label depends
    ''' only on position: 0 is Supervisor, 1 is Backup and anything later is other. Names come from
    ''' the agent found by abbreviation.
    ''' </summary>
    Private Sub redoWarningSupervisorList()
        Dim agentindex As Integer
        Dim agentline As String

        lbSupervisors.Items.Clear()
        For a = 0 To out_WarningSupervisors.Count - 1
            agentindex = modFunctions.getAgentIndex(in_agents, out_WarningSupervisors(a))
            agentline = in_agents.agents(agentindex).name & " " & in_agents.agents(agentindex).foreName
            Select Case a
                Case 0
                    lbSupervisors.Items.Add("Supervisor: " & agentline)
                Case 1
                    lbSupervisors.Items.Add("Backup: " & agentline)
                Case Else
                    lbSupervisors.Items.Add("other: " & agentline)

            End Select
        Next a
    End Sub

End Class
