' Builds and shows, from inside its public constructor, a modal dialog for choosing an agent's
' shift or shifts on one date, so `New` returns only after the dialog has closed.
' `createFormContents` builds one panel of shift buttons per office type the agent may use on that
' date. The office, shift-type and button indices are packed into each button's `Name`, and the
' click handlers decode them from there. A click in single mode, OK in multi mode, or "Remove
' shift" fills `outAgentShifts` and closes the form. Cancel sets `cancelled` instead. The caller
' reads both properties after construction.
Partial Public Class clsShiftSelector

#Region "Controls on Form"
    Private WithEvents MyForm As Form
    Private flpMain, flpComments As FlowLayoutPanel
    Private flpOfficeType() As FlowLayoutPanel
    Private flpButtons As FlowLayoutPanel
    Private cbMulti, cbWish, cbMal, cbTrainee, cbStandby, cbTeleTravail, cbBureau, cbAttention As CheckBox
    Private lblCommentTitle, lblCommentName As Label
    Private btnCommentSelect, btnCommentRemove As Button
    Private btnShowAllOffices As Button
    Private lblWishInfo As Label
    Private flpMultiShift, flpCheckBoxes As FlowLayoutPanel
    Private lblOfficeType() As Label
    Private lblTitle As Label
    Private btnOK, btnNoShift, btnCancel As Button
    ''' <summary>
    ''' Every shift button created, in creation order. A button's position here is the two-digit
    ''' index written at the end of its `Name`.
    ''' </summary>
    Private shiftButtons As List(Of Button)
    ''' <summary>
    ''' Parallel to `shiftButtons`: entry i is whether button i is currently selected. Multi mode
    ''' toggles it, and the OK button reads it.
    ''' </summary>
    Private shiftActive As List(Of Boolean)
#End Region

#Region "Member Variables"
    ''' <summary>
    ''' Comment handed to the comment selector as the current choice. It may hold `noCommentString`
    ''' or "" when there is no comment; the output shifts take their comment from `lblCommentName`
    ''' instead.
    ''' </summary>
    Private comment As String
    Private officetypeList As clsOfficeTypeList
    Private shifttypeList As clsShiftTypeList
    Private inDate As Date
    Private dateIsFreeDay As Boolean
    ''' <summary>
    ''' `officeShowCount` is the number of office panels currently visible and feeds the form-height
    ''' formula. `maxOfficeShowCount` is not used in the shown code.
    ''' </summary>
    Private officeShowCount, maxOfficeShowCount As Integer
    Private startupPosition As Point
    Private currentagent As clsAgent
    ''' <summary>
    ''' Difference between the outer and client size of a fresh form, added to the computed height
    ''' so the client area fits its contents.
    ''' </summary>
    Private borderSize As Size
    Private agentShifts As List(Of clsAgentShift)   'shifts that should be activated
    Private multiMode As Boolean
    Private _cancelled As Boolean
    Private _outAgentShifts As List(Of clsAgentShift)
    Private noCommentString As String
    Private displayAllShifts As Boolean
    Private officesHidden As Boolean
    ''' <summary>
    ''' One flag per office panel actually added to `flpMain`, in the same order. True means the
    ''' panel stays visible while offices are collapsed; False means it appears only after "show
    ''' all".
    ''' </summary>
    Private officeShownOnResticted As List(Of Boolean)
    ''' <summary>
    ''' Number of controls placed in `flpMain` before the first office panel, so flag i maps to
    ''' `flpMain.Controls(i + beforeShiftsControlCount)`.
    ''' </summary>
    Private beforeShiftsControlCount As Integer
    ''' <summary>
    ''' Index of the agent's wish for this date in `myCongeList`, or -1 when there is none. It
    ''' decides the red marking of shift buttons and whether the wish info label is visible.
    ''' </summary>
    Private wishIndex As Integer
    Private formWidth As Integer

#End Region

#Region "Public Properties"
    Public Property cancelled() As Boolean
        Get
            Return _cancelled
        End Get
        Set(ByVal value As Boolean)
            _cancelled = value
        End Set
    End Property

    Public Property outAgentShifts() As List(Of clsAgentShift)
        Get
            Return _outAgentShifts
        End Get
        Set(ByVal value As List(Of clsAgentShift))
            _outAgentShifts = value
        End Set
    End Property

#End Region

#Region "Initialization"
    ''' <summary>
    ''' Sets up the shared form state: empty button lists, a fixed width of 520, and the border size
    ''' measured before any contents change the form.
    ''' </summary>
    Private Sub New()
        MyForm = New Form
        shiftButtons = New List(Of Button)
        shiftActive = New List(Of Boolean)
        formWidth = 520
        borderSize = MyForm.Size - MyForm.ClientSize
        noCommentString = "- no comment -"
        AddHandler MyForm.Resize, AddressOf handler_MyForm_Resize
    End Sub

    ''' <summary>
    ''' Public entry point. Because `showForm` runs last and calls `ShowDialog`, this constructor
    ''' blocks until the dialog closes. On return, `cancelled` and `outAgentShifts` hold the result.
    ''' </summary>
    Public Sub New(ByVal newOfficetypelist As clsOfficeTypeList, _
                   ByVal newshiftTypeList As clsShiftTypeList, _
                   ByVal agent As clsAgent, _
                   ByVal newindate As Date, _
                   ByVal isFreeDay As Boolean, _
                   ByVal in_agentshifts As List(Of clsAgentShift), _
                   ByVal position As Point, _
                   ByVal in_displayAllShifts As Boolean)

        Me.New()

        officetypeList = newOfficetypelist
        shifttypeList = newshiftTypeList
        currentagent = agent
        inDate = newindate
        dateIsFreeDay = isFreeDay
        agentShifts = in_agentshifts
        displayAllShifts = in_displayAllShifts
        ' Looked up before `createFormContents` because the wish label's visibility and the red
        ' button colouring both read `wishIndex`.
        wishIndex = myCongeList.getAgentWishIndex(agent.abbreviation, inDate)


        startupPosition = position

        'create arrays for list of officeTypes
        ReDim flpOfficeType(officetypeList.officetype.Count - 1)
        ' Sized to the full office-type list, so index `officeNumber` lines up with the list even
        ' for offices that never get a panel.
        ReDim lblOfficeType(officetypeList.officetype.Count - 1)

        createFormContents()

        ' Restores the existing state of the day. Two or more shifts switch on multi mode; exactly
        ' one copies its flags into the checkboxes.
        If Not IsNothing(agentShifts) AndAlso agentShifts.Count > 0 Then
            If agentShifts.Count > 1 Then
                'more than one shift for this agent on this day --> multi-mode
                cbMulti.Checked = True
                ' `cbMulti` is already checked by `createFormContents` before its handler is
                ' attached, so the line above raises no event. Multi mode is actually switched on
                ' here.
                setMultiMode(True)
            Else
                'only one shift --> activate additional flags if given
                cbTrainee.Checked = agent.isAgentTrainee(inDate)
                cbStandby.Checked = agentShifts(0).isStandby
                cbTeleTravail.Checked = agentShifts(0).isTeleTravail
                cbBureau.Checked = agentShifts(0).isBureau
                cbAttention.Checked = agentShifts(0).isAttention
                cbWish.Checked = agentShifts(0).isWish
                cbMal.Checked = agentShifts(0).isMal
            End If

            comment = agentShifts(0).comment
            ' `IIf` shows the placeholder text when the stored comment is empty, while `comment`
            ' itself keeps the empty string.
            lblCommentName.Text = IIf(agentShifts(0).comment = "", _
                                      noCommentString, _
                                      agentShifts(0).comment)

        Else
            lblCommentName.Text = noCommentString
            comment = noCommentString
            ' With no existing shift, only the trainee box can start checked; Wish and Mal keep
            ' their default unchecked state.
            cbTrainee.Checked = agent.isAgentTrainee(inDate)
            cbStandby.Checked = False
            cbTeleTravail.Checked = False
            cbBureau.Checked = False
            cbAttention.Checked = False
        End If


        showForm()
    End Sub

#End Region

#Region "Display"
    Private Sub showForm()
        MyForm.ShowDialog()
    End Sub


    Private Sub createFormContents()

        lblTitle = New Label
        With lblTitle
            .Size = New Size(formWidth - 22, 24)
            .Font = New Font("Tahoma", 12, FontStyle.Bold)
            .Text = currentagent.name & " " & _
                currentagent.foreName
            .TextAlign = ContentAlignment.MiddleCenter
        End With

        cbMulti = New CheckBox
        With cbMulti
            .Text = "Multi"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
            ' Multi mode can only be switched by shift plan managers or master users.
            .Enabled = isShiftplanManager() Or isMasterUser
        End With

        cbWish = New CheckBox
        With cbWish
            .Text = "Wish"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        cbMal = New CheckBox
        With cbMal
            .Text = "Mal"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        cbTrainee = New CheckBox
        With cbTrainee
            .Text = "Stage"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        cbStandby = New CheckBox
        With cbStandby
            .Text = "Standby"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        cbTeleTravail = New CheckBox
        With cbTeleTravail
            .Text = "TT"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        cbBureau = New CheckBox
        With cbBureau
            .Text = "B"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        cbAttention = New CheckBox
        With cbAttention
            .Text = "!!!"
            .AutoSize = True
            .Font = New Font("Tahoma", 11)
        End With

        flpMultiShift = New FlowLayoutPanel
        With flpMultiShift
            ' All full-width panels use `formWidth - 22` so they fit inside the form's client
            ' width next to the borders.
            .Size = New Size(formWidth - 22, 32)
            .BackColor = Color.FromArgb(255, 255, 200)
            .Controls.Add(cbMulti)
        End With

        flpCheckBoxes = New FlowLayoutPanel
        With flpCheckBoxes
            .Size = New Size(formWidth - 22, 32)
            .BackColor = Color.FromArgb(255, 255, 200)
            .Controls.Add(cbWish)
            .Controls.Add(cbMal)
            .Controls.Add(cbTrainee)
            .Controls.Add(cbStandby)
            .Controls.Add(cbTeleTravail)
            .Controls.Add(cbBureau)
            .Controls.Add(cbAttention)
        End With

        'create labels and panel for office types
        For i = 0 To flpOfficeType.GetUpperBound(0)
            'create label for office type
            lblOfficeType(i) = New Label()
            With lblOfficeType(i)
                .Text = officetypeList.officetype(i).name
                .Size = New Size(formWidth - 40, 20)
                .Font = New Font("Tahoma", 10, FontStyle.Bold)
                .Name = "lblOfficeType_" & i.ToString("0")
            End With

            'create panel for office type
            flpOfficeType(i) = New FlowLayoutPanel()
            With flpOfficeType(i)
                .Size = New Size(formWidth - 22, 60)
                .BackColor = Color.FromArgb(255, 255, 200)
                .Name = "flpOfficeType_" & i.ToString("0")
                .Controls.Add(lblOfficeType(i))
            End With
        Next

        'ok button
        btnOK = New Button
        With btnOK
            .Text = "OK"
            .Font = New Font("Tahoma", 12)
            .AutoSize = True
            ' OK matters only in multi mode; `setMultiMode` shows or hides it.
            .Visible = False
            'hidden initially, sets visible after activation of one or more buttons
        End With

        btnNoShift = New Button
        With btnNoShift
            .Text = "Remove shift"
            .Font = New Font("Tahoma", 12)
            .AutoSize = True

        End With

        btnCancel = New Button
        With btnCancel
            .Text = "Cancel"
            .Font = btnNoShift.Font
            .AutoSize = True
        End With

        flpButtons = New FlowLayoutPanel
        With flpButtons
            .Size = New Size(formWidth - 22, 36)
            .Controls.Add(btnOK)
            .Controls.Add(btnNoShift)
            .Controls.Add(btnCancel)
        End With

        'create stuff for shift comment
        lblCommentTitle = New Label
        With lblCommentTitle
            .Size = New Size(formWidth - 22, 22)
            .Font = New Font("Tahoma", 10)
            .Text = "Shift comment (optional)"
            .TextAlign = ContentAlignment.BottomLeft
        End With

        lblCommentName = New Label
        With lblCommentName
            .Size = New Size(160, 22)
            .Font = New Font("Tahoma", 12)
            .Margin = New Padding(3, 7, 3, 7)
            .BackColor = Color.White
            .BorderStyle = BorderStyle.Fixed3D
            .TextAlign = ContentAlignment.BottomLeft
        End With

        btnCommentSelect = New Button
        With btnCommentSelect
            .Text = "Change..."
            .Font = New Font("Tahoma", 10)
            .Size = New Size(80, 32)
            .BackColor = Color.LightGray
        End With

        btnCommentRemove = New Button
        With btnCommentRemove
            .Text = "No comment"
            .Font = New Font("Tahoma", 10)
            .Size = New Size(100, 32)
            .BackColor = Color.LightGray
        End With

        flpComments = New FlowLayoutPanel
        With flpComments
            .Size = New Size(formWidth - 22, 60)
            .BackColor = Color.FromArgb(200, 255, 200)
            .Name = "flpComment"
            .Controls.Add(lblCommentTitle)
            .Controls.Add(btnCommentSelect)
            .Controls.Add(lblCommentName)
            .Controls.Add(btnCommentRemove)
        End With

        btnShowAllOffices = New Button
        With btnShowAllOffices
            .Text = "show all"
            .Font = New Font("Tahoma", 10)
            .Size = New Size(80, 32)
            .BackColor = Color.LightYellow
        End With

        lblWishInfo = New Label
        With lblWishInfo
            .AutoSize = False
            .Margin = New Padding(3, 3, 3, 3)
            .Text = "Unable shifts are in red"
            .ForeColor = Color.Red
            .BackColor = Color.Pink
            .Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Size = New Size(260, 32)
            .TextAlign = ContentAlignment.MiddleCenter
            .BorderStyle = BorderStyle.FixedSingle
            ' The red-marking hint appears only when a wish exists for this agent and date.
            .Visible = Not (wishIndex = -1)
        End With

        officeShownOnResticted = New List(Of Boolean)

        'add office type panels to main panel
        flpMain = New FlowLayoutPanel
        With flpMain
            .SuspendLayout()
            .Dock = DockStyle.Fill
            .Name = "flpMain"

            .Controls.Add(lblTitle)
            .Controls.Add(flpComments)
            .Controls.Add(flpMultiShift)
            .Controls.Add(flpCheckBoxes)
            .Controls.Add(btnShowAllOffices)
            .Controls.Add(lblWishInfo)

            ' Counts the six fixed controls added above: title, comments, multi panel, checkbox
            ' panel, "show all" button and wish label. Office panels start at this index.
            beforeShiftsControlCount = .Controls.Count

            For officeNumber = 0 To officetypeList.officetype.Count - 1

                Dim hasContent As Boolean = False
                Dim ok As Boolean = True

                ' The "Fre" office type never gets a panel. It is the value written by "Remove
                ' shift".
                If officetypeList.officetype(officeNumber).abbreviation = "Fre" Then
                    ok = False
                End If

                ' The "Con" office type is offered only to leave managers, agents for whom
                ' `isDinClockAgent` holds on this date, and master users.
                If officetypeList.officetype(officeNumber).abbreviation = "Con" And Not (isCongeManager() Or
                                                                                         isDinClockAgent(inDate) Or
                                                                                         isMasterUser) Then
                    ok = False
                End If

                If ok Then
                    ' A restricted office is offered only where the agent's work periods place
                    ' them in that office on the date, and its flag is True so it stays visible
                    ' when collapsed.
                    If officetypeList.officetype(officeNumber).isRestricted Then
                        If currentagent.workPeriods.isWorkingInOffice(inDate, officetypeList.officetype(officeNumber).abbreviation) Then
                            officeShownOnResticted.Add(True)
                            If displayAllShifts Then hasContent = True Else hasContent = True
                        End If
                    Else
                        ' A non-restricted office gets a panel only in all-shifts mode, flagged
                        ' False so it is hidden until "show all" is pressed.
                        If displayAllShifts Then officeShownOnResticted.Add(False)
                        If displayAllShifts Then hasContent = True Else hasContent = False
                    End If

                    'create the needed shiftButtons
                    If hasContent Then
                        Dim createdShiftButtonsCount As Integer = 0
                        For sti = 0 To officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes.Count - 1
                            ' The shift type is resolved by name; -1 means the name is not in
                            ' `shifttypeList`, and no button is made.
                            Dim shiftTypeIndex As Integer = getShiftTypeIndex(shifttypeList, officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).name)
                            If shiftTypeIndex > -1 Then
                                Dim ok3 As Boolean = False
                                If Not (mysett.shifttypes.shifttype(shiftTypeIndex).isHiddenInShiftSelector) Then
                                    ' `ok3` becomes True if any listed weekday matches. On a free
                                    ' day, only an entry equal to `DayOfWeek.Sunday` counts,
                                    ' whatever the real weekday. Otherwise `Weekday` with Monday
                                    ' first gives 1 to 7, so a Wednesday yields 3 and matches an
                                    ' entry of 3.
                                    For i = 0 To officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).weekdays.Count - 1
                                        If dateIsFreeDay Then
                                            If officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).weekdays(i) = DayOfWeek.Sunday Then
                                                ok3 = True
                                            End If
                                        Else
                                            If Weekday(inDate, FirstDayOfWeek.Monday) = officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).weekdays(i) Then
                                                ok3 = True
                                            End If
                                        End If
                                    Next
                                End If


                                'add shift type buttons to panel of current office type
                                If ok3 Then
                                    createdShiftButtonsCount += 1
                                    Dim btnShiftType As New Button()
                                    With btnShiftType
                                        Dim shiftText As String = officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).displayed
                                        Dim shiftName As String = officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).name
                                        ' The button is sized to its caption measured in Tahoma
                                        ' 10, plus 10 pixels of padding, at a fixed height of 30.
                                        Dim textWidth As Integer = TextRenderer.MeasureText(shiftText, New Font("Tahoma", 10)).Width
                                        .Size = New Size(textWidth + 10, 30)
                                        .Text = shiftText
                                        ' Name layout is "shiftType_" (10 chars), office index,
                                        ' "_", shift-type index, "_", button index, each at least
                                        ' two digits. For "shiftType_03_12_05", `Mid` at 11 gives
                                        ' "03", at 14 gives "12" and at 17 gives "05". An index of
                                        ' 100 or more would widen its field and shift the fixed
                                        ' offsets.
                                        .Name = "shiftType_" & officeNumber.ToString("00") & "_" & getShiftTypeIndex(shifttypeList, officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).name).ToString("00") & "_" & shiftButtons.Count.ToString("00")

                                        Dim active As Boolean = False
                                        ' A button starts selected when some existing shift
                                        ' matches both this office's abbreviation and this shift
                                        ' type's name.
                                        If agentShifts.Count = 0 Then
                                            active = False
                                        Else
                                            For i = 0 To agentShifts.Count - 1
                                                If agentShifts(i).officetype = officetypeList.officetype(officeNumber).abbreviation And _
                                                    agentShifts(i).shifttype = officetypeList.officetype(officeNumber).possibleShiftTypes.possibleShiftTypes(sti).name Then
                                                    active = True
                                                End If
                                            Next
                                        End If

                                        If active Then
                                            .BackColor = Color.Blue
                                            .ForeColor = Color.LightBlue

                                            'add current shift to shiftActive-list
                                            shiftActive.Add(True)

                                            'since some active shift is in the office, show it
                                            officeShownOnResticted(officeShownOnResticted.Count - 1) = True
                                        Else
                                            .BackColor = Color.LightGray
                                            .ForeColor = Color.Black

                                            'add current shift to shiftActive-list
                                            shiftActive.Add(False)
                                        End If

                                        ' With a wish present, red text marks shifts listed in the
                                        ' wish's `pasdelist` or shifts whose type cannot fit the
                                        ' wish's available hours. Red replaces the light-blue text
                                        ' of a selected button.
                                        If wishIndex <> -1 Then
                                            If myCongeList.wishes.wish(wishIndex).pasdelist.Contains(shiftName) Then
                                                .ForeColor = Color.Red
                                            Else
                                                Dim headerIndex As Integer = mysett.shifttypes.getShiftTypeIndex(shiftName)
                                                If headerIndex <> -1 Then
                                                    If Not mysett.shifttypes.shifttype(headerIndex).isShiftPossible(myCongeList.wishes.wish(wishIndex).availHours) Then
                                                        .ForeColor = Color.Red
                                                    End If
                                                End If

                                            End If
                                        End If

                                    End With

                                    'add button to list so its eventhandler can be defined
                                    shiftButtons.Add(btnShiftType)
                                    'add current button to flp of officeType
                                    flpOfficeType(officeNumber).Controls.Add(shiftButtons(shiftButtons.Count - 1))
                                    ' Every button shares one handler, which finds its place in
                                    ' the lists through the index in its name.
                                    AddHandler shiftButtons(shiftButtons.Count - 1).Click, AddressOf shiftButtonClick

                                End If
                            End If
                        Next

                        ' Only panels with at least one button are added. Otherwise this office's
                        ' flag is dropped so the flags still line up one-to-one with the added
                        ' panels.
                        If createdShiftButtonsCount > 0 Then
                            'add current office's flp to the main flp
                            .Controls.Add(flpOfficeType(officeNumber))
                        Else
                            If officeShownOnResticted.Count > 0 Then
                                officeShownOnResticted.RemoveAt(officeShownOnResticted.Count - 1)
                            End If
                        End If
                    End If
                End If
            Next
            'add flp for buttons
            .Controls.Add(flpButtons)
            .ResumeLayout()
        End With

        'set checkbox "Multi" checked if necessary
        If agentShifts.Count > 1 Then
            ' Set before the handlers are attached further down, so no `CheckStateChanged` runs
            ' here.
            Me.cbMulti.Checked = True
        End If


        With MyForm
            .KeyPreview = False
            .Controls.Add(flpMain)
            .ControlBox = False
            .Width = formWidth
            ' Fixed parts sum to 246 (title 24, buttons 36, multi 32, checkboxes 32, "show all"
            ' 32, comments 60, and five gaps of 6), plus 66 per visible office and the border
            ' height. `officeShowCount` is still 0 here, so the first height holds no office
            ' panels.
            .Height = lblTitle.Height + officeShowCount * 66 + borderSize.Height + flpButtons.Height + 6 +
                      flpMultiShift.Height + 6 + flpCheckBoxes.Height + 6 + btnShowAllOffices.Height + 6 +
                        flpComments.Height + 6
            .Name = "frmShiftSelector"
            .Text = "Select shift for " & inDate.ToString("dd.MM.yyyy")
            .StartPosition = FormStartPosition.Manual
            ' Works with the height just set, before `hideOffices` grows the form for its visible
            ' panels.
            arrangeStartupPosition()
            .Top = startupPosition.Y
            .Left = startupPosition.X
            ' Equal minimum and maximum sizes stop the user from resizing; `changeFormHeight`
            ' moves both when the height must change.
            .MaximumSize = .Size
            .MinimumSize = .Size
        End With

        ' Collapses to the flagged panels and recomputes the height with the real count of visible
        ' offices.
        hideOffices()

        'event handlers
        AddHandler MyForm.KeyUp, AddressOf handler_MyForm_KeyUp
        AddHandler MyForm.FormClosing, AddressOf formClosing
        AddHandler cbMulti.CheckStateChanged, AddressOf cbMulti_CheckChanged
        AddHandler cbWish.CheckStateChanged, AddressOf cbWish_CheckChanged
        AddHandler cbMal.CheckStateChanged, AddressOf cbMal_CheckChanged
        AddHandler cbTrainee.CheckStateChanged, AddressOf cbTrainee_CheckChanged
        AddHandler btnShowAllOffices.Click, AddressOf btnShowAllOffices_Click
        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnNoShift.Click, AddressOf btnNoShift_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        AddHandler btnCommentSelect.Click, AddressOf btnCommentSelect_Click
        AddHandler btnCommentRemove.Click, AddressOf btnCommentRemove_Click

    End Sub

    ''' <summary>
    ''' Shows only the panels whose flag is True, counts them, and resizes the form with the same
    ''' formula as `createFormContents`. For example, two flagged offices give 246 + 132 + border
    ''' height.
    ''' </summary>
    Private Sub hideOffices()


        officeShowCount = 0
        Dim tempHeight As Integer
        For i = 0 To officeShownOnResticted.Count - 1
            If officeShownOnResticted(i) Then
                CType(flpMain.Controls(i + beforeShiftsControlCount), FlowLayoutPanel).Visible = True
                officeShowCount = officeShowCount + 1
            Else
                CType(flpMain.Controls(i + beforeShiftsControlCount), FlowLayoutPanel).Visible = False
            End If
        Next
        tempHeight = lblTitle.Height + officeShowCount * 66 + borderSize.Height + flpButtons.Height + 6 + flpMultiShift.Height + 6 + flpCheckBoxes.Height + 6 + btnShowAllOffices.Height + 6 + flpComments.Height + 6
        ' Called on the "Show All" toggle and from `createFormContents`, which leaves the form in
        ' the collapsed state.
        changeFormHeight(tempHeight)

        officesHidden = True
        btnShowAllOffices.Text = "Show All"
    End Sub

    ''' <summary>
    ''' Makes every office panel visible, so the height counts one slot per flag. Three panels give
    ''' 246 + 198 + border height.
    ''' </summary>
    Private Sub showOffices()

        officeShowCount = 0
        Dim tempHeight As Integer
        For i = 0 To officeShownOnResticted.Count - 1
            CType(flpMain.Controls(i + beforeShiftsControlCount), FlowLayoutPanel).Visible = True
            officeShowCount = officeShowCount + 1
        Next
        tempHeight = lblTitle.Height + officeShowCount * 66 + borderSize.Height + flpButtons.Height + 6 + flpMultiShift.Height + 6 + flpCheckBoxes.Height + 6 + btnShowAllOffices.Height + 6 + flpComments.Height + 6
        changeFormHeight(tempHeight)

        officesHidden = False
        btnShowAllOffices.Text = "Show Less"

    End Sub

    Private Sub changeFormHeight(ByVal newHeight As Integer)
        'Change the height of the form and keep track of the diff
        'in height that's changed. This is done to keep the top of
        'the form in the same place while expanding/collapsing the
        'height
        Dim heightDiff As Integer
        Dim currentFormHeight As Integer = MyForm.Height
        heightDiff = newHeight - currentFormHeight

        ' The size limits must move before `Height` is set, because a height outside the old
        ' minimum and maximum would be clamped to them.
        MyForm.MaximumSize = New Size(formWidth, newHeight)
        MyForm.MinimumSize = New Size(formWidth, newHeight)
        MyForm.Height = newHeight

    End Sub

    ''' <summary>
    ''' Moves the dialog's anchor so it stays on screen. The bottom edge is kept 64 pixels above the
    ''' screen bottom: with a 1080-high screen and a 400-high form, a Y of 800 becomes 616. A form
    ''' overflowing on the right is moved to the left of the anchor by its width plus 40.
    ''' </summary>
    Private Sub arrangeStartupPosition()
        Dim taskBarHeight As Integer = 64
        'check if form fits on screen
        If startupPosition.Y + MyForm.Height > My.Computer.Screen.Bounds.Height - taskBarHeight Then
            startupPosition.Y = My.Computer.Screen.Bounds.Height - taskBarHeight - MyForm.Height
        End If

        'check if form fits on screen
        If startupPosition.X + MyForm.Width > My.Computer.Screen.Bounds.Width Then
            startupPosition.X = startupPosition.X - (MyForm.Width + 40)
        End If
    End Sub

#Region "Eventhandlers"
    Private Sub cbMulti_CheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Toggles instead of reading `Checked`, so `multiMode` stays in step only while each real
        ' check change passes through here once.
        setMultiMode(Not multiMode)
    End Sub

    ''' <summary>
    ''' Multi mode disables Wish, Mal and Stage, which apply only to a single shift, and shows OK.
    ''' Standby, TT, B and !!! stay enabled.
    ''' </summary>
    Private Sub setMultiMode(ByVal enabled As Boolean)
        multiMode = enabled
        cbWish.Enabled = Not multiMode
        cbMal.Enabled = Not multiMode
        cbTrainee.Enabled = Not multiMode

        btnOK.Visible = multiMode
    End Sub

    Private Sub cbWish_CheckChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub cbMal_CheckChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub cbTrainee_CheckChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub btnShowAllOffices_Click(ByVal sender As Object, ByVal e As EventArgs)
        If officesHidden Then
            showOffices()
        Else
            hideOffices()
        End If
    End Sub

    ''' <summary>
    ''' Builds one shift per selected button, decoding office and shift-type indices from the button
    ''' name. The indices are looked up in `mysett.officetypes` and `mysett.shifttypes`.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        'save active shifts to shiftList and close form --> multi-action
        outAgentShifts = New List(Of clsAgentShift)
        For i = 0 To shiftButtons.Count - 1
            If shiftActive(i) Then
                Dim agentShift As New clsAgentShift
                With agentShift
                    .agentAbbr = currentagent.abbreviation
                    .shiftDate = inDate
                    .officetype = mysett.officetypes.officetype(CInt(Mid(shiftButtons(i).Name, 11, 2))).abbreviation
                    .shifttype = mysett.shifttypes.shifttype(CInt(Mid(shiftButtons(i).Name, 14, 2))).abbreviation
                    ' The placeholder text in the label is turned back into an empty comment.
                    .comment = IIf(lblCommentName.Text = noCommentString, "", lblCommentName.Text)
                    .specialOccurrenceLink = ""
                End With
                outAgentShifts.Add(agentShift)
            End If
        Next

        ' Checkbox flags are copied only when exactly one shift results. With two or more, the
        ' flags keep the defaults of `clsAgentShift`.
        If outAgentShifts.Count = 1 Then
            'if there's only one shift, take additional flags from checkboxes
            outAgentShifts(0).isWish = cbWish.Checked
            outAgentShifts(0).isMal = cbMal.Checked
            outAgentShifts(0).isTrainee = cbTrainee.Checked
            outAgentShifts(0).isStandby = cbStandby.Checked
            outAgentShifts(0).isTeleTravail = cbTeleTravail.Checked
            outAgentShifts(0).isBureau = cbBureau.Checked
            outAgentShifts(0).isAttention = cbAttention.Checked
        End If
        MyForm.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The only place `cancelled` is set. Closing with Escape leaves it False and leaves
        ' `outAgentShifts` unchanged.
        cancelled = True
        MyForm.Close()
    End Sub

    ''' <summary>
    ''' Removal is reported as a single shift with office "Fre" and shift "-". Its flags keep the
    ''' defaults of `clsAgentShift`.
    ''' </summary>
    Private Sub btnNoShift_Click(ByVal sender As Object, ByVal e As EventArgs)
        'remove shift
        outAgentShifts = New List(Of clsAgentShift)
        Dim agentShift As New clsAgentShift
        With agentShift
            .agentAbbr = currentagent.abbreviation
            .shiftDate = inDate
            .officetype = "Fre"
            .shifttype = "-"
            .comment = ""
        End With
        outAgentShifts.Add(agentShift)
        MyForm.Close()
    End Sub

    Private Sub shiftButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim btnIndex As Integer

        Dim btn As Button = CType(sender, Button)
        ' Reads the two-digit button index at positions 17 and 18 of the name:
        ' "shiftType_02_07_04" gives 4, which indexes `shiftActive`.
        btnIndex = CInt(Mid(btn.Name, 17, 2))

        If multiMode Then
            'activate button to change a shift --> wait for other buttons to activate, then "OK"
            shiftActive(btnIndex) = Not shiftActive(btnIndex)
            If shiftActive(btnIndex) Then
                'shift is active --> mark it
                btn.BackColor = Color.Blue
                btn.ForeColor = Color.LightBlue

            Else
                'disable mark
                btn.BackColor = Color.LightGray
                btn.ForeColor = Color.Black
            End If
        Else
            'change shift and close --> single action
            outAgentShifts = New List(Of clsAgentShift)
            Dim agentShift As New clsAgentShift
            With agentShift
                .agentAbbr = currentagent.abbreviation
                .shiftDate = inDate
                .officetype = mysett.officetypes.officetype(CInt(Mid(btn.Name, 11, 2))).abbreviation
                .shifttype = mysett.shifttypes.shifttype(CInt(Mid(btn.Name, 14, 2))).abbreviation
                .isMal = cbMal.Checked
                .isWish = cbWish.Checked
                .isTrainee = cbTrainee.Checked
                .isStandby = cbStandby.Checked
                .isTeleTravail = cbTeleTravail.Checked
                .isBureau = cbBureau.Checked
                .isAttention = cbAttention.Checked
                .comment = IIf(lblCommentName.Text = noCommentString, "", lblCommentName.Text)
                .specialOccurrenceLink = ""
            End With
            outAgentShifts.Add(agentShift)

            MyForm.Close()
        End If
    End Sub

    Private Sub btnCommentSelect_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The selector receives the plan's comment list and the current comment. Its list is
        ' written back, so changes made inside the selector reach `currentlyShownShiftPlan`.
        Dim t As New clsCommentSelector(currentlyShownShiftPlan.comments, comment)
        currentlyShownShiftPlan.comments = t.comments

        ' -1 from the selector means no comment was chosen, so the placeholder text is stored.
        If t.currentSelectedCommentIndex = -1 Then
            'nothing selected
            comment = noCommentString
        Else
            'a comment has been selected
            comment = currentlyShownShiftPlan.comments(t.currentSelectedCommentIndex).name
        End If
        lblCommentName.Text = comment

    End Sub

    ''' <summary>
    ''' Output reads only the label, and the placeholder there becomes "" when shifts are built, so
    ''' both fields end as "no comment".
    ''' </summary>
    Private Sub btnCommentRemove_Click(ByVal sender As Object, ByVal e As EventArgs)
        comment = ""
        lblCommentName.Text = noCommentString
    End Sub

    Private Sub handler_MyForm_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Escape closes without setting `cancelled` and without touching `outAgentShifts`.
        If e.KeyCode = Keys.Escape Then
            MyForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs on each resize, including the ones caused by `changeFormHeight`, and replaces the date
    ''' caption set in `createFormContents` with the current size values.
    ''' </summary>
    Private Sub handler_MyForm_Resize(ByVal sender As Object, ByVal e As EventArgs)
        MyForm.Text = "Width: " & MyForm.Width & "; Height: " & MyForm.Height & "; Size: " & MyForm.Size.Width & ", " & MyForm.Size.Height
    End Sub

    Private Sub formClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' The input shifts are left as they are; a comment reaches the caller only through
        ' outAgentShifts.
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
        MyForm.Dispose()
    End Sub

#End Region

#End Region

End Class
