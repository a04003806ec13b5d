' Draws one month of a congé planning calendar, either inside a container control or into
' off-screen bitmaps, and turns right-clicks on it into edits of congés, wishes and approval
' states. Drawing has two layers. displayMonthBackground paints days, specials, congés and wishes
' into backGroundBuffer and records in the dayCol_* tables which item sits in each day and column.
' displayMonthForeground paints the hovered row's frame and congé order numbers into
' foreGroundBuffer. MouseMove reads the tables to find the date and item under the pointer,
' MouseUp fixes them as the clicked indices, and arrangeDropDownMenu decides which menu items to
' show. Menu handlers change temp_myCongeList, flag frmCongeWish as changed and redraw all three
' month views, which rebuilds the tables, so indices taken from them hold only until the next
' background draw.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.DateInterval
Imports Microsoft.VisualBasic.FirstDayOfWeek
Imports Microsoft.VisualBasic.FirstWeekOfYear
Partial Public Class clsMonthDisplay
    ''' <summary>
    ''' Filter used when drawing congés. All shows every congé. Each other value shows only congés
    ''' whose hodApproval has the matching state and adds a matching suffix to the header.
    ''' </summary>
    Public Enum clsMonthDisplay_CongeDisplay
        conge_Display_All = 0
        conge_Display_Pending = 1
        conge_Display_Ongoing = 2
        conge_Display_Approved = 3
        conge_Display_Declined = 4
    End Enum

    Private displayedCongeType As clsMonthDisplay_CongeDisplay = clsMonthDisplay_CongeDisplay.conge_Display_All

    Private mainPanel As Panel
    Private picDisplay As PictureBox

    ''' <summary>
    ''' The right-click menu. createContents creates its items once, and arrangeDropDownMenu shows
    ''' or hides them on every right-click.
    ''' </summary>
    Private cmsImage As ContextMenuStrip
    Private mnu_User As ToolStripComboBox
    Private mnu_AgentName As ToolStripMenuItem
    Private mnu_Bar1 As New ToolStripSeparator
    Private mnu_CongeSingleDay As ToolStripMenuItem
    Private mnu_CetCongeSingleDay As ToolStripMenuItem
    Private mnu_Bar1_5 As New ToolStripSeparator
    Private mnu_CongeStart As ToolStripMenuItem
    Private mnu_CongeEnd As ToolStripMenuItem
    Private mnu_CetCongeStart As ToolStripMenuItem
    Private mnu_Bar1_7 As New ToolStripSeparator
    Private mnu_CongeStartChange As ToolStripMenuItem
    Private mnu_CongeEndChange As ToolStripMenuItem
    Private mnu_CongeKillDay As ToolStripMenuItem
    Private mnu_CongeDivide As ToolStripMenuItem
    Private mnu_CongeCancel As ToolStripMenuItem
    Private mnu_CongeDelete As ToolStripMenuItem
    Private mnu_CongeComment As ToolStripMenuItem
    Private mnu_Bar2 As New ToolStripSeparator
    Private mnu_Availabilities As New ToolStripMenuItem
    Private mnu_Wish As ToolStripMenuItem
    Private mnu_WishPasDe As ToolStripMenuItem
    Private mnu_ToolStripMenuItemOK As ToolStripMenuItem
    Private mnu_ToolStripMenuItemCancel As ToolStripMenuItem
    ''' <summary>
    ''' Holds one checkable item for each shift type flagged isPasDeWish, followed by the OK and
    ''' Cancel items in that order. The pas de drop-down holds the same items, with a separator
    ''' before OK.
    ''' </summary>
    Private mnu_WishPasDeShift As List(Of ToolStripMenuItem)
    Private mnu_WishDelete As ToolStripMenuItem
    Private mnu_WishComment As ToolStripMenuItem
    Private mnu_Bar3 As New ToolStripSeparator
    Private mnu_hod_Pending As New ToolStripMenuItem
    Private mnu_hod_Ongoing As New ToolStripMenuItem
    Private mnu_hod_Accepted As New ToolStripMenuItem
    Private mnu_hod_Declined As New ToolStripMenuItem

    ''' <summary>
    ''' Congé and wish under the right-click, fixed in MouseUp so that menu handlers act on them
    ''' even if the pointer moves; -1 means none. Both are list indices and stay valid only until
    ''' the next background draw.
    ''' </summary>
    Private clickedOnCongeIndex As Integer = -1
    Private clickedOnWishIndex As Integer = -1

    ''' <summary>
    ''' Item under the pointer, refreshed on every MouseMove from the dayCol_* tables; -1 means
    ''' none. The approval handlers and the availability handler read these indices rather than the
    ''' clicked ones.
    ''' </summary>
    Private mouseHoverCongeIndex As Integer = -1
    Private mouseHoverSOIndex As Integer = -1
    Private mouseHoverWishIndex As Integer = -1

    ''' <summary>
    ''' The background holds the whole month and is set as the picture's BackgroundImage. The
    ''' foreground holds only the hovered-row frame and numbers, is set as Image and is cleared to
    ''' transparent so the background shows through.
    ''' </summary>
    Private backGroundBuffer As Bitmap
    Private foreGroundBuffer As Bitmap

    Private availableHeight As Integer
    ''' <summary>
    ''' Height of one of 33 rows: title, header and 31 day rows, computed in recalculateHeights. It
    ''' stays 0 until that method runs, and the mouse handler exits while it is 0.
    ''' </summary>
    Private dayHeight As Integer

    Private _container As Control
    Public Property container() As Control
        Get
            Return _container
        End Get
        Set(ByVal value As Control)
            _container = value
        End Set
    End Property

    Private _displayedMonth As Date
    Public Property displayedMonth() As Date
        Get
            Return _displayedMonth
        End Get
        Set(ByVal value As Date)
            _displayedMonth = value
        End Set
    End Property

    ''' <summary>
    ''' Number of shown congés that ended before the displayed month, counted during the last
    ''' background draw.
    ''' </summary>
    Private _beforeConges As Integer = 0
    Public Property beforeConges() As Integer
        Get
            Return _beforeConges
        End Get
        Set(ByVal value As Integer)
            _beforeConges = value
        End Set
    End Property

    ''' <summary>
    ''' Number of shown congés that start after the displayed month, counted during the last
    ''' background draw.
    ''' </summary>
    Private _afterConges As Integer = 0
    Public Property afterConges() As Integer
        Get
            Return _afterConges
        End Get
        Set(ByVal value As Integer)
            _afterConges = value
        End Set
    End Property

    ''' <summary>
    ''' Number of shown congés overlapping the displayed month, counted during the last background
    ''' draw even when no free column was found for them.
    ''' </summary>
    Private _monthConges As Integer = 0
    Public Property monthConges() As Integer
        Get
            Return _monthConges
        End Get
        Set(ByVal value As Integer)
            _monthConges = value
        End Set
    End Property

    ''' <summary>
    ''' Lists drawn by this view. The constructors store the references passed in.
    ''' </summary>
    Private shownCongeWish As clsCongeWishList

    Private shownSpecialOccurrences As clsSpecialOccurrenceList

    Private shownHolidays As clsVakanzList

    ''' <summary>
    ''' Index into mysett.agents.agents of the agent whose congés get thick frames, whose wish
    ''' limits are checked and who receives new congés and wishes. -1 means none, and
    ''' arrangeDropDownMenu then returns at once.
    ''' </summary>
    Private displayedUserindex As Integer = -1

    ''' <summary>
    ''' Indexed by Month − 1, so January is index 0.
    ''' </summary>
    Private monthStr() As String = {"Janvier", "Février", "Mars", "Avril", "Mai", "Juin", "Juillet", "Août", "Septembre", "Octobre", "Novembre", "Décembre"}
    ''' <summary>
    ''' Monday comes first. Index (DayOfWeek + 6) Mod 7 maps .NET's Sunday-first numbering onto this
    ''' order.
    ''' </summary>
    Private weekDayStr() As String = {"Lun", "Mar", "Mer", "Jeu", "Ven", "Sam", "Dim"}

    ''' <summary>
    ''' Layout in pixels. space pads text and the edges. Each congé, special or wish column is
    ''' congeWidth wide with congeSpace between columns, so one column step is 29.
    ''' </summary>
    Private space As Single = 1
    Private congeSpace As Single = 2
    Private congeWidth As Single = 27
    Private weekdayFontSizeF As SizeF
    Private dateFontSizeF As SizeF
    Private congeSizeF As SizeF
    Private dateFont As Font = New Font("Tahoma", 8, FontStyle.Regular)
    Private congeNameFont As Font = New Font("Tahoma", 8, FontStyle.Regular)
    Private congeOrderFont As Font = New Font("Tahoma", 10, FontStyle.Bold)
    Private congeNameFontSizeF As SizeF
    Private dateFormat As String = "dd.MM.yyyy"
    ''' <summary>
    ''' For each day (0 to 30) and column (0 to 20), the index of the congé, special occurrence or
    ''' wish drawn there, or -1. Congés and specials share columns counted from the left. Wish
    ''' columns count from the right edge. Every background draw resets and refills all three
    ''' tables.
    ''' </summary>
    Private dayCol_CongeIndex(30, 20) As Integer
    Private dayCol_SOIndex(30, 20) As Integer
    Private dayCol_WishIndex(30, 20) As Integer
    ''' <summary>
    ''' Day row (0-based) under the pointer, or -1. old_highlightRow keeps the last row drawn, so
    ''' the foreground is redrawn only when the row changes.
    ''' </summary>
    Private highlightRow As Integer = -1
    Private old_highlightRow As Integer = highlightRow
    Private selectedDate As Date
    Private daysInMonth As Integer
    ''' <summary>
    ''' True when the pointer is on the title, the header or below the last day. A right-click then
    ''' opens no menu.
    ''' </summary>
    Private oob As Boolean = False
    ''' <summary>
    ''' Set for each hovered date. Too far comes from isCongeDateTooFar, and too early means before
    ''' earliestPossibleCongeDay. Master users are exempt from both in arrangeDropDownMenu.
    ''' </summary>
    Private selectedDateTooFar As Boolean
    Private selectedDateTooEarly As Boolean
    Private maxCongeLenght As Integer = 0
    ''' <summary>
    ''' When True, specials on a day take the first order numbers and the congé numbers follow them.
    ''' </summary>
    Private SpecialsAffectsCongeOrder As Boolean = True
    ''' <summary>
    ''' Wish limits for the displayed agent. MouseMove updates each flag only when its matching
    ''' limit is not -1. Any flag set hides the availability item unless a wish was clicked.
    ''' </summary>
    Private toomany_agentwishes_per_year As Boolean = False
    Private toomany_agentwishes_per_month As Boolean = False
    Private toomany_totalwishes_per_month As Boolean = False
    ''' <summary>
    ''' Set in arrangeDropDownMenu from dailyMaxCongeIndication. When True, the items that start a
    ''' new congé are hidden.
    ''' </summary>
    Private toomany_agentconge_granted As Boolean = False
    Private toomany_agentconge_possible As Boolean = False
    ''' <summary>
    ''' Highest order number on the highlighted day, set by displayMonthForeground.
    ''' arrangeDropDownMenu compares it with max_agentconge_possible, so it always reflects the last
    ''' highlighted row.
    ''' </summary>
    Private dailyMaxCongeIndication As Integer = -1

    ''' <summary>
    ''' Marks every cell of the three index tables empty. Both other constructors call this first.
    ''' </summary>
    Public Sub New()
        setCongeIndices()
    End Sub
    ''' <summary>
    ''' Builds an on-screen view inside newContainer, with the month set to its first day.
    ''' createContents must run before arrangeDropDownMenu and show, which use the controls it
    ''' creates. show creates the buffers that displayForUser then draws into.
    ''' </summary>
    Public Sub New(ByVal inDate As Date, ByVal newContainer As Control, _
                   ByRef congewish As clsCongeWishList, ByRef specials As clsSpecialOccurrenceList, ByVal holidays As clsVakanzList, _
                   ByVal newDisplayUserIndex As Integer, _
                   Optional ByVal newDisplayedCongeType As clsMonthDisplay_CongeDisplay = clsMonthDisplay_CongeDisplay.conge_Display_All)
        Me.New()
        container = newContainer
        displayedMonth = New Date(inDate.Year, inDate.Month, 1)
        shownCongeWish = congewish
        shownSpecialOccurrences = specials
        shownHolidays = holidays
        displayedUserindex = newDisplayUserIndex
        displayedCongeType = newDisplayedCongeType
        createContents()
        arrangeDropDownMenu()
        show()
        displayForUser(displayedUserindex, displayedCongeType)
    End Sub
    ''' <summary>
    ''' Builds an off-screen view with no container. Only the width and height of bitmapContainer
    ''' are used, to size both buffers. recalculateHeights then takes dayHeight from that height, so
    ''' a height of 660 gives rows of 20. With container Nothing, show and resizeBuffer leave these
    ''' buffers as they are.
    ''' </summary>
    Public Sub New(ByVal inDate As Date, ByVal bitmapContainer As Bitmap, _
                   ByRef congewish As clsCongeWishList, ByRef specials As clsSpecialOccurrenceList, ByVal holidays As clsVakanzList, _
                   ByVal newDisplayUserIndex As Integer, _
                   Optional ByVal newDisplayedCongeType As clsMonthDisplay_CongeDisplay = clsMonthDisplay_CongeDisplay.conge_Display_All)
        Me.New()

        container = Nothing
        backGroundBuffer = New Bitmap(bitmapContainer.Width, bitmapContainer.Height)
        foreGroundBuffer = New Bitmap(bitmapContainer.Width, bitmapContainer.Height)

        recalculateHeights()

        displayedMonth = New Date(inDate.Year, inDate.Month, 1)
        shownCongeWish = congewish
        shownSpecialOccurrences = specials
        shownHolidays = holidays
        displayedUserindex = newDisplayUserIndex
        displayedCongeType = newDisplayedCongeType
        createContents()
        arrangeDropDownMenu()
        show()
        displayForUser(displayedUserindex, displayedCongeType)
    End Sub
    ''' <summary>
    ''' Puts the panel into the container, matches the buffers to the picture size and makes both
    ''' controls visible.
    ''' </summary>
    Public Sub show()

        mainPanel.Parent = container
        resizeBuffer()
        mainPanel.Visible = True
        picDisplay.Visible = True

    End Sub
    Private Sub initializeContents()
        mainPanel = New Panel
        picDisplay = New PictureBox
        cmsImage = New ContextMenuStrip

    End Sub
    ''' <summary>
    ''' Creates the picture, the panel and every menu item, then wires the handlers. Menu icons are
    ''' taken by position from frmCongeWish.imgCongeWish.
    ''' </summary>
    Private Sub createContents()
        Dim i, j As Integer
        Dim newToolStripMenuItem As ToolStripMenuItem

        initializeContents()

        ' *** mnu (image) ***

        With picDisplay
            .Parent = container
            .Dock = DockStyle.None
            .Name = "picDisplay"
            .BackColor = Color.Orange
            .TabIndex = 0
        End With


        With mainPanel
            .Dock = DockStyle.Fill
            .Name = "pnlMain"
            .BackColor = Color.Yellow
            .Controls.Add(picDisplay)
        End With

        ' The combo lists agents' full names in agent-list order, so its SelectedIndex doubles as
        ' an agent index in the SelectedIndexChanged handler.
        mnu_User = New ToolStripComboBox
        mnu_User.AutoSize = False
        mnu_User.DropDownStyle = ComboBoxStyle.DropDownList
        For i = 0 To mysett.agents.agents.Count - 1 Step 1
            mnu_User.Items.Add(mysett.agents.agents(i).getFullName())
        Next

        mnu_AgentName = New ToolStripMenuItem("User name goes here...")

        mnu_Bar1 = New ToolStripSeparator
        mnu_Bar1_5 = New ToolStripSeparator
        mnu_Bar1_7 = New ToolStripSeparator

        mnu_CongeSingleDay = New ToolStripMenuItem("Put single day congé here", frmCongeWish.imgCongeWish.Images.Item(13))
        mnu_CetCongeSingleDay = New ToolStripMenuItem("Put single day CET congé here", frmCongeWish.imgCongeWish.Images.Item(14))
        mnu_CongeStart = New ToolStripMenuItem("Start new congé period", frmCongeWish.imgCongeWish.Images.Item(0))
        mnu_CetCongeStart = New ToolStripMenuItem("Start new CET congé period", frmCongeWish.imgCongeWish.Images.Item(12))
        mnu_CongeEnd = New ToolStripMenuItem("Set end of congé period.", frmCongeWish.imgCongeWish.Images.Item(1))
        mnu_CongeStartChange = New ToolStripMenuItem("Move conge start to here", frmCongeWish.imgCongeWish.Images.Item(2))
        mnu_CongeEndChange = New ToolStripMenuItem("Move conge end to here", frmCongeWish.imgCongeWish.Images.Item(3))
        mnu_CongeKillDay = New ToolStripMenuItem("Remove single day from congé...", frmCongeWish.imgCongeWish.Images.Item(4))
        mnu_CongeDivide = New ToolStripMenuItem("Divide congé...", frmCongeWish.imgCongeWish.Images.Item(11))
        mnu_CongeCancel = New ToolStripMenuItem("Cancel conge insertion")
        mnu_CongeDelete = New ToolStripMenuItem("Delete the entire congé...", frmCongeWish.imgCongeWish.Images.Item(5))
        mnu_CongeComment = New ToolStripMenuItem("Insert congé comment...", frmCongeWish.imgCongeWish.Images.Item(6))

        mnu_Bar2 = New ToolStripSeparator

        mnu_Availabilities = New ToolStripMenuItem("Enter availabilities for that day", frmCongeWish.imgCongeWish.Images.Item(15))
        mnu_Wish = New ToolStripMenuItem("Edit wish...")
        mnu_WishPasDe = New ToolStripMenuItem("pas de...")
        mnu_ToolStripMenuItemOK = New ToolStripMenuItem("OK")
        mnu_ToolStripMenuItemCancel = New ToolStripMenuItem("Cancel")

        mnu_WishPasDeShift = New List(Of ToolStripMenuItem)
        mnu_WishPasDeShift.Clear()

        mnu_WishDelete = New ToolStripMenuItem("Delete this wish", frmCongeWish.imgCongeWish.Images.Item(5))
        mnu_WishComment = New ToolStripMenuItem("Insert wish comment...", frmCongeWish.imgCongeWish.Images.Item(6))

        mnu_Bar3 = New ToolStripSeparator

        mnu_hod_Pending = New ToolStripMenuItem("Reset conge to pending", frmCongeWish.imgCongeWish.Images.Item(7))
        mnu_hod_Ongoing = New ToolStripMenuItem("Reset conge to ongoing", frmCongeWish.imgCongeWish.Images.Item(8))
        mnu_hod_Accepted = New ToolStripMenuItem("Approve congé", frmCongeWish.imgCongeWish.Images.Item(9))
        mnu_hod_Declined = New ToolStripMenuItem("Decline congé", frmCongeWish.imgCongeWish.Images.Item(10))

        ' Every pas de item starts ticked. arrangeDropDownMenu re-ticks the items from the clicked
        ' wish's pasdelist.
        For j = 0 To mysett.shifttypes.shifttype.Count - 1 Step 1
            If mysett.shifttypes.shifttype(j).isPasDeWish = True Then
                newToolStripMenuItem = New ToolStripMenuItem(mysett.shifttypes.shifttype(j).abbreviation)
                newToolStripMenuItem.Checked = True
                newToolStripMenuItem.CheckOnClick = True
                mnu_WishPasDeShift.Add(newToolStripMenuItem)
                mnu_WishPasDe.DropDownItems.Add(mnu_WishPasDeShift(mnu_WishPasDeShift.Count - 1))
            End If
        Next
        ' After the shift items come a separator, then OK and Cancel. OK and Cancel are also
        ' appended to mnu_WishPasDeShift, so both lists end with them.
        mnu_WishPasDe.DropDownItems.Add(New ToolStripSeparator)
        mnu_WishPasDeShift.Add(mnu_ToolStripMenuItemOK)
        mnu_WishPasDe.DropDownItems.Add(mnu_WishPasDeShift(mnu_WishPasDeShift.Count - 1))
        mnu_WishPasDeShift.Add(mnu_ToolStripMenuItemCancel)
        mnu_WishPasDe.DropDownItems.Add(mnu_WishPasDeShift(mnu_WishPasDeShift.Count - 1))

        mnu_Wish.DropDownItems.Add(mnu_WishPasDe)

        mnu_User.Width = 175

        ' This order is the order shown in the menu. The trailing-separator pass at the end of
        ' arrangeDropDownMenu depends on separators sitting between item groups.
        With cmsImage.Items
            .Clear()
            .Add(mnu_User)
            .Add(mnu_AgentName)
            .Add(mnu_Bar1)
            .Add(mnu_CongeSingleDay)
            .Add(mnu_CetCongeSingleDay)
            .Add(mnu_Bar1_5)
            .Add(mnu_CongeStart)
            .Add(mnu_CetCongeStart)
            .Add(mnu_CongeEnd)
            .Add(mnu_Bar1_7)
            .Add(mnu_CongeStartChange)
            .Add(mnu_CongeEndChange)
            .Add(mnu_CongeKillDay)
            .Add(mnu_CongeDivide)
            .Add(mnu_CongeCancel)
            .Add(mnu_CongeDelete)
            .Add(mnu_CongeComment)
            .Add(mnu_Bar2)
            .Add(mnu_Availabilities)
            .Add(mnu_Wish)
            .Add(mnu_WishDelete)
            .Add(mnu_WishComment)
            .Add(mnu_Bar3)
            .Add(mnu_hod_Pending)
            .Add(mnu_hod_Ongoing)
            .Add(mnu_hod_Accepted)
            .Add(mnu_hod_Declined)
        End With

        cmsImage.ImageList = frmCongeWish.imgCongeWish

        ' *** handlers (image) ***  
        AddHandler mainPanel.Resize, AddressOf handler_mainPanel_Resize
        AddHandler picDisplay.MouseMove, AddressOf handler_picDisplay_MouseMove
        AddHandler picDisplay.MouseLeave, AddressOf handler_picDisplay_MouseLeave
        AddHandler picDisplay.MouseUp, AddressOf handler_picDisplay_MouseUp

        AddHandler cmsImage.Opening, AddressOf handler_cmsImage_Opening

        AddHandler mnu_ToolStripMenuItemOK.Click, AddressOf handler_mnu_ToolStripMenuItemOK_Click
        AddHandler mnu_ToolStripMenuItemCancel.Click, AddressOf handler_mnu_ToolStripMenuItemCancel_Click

        AddHandler mnu_User.SelectedIndexChanged, AddressOf handler_cmsImage_mnu_User_SelectedIndexChanged

        AddHandler mnu_CongeSingleDay.Click, AddressOf handler_mnu_CongeSingleDay_Click
        AddHandler mnu_CetCongeSingleDay.Click, AddressOf handler_mnu_CetCongeSingleDay_Click
        AddHandler mnu_CongeStart.Click, AddressOf handler_mnu_CongeStart_Click
        AddHandler mnu_CetCongeStart.Click, AddressOf handler_mnu_CetCongeStart_Click
        AddHandler mnu_CongeEnd.Click, AddressOf handler_mnu_CongeEnd_Click
        AddHandler mnu_CongeStartChange.Click, AddressOf handler_mnu_CongeStartChange_Click
        AddHandler mnu_CongeEndChange.Click, AddressOf handler_mnu_CongeEndChange_Click
        AddHandler mnu_CongeKillDay.Click, AddressOf handler_mnu_CongeKillDay_Click
        AddHandler mnu_CongeCancel.Click, AddressOf handler_mnu_CongeCancel_Click
        AddHandler mnu_CongeDelete.Click, AddressOf handler_mnu_CongeDelete_Click
        AddHandler mnu_CongeDivide.Click, AddressOf handler_mnu_CongeDivide_Click
        AddHandler mnu_CongeComment.Click, AddressOf handler_mnu_CongeComment_Click
        AddHandler mnu_WishPasDe.Click, AddressOf handler_mnu_WishPasDe_Click
        ' Both clicking and opening the pas de drop-down switch off auto-close, so ticking shift
        ' items keeps the menus open until OK or Cancel is clicked.
        AddHandler mnu_WishPasDe.DropDownOpening, AddressOf handler_mnu_WishPasDe_Click
        AddHandler mnu_Availabilities.Click, AddressOf handler_mnu_Availabilities_Click
        AddHandler mnu_WishDelete.Click, AddressOf handler_mnu_WishDelete_Click
        AddHandler mnu_WishComment.Click, AddressOf handler_mnu_WishComment_Click

        AddHandler mnu_hod_Pending.Click, AddressOf handler_mnu_hod_Pending_Click
        AddHandler mnu_hod_Ongoing.Click, AddressOf handler_mnu_hod_Ongoing_Click
        AddHandler mnu_hod_Accepted.Click, AddressOf handler_mnu_hod_Accepted_Click
        AddHandler mnu_hod_Declined.Click, AddressOf handler_mnu_hod_Declined_Click

    End Sub
    ''' <summary>
    ''' Shows or hides each menu item based on the clicked and hovered indices, the
    ''' pending-insertion flag waitForCongeEnd, the day's order limit and the user's rights. It runs
    ''' on every right-click and after each action that changes the pending state.
    ''' </summary>
    Private Sub arrangeDropDownMenu()
        If displayedUserindex = -1 Then Exit Sub

        Dim rightToChange As Boolean
        Dim rightToInitialize As Boolean
        Dim isHodSpecial As Boolean
        Dim i As Integer
        Dim userindex As Integer = displayedUserindex

        Dim lastSeparatoreOrdinalIndex As Integer

        Dim selectedIsLastDay As Boolean
        Dim selectedIsFirstDay As Boolean
        Dim isSingleDayCC As Boolean

        selectedIsFirstDay = False
        selectedIsLastDay = False

        ' A limit of -1 leaves the flag at its previous value. For example, with a limit of 5, a
        ' highlighted day whose highest order number is 5 blocks new congés.
        If mysett.congeWishLimiter.max_agentconge_possible > -1 Then
            toomany_agentconge_possible = (dailyMaxCongeIndication >= mysett.congeWishLimiter.max_agentconge_possible)
        End If

        ' The clicked congé's first and last day decide which edit items make sense. Dividing or
        ' moving the start is not offered on the first day, and moving the end is not offered on
        ' the last. None of these, nor removing a day, is offered on a one-day congé.
        If clickedOnCongeIndex <> -1 Then
            With temp_myCongeList.conges.conge(clickedOnCongeIndex)
                isSingleDayCC = (.startDate = .endDate)
                selectedIsFirstDay = (selectedDate = .startDate)
                selectedIsLastDay = (selectedDate = .endDate)

            End With
        End If
        mnu_Bar1.Visible = True

        ' A new congé may be started only when no insertion is pending and nothing was clicked on.
        ' The date must also be inside the allowed window unless the user is a master user, and
        ' the day's order limit must not be reached.
        rightToInitialize = (waitForCongeEnd = False) And _
                            clickedOnCongeIndex = -1 And clickedOnWishIndex = -1 And _
                            userindex <> -1 And _
                            (isMasterUser Or (selectedDateTooFar = False And selectedDateTooEarly = False)) And _
                            toomany_agentconge_possible = False

        ' Availability entry needs no clicked congé and no wish limit reached. Virtual agents get
        ' neither this right nor the right to start congés.
        rightToChange = (userindex <> -1) And _
        clickedOnCongeIndex = -1 And _
        toomany_agentwishes_per_year = False And _
        toomany_agentwishes_per_month = False And _
        toomany_totalwishes_per_month = False

        If mysett.agents.agents(userindex).isVirtualAgent = True Then
            rightToInitialize = False
            rightToChange = False
        End If

        ' A clicked wish restores the availability right even when a wish limit is reached.
        ' Because this comes after the virtual-agent check, it also applies to virtual agents.
        If clickedOnWishIndex <> -1 Then
            rightToChange = True
        End If

        ' Used while an insertion is pending. Only the end and cancel items are offered, and for
        ' non-master users the end, which may lie before the start, is neither too far nor too early.
        isHodSpecial = (waitForCongeEnd = True And _
                       clickedOnCongeIndex = -1 And _
                       clickedOnWishIndex = -1 And _
                       userindex <> -1 And _
                       (isMasterUser Or (selectedDateTooFar = False And selectedDateTooEarly = False)))

        mnu_CongeSingleDay.Visible = rightToInitialize
        mnu_CetCongeSingleDay.Visible = rightToInitialize
        mnu_Bar1_5.Visible = rightToInitialize

        mnu_CongeStart.Visible = rightToInitialize
        mnu_CetCongeStart.Visible = rightToInitialize
        mnu_CongeEnd.Visible = isHodSpecial
        mnu_CongeCancel.Visible = isHodSpecial

        mnu_Bar1_7.Visible = (rightToInitialize Or isHodSpecial)

        mnu_WishPasDe.Visible = False

        ' Edit items for an existing congé need a clicked congé, a displayed agent and no pending
        ' insertion.
        Dim rightto_ChCoDel As Boolean = (waitForCongeEnd = False And _
                                clickedOnCongeIndex <> -1 And _
                                userindex <> -1)

        mnu_CongeDelete.Visible = rightto_ChCoDel
        mnu_CongeDivide.Visible = rightto_ChCoDel And Not isSingleDayCC And Not selectedIsFirstDay
        mnu_CongeComment.Visible = rightto_ChCoDel
        mnu_CongeStartChange.Visible = rightto_ChCoDel And Not isSingleDayCC And Not selectedIsFirstDay
        mnu_CongeEndChange.Visible = rightto_ChCoDel And Not isSingleDayCC And Not selectedIsLastDay
        mnu_CongeKillDay.Visible = rightto_ChCoDel And Not isSingleDayCC
        mnu_Bar2.Visible = rightto_ChCoDel

        ' rightToChange is reassigned below for the approval items, so these two items must be set
        ' before that.
        mnu_Availabilities.Visible = rightToChange
        mnu_Wish.Visible = False
        mnu_Bar3.Visible = rightToChange

        ' Every pas de tick is cleared first. Then each item whose text equals an entry of the
        ' clicked wish's pasdelist is ticked.
        If clickedOnWishIndex <> -1 Then

            For i = 0 To mnu_WishPasDeShift.Count - 1 Step 1
                mnu_WishPasDeShift(i).Checked = False
            Next

            For j As Integer = 0 To temp_myCongeList.wishes.wish(clickedOnWishIndex).pasdelist.Count - 1 Step 1

                For i = 0 To mnu_WishPasDeShift.Count - 1 Step 1
                    If mnu_WishPasDeShift(i).Text = temp_myCongeList.wishes.wish(clickedOnWishIndex).pasdelist(j) Then
                        mnu_WishPasDeShift(i).Checked = True
                    End If
                Next
            Next
        End If


        mnu_WishDelete.Visible = (waitForCongeEnd = False And _
                                  clickedOnWishIndex <> -1 And _
                                  userindex <> -1)
        mnu_WishComment.Visible = (waitForCongeEnd = False And _
                                   clickedOnWishIndex <> -1 And _
                                   userindex <> -1)


        ' Approval items need a master user or a displayed agent flagged isCongeManager, plus a
        ' congé under the pointer. Their handlers act on mouseHoverCongeIndex.
        rightToChange = (isMasterUser Or (mysett.agents.agents(displayedUserindex).isCongeManager)) And mouseHoverCongeIndex <> -1
        mnu_hod_Pending.Visible = rightToChange
        mnu_hod_Ongoing.Visible = rightToChange
        mnu_hod_Accepted.Visible = rightToChange
        mnu_hod_Declined.Visible = rightToChange

        ' Hides a separator that would otherwise end the menu. Walking down the menu, a visible
        ' separator is remembered and any later visible item forgets it, so only a separator with
        ' nothing visible after it remains. For example, with the approval items hidden, mnu_Bar3
        ' is hidden. Available reports the Visible value set above even while the menu is closed.
        lastSeparatoreOrdinalIndex = -1
        For i = 0 To cmsImage.Items.Count - 1 Step 1
            If TypeOf (cmsImage.Items(i)) Is ToolStripSeparator And cmsImage.Items(i).Available = True Then
                lastSeparatoreOrdinalIndex = i
            ElseIf cmsImage.Items(i).Available = True Then
                lastSeparatoreOrdinalIndex = -1
            End If
        Next
        If lastSeparatoreOrdinalIndex <> -1 Then
            cmsImage.Items(lastSeparatoreOrdinalIndex).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Disposes the picture, the panel and the menu created in createContents.
    ''' </summary>
    Public Sub kill()
        killContents()
    End Sub
    Private Sub killContents()
        picDisplay.Dispose()
        mainPanel.Dispose()
        cmsImage.Dispose()

    End Sub
    ''' <summary>
    ''' -1 marks an empty cell. getCongeSOColIndex and getWishColIndex treat any other value as
    ''' taken.
    ''' </summary>
    Private Sub setCongeIndices()
        Dim row, viewcol As Integer

        For viewcol = 0 To 30 Step 1
            For row = 0 To 20 Step 1
                dayCol_CongeIndex(viewcol, row) = -1
                dayCol_SOIndex(viewcol, row) = -1
                dayCol_WishIndex(viewcol, row) = -1

            Next
        Next

    End Sub
    ''' <summary>
    ''' Adds months to the stored date. Starting from a first of month the day stays 1, so an offset
    ''' of -1 from 1 March gives 1 February.
    ''' </summary>
    Public Sub monthAdd(ByVal offset As Integer)
        displayedMonth = DateAdd(DateInterval.Month, offset, displayedMonth)
        reDrawMonthBackgroundImage()

    End Sub
    ''' <summary>
    ''' Stores the date as given. Drawing and MouseMove both use only its year and month.
    ''' </summary>
    Public Sub changeMonth(ByVal newMonth As Date)
        displayedMonth = newMonth
        reDrawMonthBackgroundImage()
    End Sub
    Public Sub displayCongeType(ByVal newDisplayedCongeType As clsMonthDisplay_CongeDisplay)
        displayedCongeType = newDisplayedCongeType
        reDrawMonthBackgroundImage()
    End Sub
    ''' <summary>
    ''' Switches the agent and filter and redraws. The filter falls back to All when it is omitted.
    ''' </summary>
    Public Sub displayForUser(ByVal newDisplayUserIndex As Integer, _
                              Optional ByVal newDisplayedCongeType As clsMonthDisplay_CongeDisplay = clsMonthDisplay_CongeDisplay.conge_Display_All)
        displayedUserindex = newDisplayUserIndex

        displayedCongeType = newDisplayedCongeType
        reDrawMonthBackgroundImage()

    End Sub
    ''' <summary>
    ''' Draws the whole month: row 0 the month title, row 1 the header, rows 2 to 32 the days with
    ''' the weekday, the date and the congé area. Specials shown in the congé plan take the left
    ''' columns first, one column per agent, then the congés passing the filter follow in list
    ''' order, one column each. Wishes sit at the right end of their day, column 0 rightmost.
    ''' Congés before and after the month are only counted.
    ''' </summary>
    Private Sub displayMonthBackground(ByRef g As Graphics)
        ' Day d (0-based) is drawn in row d + 2, below the title and header rows.
        Const rowoffset As Integer = 2
        Dim monthStart As Date = New Date(displayedMonth.Year, displayedMonth.Month, 1)
        Dim monthEnd As Date
        Dim dayDate As Date
        Dim startDay, endDay, colIndex, amount As Integer
        Dim congeStartX, x, y As Single
        Dim foreColor, backColor, lineColor As Color
        Dim tempsf As SizeF
        Dim cellRect As RectangleF
        Dim isShown As Boolean
        Dim headerText As String

        ' The counters and index tables are rebuilt on every draw, replacing the indices from the
        ' previous draw.
        daysInMonth = Date.DaysInMonth(monthStart.Year, monthStart.Month)
        monthEnd = monthStart.AddDays(daysInMonth - 1)
        setCongeIndices()
        beforeConges = 0
        afterConges = 0
        monthConges = 0

        g.Clear(Color.White)

        ' *** sizes ***
        dateFont = New Font(dateFont.FontFamily, getMaxFontHeight(g, dateFont, dayHeight, space), FontStyle.Regular)
        ' dateFont has just been resized to the largest size that fits a row less space above and
        ' below. The weekday column is as wide as the widest abbreviation, and the date column as
        ' wide as "00".
        weekdayFontSizeF = New SizeF(0, 0)
        For i As Integer = 0 To weekDayStr.GetUpperBound(0)
            tempsf = g.MeasureString(weekDayStr(i), dateFont)
            If tempsf.Width > weekdayFontSizeF.Width Then weekdayFontSizeF = tempsf
        Next
        dateFontSizeF = g.MeasureString("00", dateFont)
        congeNameFontSizeF = g.MeasureString("WWW", congeNameFont)
        ' The congé area starts after the weekday and date columns and their padding. For example,
        ' a weekday width of 20 and a date width of 14 give 1 + 20 + 1 + 14 + 1 = 37.
        congeStartX = space + weekdayFontSizeF.Width + space + dateFontSizeF.Width + space
        congeSizeF = New SizeF(backGroundBuffer.Width - congeStartX - space, dayHeight)

        ' *** title and header ***
        printTextInRectangleF(g, monthStr(monthStart.Month - 1) & " " & monthStart.Year, New Font(dateFont, FontStyle.Bold), Brushes.Black, _
                              New RectangleF(0, 0, backGroundBuffer.Width, dayHeight))
        ' The title spans the full width in row 0. The header, made of the agent's full name plus
        ' the filter suffix, spans only the congé area in row 1.
        headerText = ""
        If displayedUserindex <> -1 Then headerText = mysett.agents.agents(displayedUserindex).getFullName()
        Select Case displayedCongeType
            Case clsMonthDisplay_CongeDisplay.conge_Display_Pending
                headerText &= " (pending)"
            Case clsMonthDisplay_CongeDisplay.conge_Display_Ongoing
                headerText &= " (ongoing)"
            Case clsMonthDisplay_CongeDisplay.conge_Display_Approved
                headerText &= " (approved)"
            Case clsMonthDisplay_CongeDisplay.conge_Display_Declined
                headerText &= " (declined)"
        End Select
        printTextInRectangleF(g, headerText, dateFont, Brushes.Black, New RectangleF(congeStartX, dayHeight, congeSizeF.Width, dayHeight))

        ' *** day rows with the colours of settings ***
        For d As Integer = 0 To daysInMonth - 1
            dayDate = monthStart.AddDays(d)
            y = (d + rowoffset) * dayHeight
            foreColor = Color.Black
            backColor = Color.White
            ' The checks run in order: free day first, then weekend, then the holiday list, else
            ' workday. A weekend day that also lies in a holiday therefore keeps the weekend
            ' colours.
            Select Case getDaytype(dayDate)
                Case clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                    mysett.generalsettings.colors.getColors("con_freeday", foreColor, backColor, Nothing)
                Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday, clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                    mysett.generalsettings.colors.getColors("con_weekend", foreColor, backColor, Nothing)
                Case Else
                    If shownHolidays.isDateInHoliday(dayDate) Then
                        mysett.generalsettings.colors.getColors("con_holiday", foreColor, backColor, Nothing)
                    Else
                        mysett.generalsettings.colors.getColors("con_workday", foreColor, backColor, Nothing)
                    End If
            End Select
            Using backBrush As New SolidBrush(backColor), textBrush As New SolidBrush(foreColor)
                g.FillRectangle(backBrush, 0, y, backGroundBuffer.Width, dayHeight)
                ' (DayOfWeek + 6) Mod 7 maps Monday (1) to 0 and Sunday (0) to 6, matching
                ' weekDayStr.
                g.DrawString(weekDayStr((dayDate.DayOfWeek + 6) Mod 7), dateFont, textBrush, space, y)
                g.DrawString(dayDate.ToString("dd"), dateFont, textBrush, space + weekdayFontSizeF.Width + space, y)
            End Using
            g.DrawLine(Pens.LightGray, 0, y, backGroundBuffer.Width, y)
        Next
        ' Draws the closing line under the last day and the vertical line that separates the
        ' labels from the congé area.
        y = (daysInMonth + rowoffset) * dayHeight
        g.DrawLine(Pens.LightGray, 0, y, backGroundBuffer.Width, y)
        g.DrawLine(Pens.Gray, congeStartX - space, rowoffset * dayHeight, congeStartX - space, y)

        ' *** special occurrences: one column per agent ***
        If Not IsNothing(shownSpecialOccurrences) Then
            ' Specials are placed before any congé, so they take the leftmost free columns of
            ' their span.
            For i As Integer = 0 To shownSpecialOccurrences.specialOccurrences.Count - 1
                With shownSpecialOccurrences.specialOccurrences(i)
                    If .shownInCongePlan And Not .killed And doPeriodsInterfere(.startDate, .endDate, monthStart, monthEnd) Then
                        ' The span is clipped to the month. For example, 25 January to 3 March
                        ' shown for a 28-day February covers days 0 to 27.
                        startDay = If(.startDate < monthStart, 0, .startDate.Day - 1)
                        endDay = If(.endDate > monthEnd, daysInMonth - 1, .endDate.Day - 1)
                        ' One column per listed agent, with at least one. The whole block of
                        ' adjacent columns must be free on every day of the span.
                        amount = Math.Max(1, .agentList.Count)
                        Try
                            colIndex = getCongeSOColIndex(startDay, endDay, amount)
                            For c As Integer = colIndex To colIndex + amount - 1
                                setSOColIndex(startDay, endDay, c, i)
                            Next
                        Catch ex As IndexOutOfRangeException
                            ' getCongeSOColIndex runs past column 20 when no block fits, and the
                            ' table access then throws. The special is logged and not drawn.
                            MyLog.NewError("clsMonthDisplay.displayMonthBackground: no free column for special occurrence " & .name)
                            Continue For
                        End Try
                        foreColor = Color.Black
                        backColor = Color.LightGray
                        lineColor = Color.Black
                        ' The defaults set just above are passed in to .getColors together with
                        ' the three variables.
                        .getColors(foreColor, backColor, lineColor)
                        Using backBrush As New SolidBrush(backColor), textBrush As New SolidBrush(foreColor), linePen As New Pen(lineColor)
                            For c As Integer = 0 To amount - 1
                                x = congeStartX + (colIndex + c) * (congeWidth + congeSpace)
                                cellRect = New RectangleF(x, (startDay + rowoffset) * dayHeight + 1, congeWidth, (endDay - startDay + 1) * dayHeight - 2)
                                g.FillRectangle(backBrush, cellRect)
                                g.DrawRectangle(linePen, cellRect.X, cellRect.Y, cellRect.Width, cellRect.Height)
                                ' An agent name is written on every day of its column, but only
                                ' when the name font fits a row. A special with no agents gets one
                                ' column without text.
                                If c < .agentList.Count And congeNameFontSizeF.Height <= dayHeight Then
                                    For d As Integer = startDay To endDay
                                        printTextInRectangleF(g, .agentList(c), congeNameFont, textBrush, New RectangleF(x, (d + rowoffset) * dayHeight, congeWidth, dayHeight))
                                    Next
                                End If
                            Next
                        End Using
                    End If
                End With
            Next
        End If

        ' *** congés: one column each, in list order ***
        For i As Integer = 0 To shownCongeWish.conges.conge.Count - 1
            ' Each shown congé gets its own column for its clipped span. List order decides which
            ' of two overlapping congés lies further left.
            With shownCongeWish.conges.conge(i)
                Select Case displayedCongeType
                    Case clsMonthDisplay_CongeDisplay.conge_Display_Pending
                        isShown = (.hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Pending)
                    Case clsMonthDisplay_CongeDisplay.conge_Display_Ongoing
                        isShown = (.hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing)
                    Case clsMonthDisplay_CongeDisplay.conge_Display_Approved
                        isShown = (.hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Approved)
                    Case clsMonthDisplay_CongeDisplay.conge_Display_Declined
                        isShown = (.hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Declined)
                    Case Else
                        isShown = True
                End Select
                If Not isShown Then Continue For

                ' Shown congés outside the month are counted as before or after and not drawn.
                ' Congés removed by the filter are not counted anywhere.
                If .endDate < monthStart Then
                    beforeConges += 1
                    Continue For
                End If
                If .startDate > monthEnd Then
                    afterConges += 1
                    Continue For
                End If
                monthConges += 1

                startDay = If(.startDate < monthStart, 0, .startDate.Day - 1)
                endDay = If(.endDate > monthEnd, daysInMonth - 1, .endDate.Day - 1)
                ' The column is free of congés and specials on every day of the span, and
                ' setCongeColIndex claims it for all those days.
                Try
                    colIndex = getCongeSOColIndex(startDay, endDay)
                    setCongeColIndex(startDay, endDay, colIndex, i)
                Catch ex As IndexOutOfRangeException
                    ' Reached when no column up to 20 is free. The congé stays counted in
                    ' monthConges but is not drawn and cannot be hovered.
                    MyLog.NewError("clsMonthDisplay.displayMonthBackground: no free column for congé of " & .agent)
                    Continue For
                End Try

                ' The fill follows the approval state: ongoing is blue, approved green, declined
                ' red, and pending or any other state khaki.
                Select Case .hodApproval
                    Case clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing
                        backColor = Color.LightSkyBlue
                    Case clsConge.clsCongeHodApproval.Conge_HodApp_Approved
                        backColor = Color.LightGreen
                    Case clsConge.clsCongeHodApproval.Conge_HodApp_Declined
                        backColor = Color.LightCoral
                    Case Else
                        backColor = Color.Khaki
                End Select
                ' The displayed agent's congés get a thick frame, CET congés a purple one.
                lineColor = If(.isCetConge, Color.Purple, Color.Gray)
                x = congeStartX + colIndex * (congeWidth + congeSpace)
                ' Cells are inset 1 pixel at top and bottom. For example, startDay 2, endDay 4 and
                ' dayHeight 20 give y = (2 + 2) × 20 + 1 = 81 and a height of 3 × 20 − 2 = 58.
                cellRect = New RectangleF(x, (startDay + rowoffset) * dayHeight + 1, congeWidth, (endDay - startDay + 1) * dayHeight - 2)
                Using backBrush As New SolidBrush(backColor), linePen As New Pen(lineColor, 1)
                    If displayedUserindex <> -1 AndAlso .agent = mysett.agents.agents(displayedUserindex).abbreviation Then
                        linePen.Width = 3
                    End If
                    g.FillRectangle(backBrush, cellRect)
                    g.DrawRectangle(linePen, cellRect.X, cellRect.Y, cellRect.Width, cellRect.Height)
                End Using
                If congeNameFontSizeF.Height <= dayHeight Then
                    For d As Integer = startDay To endDay
                        printTextInRectangleF(g, .agent, congeNameFont, Brushes.Black, New RectangleF(x, (d + rowoffset) * dayHeight, congeWidth, dayHeight))
                    Next
                End If
            End With
        Next

        ' *** wishes: at the right end of the day ***
        For i As Integer = 0 To shownCongeWish.wishes.wish.Count - 1
            ' Wishes stack leftward from the right edge, one column per wish on their day,
            ' independently of congé columns.
            With shownCongeWish.wishes.wish(i)
                If isdayInPeriod(.wishDate, monthStart, monthEnd) Then
                    startDay = .wishDate.Day - 1
                    ' Returns the first free wish column of the day. When all 21 are taken it
                    ' returns 20, so a further wish overwrites that cell's index.
                    colIndex = getWishColIndex(startDay)
                    dayCol_WishIndex(startDay, colIndex) = i
                    foreColor = Color.Black
                    backColor = Color.LightPink
                    mysett.generalsettings.colors.getColors("shi_tabl_wish", foreColor, backColor, Nothing)
                    ' Column 0 ends space pixels before the right edge. For example, a width of
                    ' 400 puts column 0 at x = 400 − 1 − 29 = 370 and column 1 at 341.
                    x = backGroundBuffer.Width - space - (colIndex + 1) * (congeWidth + congeSpace)
                    cellRect = New RectangleF(x, (startDay + rowoffset) * dayHeight + 1, congeWidth, dayHeight - 2)
                    Using backBrush As New SolidBrush(backColor), textBrush As New SolidBrush(foreColor)
                        g.FillRectangle(backBrush, cellRect)
                        g.DrawRectangle(If(.isDoctorVisit, Pens.Red, Pens.Gray), cellRect.X, cellRect.Y, cellRect.Width, cellRect.Height)
                        If congeNameFontSizeF.Height <= dayHeight Then
                            printTextInRectangleF(g, .agent, congeNameFont, textBrush, New RectangleF(x, (startDay + rowoffset) * dayHeight, congeWidth, dayHeight))
                        End If
                    End Using
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' Draws a red frame around the highlighted day and, over each congé column of that day, its
    ''' order number from getCongeOrder. Congés with order 0 (weekend only) or −1 (agent not
    ''' counted) get no number. It reuses the widths measured by the last background draw.
    ''' </summary>
    Private Sub displayMonthForeground(ByRef g As Graphics)


        If highlightRow <= -1 Or highlightRow >= 31 Then Exit Sub
        Dim congeCellRowHeight As Single = 1


        Const rowoffset As Integer = 2
        Dim backBrush As Brush
        Dim congeStartX As Single
        Dim congeTextRect As RectangleF = New RectangleF()

        congeStartX = space + weekdayFontSizeF.Width + space + dateFontSizeF.Width + space

        g.Clear(Color.Transparent)

        backBrush = Brushes.White

        If highlightRow > -1 And highlightRow < 31 Then
            g.DrawRectangle(Pens.Red, congeStartX - 1, (highlightRow + rowoffset) * dayHeight + 1, congeSizeF.Width - 1, dayHeight - 2)

            Dim congeOrderList As Integer() = getCongeOrder(dayCol_CongeIndex, dayCol_SOIndex, highlightRow)
            ' The maximum runs over all 21 columns, specials included. arrangeDropDownMenu reads
            ' it when the next menu opens.
            dailyMaxCongeIndication = congeOrderList.Max
            For j As Integer = 0 To dayCol_CongeIndex.GetUpperBound(1)
                If dayCol_CongeIndex(highlightRow, j) <> -1 AndAlso congeOrderList(j) <> 0 AndAlso congeOrderList(j) <> -1 Then
                    Dim outtext As String = congeOrderList(j)
                    ' The number box is inset 1 pixel at the sides and starts 3 pixels below the
                    ' row top. For example, column 1 with congeStartX 37 starts at x = 1 + 37 + 29
                    ' = 67 and is 25 wide.
                    congeTextRect = _
            New RectangleF(congeCellRowHeight + congeStartX + j * (congeWidth + congeSpace), _
                                     2 + (congeCellRowHeight + (highlightRow + rowoffset) * dayHeight), _
                                     congeWidth - congeCellRowHeight * 2, dayHeight - 3 - (congeCellRowHeight * 2))
                    g.FillRectangle(Brushes.White, congeTextRect)
                    printTextInRectangleF(g, outtext, congeOrderFont, Brushes.DarkGreen, congeTextRect)
                End If
            Next
        End If


    End Sub
    ''' <summary>
    ''' Returns, for each column on day dayindex, the congé's position among that day's counted
    ''' congés. Specials are numbered first, left to right, then congés by ascending list index
    ''' rather than by column. Example: a special in column 0, congé 4 in column 1 and congé 2 in
    ''' column 2, both counted, give the special 1, congé 2 the number 2 and congé 4 the number 3.
    ''' </summary>
    Private Function getCongeOrder(ByRef dc As Integer(,), ByRef so As Integer(,), ByVal dayindex As Integer) As Integer()
        Dim specialsTotal As Integer
        Dim congeTotal As Integer

        Dim dayColIndex, dayColIndexCounter As Integer
        Dim congeColIndex, congeColIndexCounter As Integer
        Dim dayColIndexMaxValue As Integer
        Dim congeIndex As Integer
        Dim isRealAgent, isCongeCounted As Boolean
        Dim correspondingAgentIndex As Integer
        Dim congeOrder(dc.GetUpperBound(1)) As Integer


        dayColIndexMaxValue = -1
        ' finds maxvalue needed

        For congeColIndex = 0 To dc.GetUpperBound(1)
            If dc(dayindex, congeColIndex) > -1 Then
                If dc(dayindex, congeColIndex) > dayColIndexMaxValue Then
                    dayColIndexMaxValue = dc(dayindex, congeColIndex)
                End If
            End If
        Next


        ' counts total specials
        specialsTotal = 0
        If SpecialsAffectsCongeOrder = True Then

            For specialsColIndex As Integer = 0 To so.GetUpperBound(1)
                If so(dayindex, specialsColIndex) <> -1 Then
                    specialsTotal = specialsTotal + 1
                    congeOrder(specialsColIndex) = specialsTotal
                End If
            Next
        End If

        ' cycles through active real agent congé in correct order 
        congeTotal = 0
        ' The outer loop walks list indices from 0 up to the day's highest, and each column is
        ' matched against the current one, so numbers follow list order.
        For dayColIndexCounter = 0 To dayColIndexMaxValue
            For congeColIndexCounter = 0 To dc.GetUpperBound(1)
                congeIndex = dc(dayindex, congeColIndexCounter)
                If congeIndex <> -1 Then
                    ' Weekend-only congés keep 0 and take no number. Congés of agents whose
                    ' isCongeCounted is False get −1.
                    If temp_myCongeList.conges.conge(congeIndex).isOnlyWeekend = True Then
                        ' do nothing
                    Else
                        isRealAgent = True
                        correspondingAgentIndex = mysett.agents.getAgentIndex(temp_myCongeList.conges.conge(congeIndex).agent)
                        isCongeCounted = mysett.agents.agents(correspondingAgentIndex).isCongeCounted
                        If isCongeCounted = True Then
                            If dc(dayindex, congeColIndexCounter) = dayColIndexCounter Then
                                congeTotal = congeTotal + 1
                                congeOrder(congeColIndexCounter) = congeTotal + specialsTotal
                            End If
                        Else
                            congeOrder(congeColIndexCounter) = -1
                        End If
                    End If
                End If
            Next
        Next

        Return congeOrder
    End Function
    ''' <summary>
    ''' Claims the column for every day from startDay to endDay, both ends included.
    ''' </summary>
    Public Sub setCongeColIndex(ByVal startDay As Integer, ByVal endDay As Integer, ByVal colindex As Integer, ByVal congeIndex As Integer)

        For i As Integer = startDay To endDay
            dayCol_CongeIndex(i, colindex) = congeIndex
        Next
    End Sub
    Public Sub setSOColIndex(ByVal startDay As Integer, ByVal endDay As Integer, ByVal colindex As Integer, ByVal soIndex As Integer)

        For i As Integer = startDay To endDay
            dayCol_SOIndex(i, colindex) = soIndex
        Next
    End Sub
    ''' <summary>
    ''' Returns the lowest column where amount adjacent columns are free of congés and specials on
    ''' every day from startDay to endDay. For example, days 2 to 4 with column 0 taken on day 3
    ''' return 1. The search has no stop of its own; beyond column 20 the table access throws
    ''' IndexOutOfRangeException, which displayMonthBackground catches.
    ''' </summary>
    Public Function getCongeSOColIndex(ByVal startDay As Integer, ByVal endDay As Integer, Optional ByVal amount As Integer = 1) As Integer
        Dim ok As Boolean = True
        Dim colIndex As Integer
        colIndex = 0

        Do While True

            ok = True

            For i As Integer = startDay To endDay
                For j As Integer = colIndex To colIndex + amount - 1
                    If dayCol_CongeIndex(i, j) <> -1 Or dayCol_SOIndex(i, j) <> -1 Then
                        ok = False
                    End If
                Next
            Next

            If ok = True Then
                Return colIndex
            End If

            colIndex = colIndex + 1
        Loop
    End Function
    ''' <summary>
    ''' Centres the text in rect by its measured size. Text wider than rect gets a negative offset
    ''' and spills out equally on both sides.
    ''' </summary>
    Private Sub printTextInRectangleF(ByVal g As Graphics, ByVal text As String, ByVal textFont As Font, ByVal textBrush As Brush, ByVal rect As RectangleF)

        Dim offsetX As Single
        Dim offsetY As Single
        Dim textDNSF As SizeF

        textDNSF = g.MeasureString(text, textFont)
        offsetX = (rect.Width - textDNSF.Width) / 2
        offsetY = (rect.Height - textDNSF.Height) / 2

        g.DrawString(text, textFont, textBrush, rect.X + offsetX, rect.Y + offsetY)

    End Sub
    ''' <summary>
    ''' Scans the day's wish cells from column 0, the rightmost on screen.
    ''' </summary>
    Public Function getWishColIndex(ByVal wishday As Integer) As Integer
        ' returns free row index if ok
        For i As Integer = 0 To dayCol_WishIndex.GetUpperBound(1)
            If dayCol_WishIndex(wishday, i) = -1 Then
                Return i
            End If
        Next

        Return dayCol_WishIndex.GetUpperBound(1)

    End Function
    Private Sub recalculateHeights()

        If IsNothing(container) Then
            availableHeight = backGroundBuffer.Height
        Else
            availableHeight = picDisplay.Height
        End If

        ' The 33 rows are the title, the header and up to 31 days. Math.Floor drops the remainder,
        ' so 500 pixels give rows of 15 and leave 5 pixels unused at the bottom.
        dayHeight = Math.Floor(availableHeight / 33)

    End Sub
    ''' <summary>
    ''' Font size grows in 0.25-point steps starting at 2.25. The size returned is the step before
    ''' the first one whose line height is above height − 2 × offset.
    ''' </summary>
    Private Function getMaxFontHeight(ByRef g As Graphics, ByVal inFont As Font, ByVal height As Single, ByVal offset As Single) As Single
        Dim maxAvailableHeight As Single = height - (2 * offset)
        Dim currentFontSize As Single = 2
        Dim tempsf As SizeF

        ' For example, height 20 and offset 1 allow 18 pixels. The loop stops at the first size
        ' whose "AAA" line is taller than 18 and returns the size before it. When the allowed
        ' height is not positive, one try is made and 2 is returned.
        Do
            currentFontSize = currentFontSize + 0.25F
            Using tempFont As New Font(inFont.FontFamily, currentFontSize)
                tempsf = g.MeasureString("AAA", tempFont, backGroundBuffer.Width)
            End Using
        Loop While tempsf.Height <= maxAvailableHeight
        Return currentFontSize - 0.25F

    End Function
    ''' <summary>
    ''' Does nothing while no buffer exists. Each call sets the foreground as the picture's Image,
    ''' drawn on top of BackgroundImage.
    ''' </summary>
    Public Sub reDrawMonthForegroundImage()

        Dim g As Graphics
        If IsNothing(foreGroundBuffer) = False Then

            g = Graphics.FromImage(foreGroundBuffer)
            displayMonthForeground(g)

            picDisplay.Image = foreGroundBuffer
            picDisplay.Invalidate()

            g.Dispose()
        End If



    End Sub
    Public Sub reDrawMonthBackgroundImage()
        Dim g As Graphics

        g = Graphics.FromImage(backGroundBuffer)

        displayMonthBackground(g)
        picDisplay.BackgroundImage = backGroundBuffer
        ' Clearing Image removes the highlight. Because MouseMove redraws only when the row
        ' changes, the highlight stays off until the pointer reaches another row.
        picDisplay.Image = Nothing
        picDisplay.Invalidate()

        g.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the month into a new bitmap of the given size, which the caller owns. Layout widths
    ''' still come from backGroundBuffer and dayHeight, so sizeX and sizeY set only the bitmap's
    ''' size.
    ''' </summary>
    Public Function getBitmap(ByVal sizeX As Integer, ByVal sizeY As Integer) As Bitmap
        Dim tempbitmap As Bitmap
        Dim tempgraphics As Graphics
        tempbitmap = New Bitmap(sizeX, sizeY)
        tempgraphics = Graphics.FromImage(tempbitmap)

        displayMonthBackground(tempgraphics)
        tempgraphics.Dispose()

        Return tempbitmap
    End Function
    ''' <summary>
    ''' With no container, the buffers keep the size given by the bitmap constructor. A zero width
    ''' or height keeps the current buffers.
    ''' </summary>
    Private Sub resizeBuffer(Optional ByVal sizeX As Integer = -1, Optional ByVal sizeY As Integer = -1)

        ' Only a view with a container and a picture of non-zero size gets new buffers. In every
        ' other case the existing buffers stay.
        If IsNothing(container) = False Then
            If picDisplay.Width > 0 And picDisplay.Height > 0 Then
                ' The images are detached before the old bitmaps are disposed, so the picture box
                ' never refers to a disposed bitmap.
                picDisplay.BackgroundImage = Nothing
                picDisplay.Image = Nothing
                If IsNothing(backGroundBuffer) = False Then backGroundBuffer.Dispose()
                If IsNothing(foreGroundBuffer) = False Then foreGroundBuffer.Dispose()
                backGroundBuffer = New Bitmap(picDisplay.Width, picDisplay.Height)
                foreGroundBuffer = New Bitmap(picDisplay.Width, picDisplay.Height)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Redraws the three month views of frmCongeWish with this view's agent and filter, so all
    ''' views show the same agent and pick up the change. It then calls
    ''' frmCongeWish.showOffscreenConge.
    ''' </summary>
    Private Sub redrawMonths()
        If IsNothing(frmCongeWish.myMonth1) = False Then
            frmCongeWish.myMonth1.displayForUser(displayedUserindex, displayedCongeType)
        End If
        If IsNothing(frmCongeWish.myMonth2) = False Then
            frmCongeWish.myMonth2.displayForUser(displayedUserindex, displayedCongeType)
        End If
        If IsNothing(frmCongeWish.myMonth3) = False Then
            frmCongeWish.myMonth3.displayForUser(displayedUserindex, displayedCongeType)
        End If


        frmCongeWish.showOffscreenConge()

    End Sub
    '       ************
    '       * EVENTHAN *   dleras
    ' *************************************

    Private Function isCongeDateTooFar(ByVal endDate As Date) As Boolean


        ' DateDiff with Day counts calendar-day boundaries, so the week and year arguments have no
        ' effect here. The date is too far only when it is more than 365 days ahead and also after
        ' the literal cut-off.
        Return (endDate > #1/5/2020#) And DateDiff(Day, Date.Now, endDate, Sunday, Jan1) > 365

    End Function


    ''' <summary>
    ''' The order matters. The picture takes the panel size first, because recalculateHeights reads
    ''' picDisplay.Height and resizeBuffer reads the picture size before the background is redrawn.
    ''' </summary>
    Private Sub handler_mainPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        picDisplay.Size = mainPanel.Size
        recalculateHeights()

        resizeBuffer()
        reDrawMonthBackgroundImage()
    End Sub

    ''' <summary>
    ''' Resetting old_highlightRow to -1 lets the next entry into any day row redraw the foreground.
    ''' </summary>
    Private Sub handler_picDisplay_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        highlightRow = -1
        old_highlightRow = highlightRow
        reDrawMonthBackgroundImage()

    End Sub

    ''' <summary>
    ''' Works out the day and the column under the mouse for the right-click menu: the date with
    ''' its too-far and too-early checks, the wish limits of the displayed agent, and the congé,
    ''' special or wish under the mouse, which the information labels then describe. Outside the
    ''' day rows oob is set and right-clicks open no menu.
    ''' </summary>
    Private Sub handler_picDisplay_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Const rowoffset As Integer = 2
        Dim row, col As Integer
        Dim congeStartX As Single
        Dim agentAbbr As String
        Dim info As String = ""

        If dayHeight <= 0 Then Exit Sub
        congeStartX = space + weekdayFontSizeF.Width + space + dateFontSizeF.Width + space
        ' Rows count from the top of the picture. For example, dayHeight 20 and e.Y 95 give row 4
        ' − 2 = 2, the third day.
        row = Math.Floor(e.Y / dayHeight) - rowoffset

        mouseHoverCongeIndex = -1
        mouseHoverSOIndex = -1
        mouseHoverWishIndex = -1
        oob = (row < 0 Or row >= daysInMonth)

        If oob Then
            highlightRow = -1
        Else
            highlightRow = row
            ' selectedDate is day 1 of the displayed month plus the row, so row 2 is the 3rd.
            selectedDate = New Date(displayedMonth.Year, displayedMonth.Month, 1).AddDays(row)
            selectedDateTooFar = isCongeDateTooFar(selectedDate)
            selectedDateTooEarly = (selectedDate < earliestPossibleCongeDay)

            ' Wishes are counted from the right end, congés and specials from congeStartX. A wish
            ' drawn over a congé column wins.
            col = Math.Floor((backGroundBuffer.Width - space - e.X) / (congeWidth + congeSpace))
            ' The wish column is counted from the right. For example, width 400 and e.X 380 give
            ' floor(19 / 29) = 0. The bounds check keeps the lookup inside the table.
            If col >= 0 And col <= dayCol_WishIndex.GetUpperBound(1) Then mouseHoverWishIndex = dayCol_WishIndex(row, col)
            col = Math.Floor((e.X - congeStartX) / (congeWidth + congeSpace))
            ' e.X ≥ congeStartX keeps col non-negative. Congés and specials never share a cell, so
            ' at most one of the two lookups is not -1.
            If mouseHoverWishIndex = -1 And e.X >= congeStartX And col <= dayCol_CongeIndex.GetUpperBound(1) Then
                mouseHoverCongeIndex = dayCol_CongeIndex(row, col)
                mouseHoverSOIndex = dayCol_SOIndex(row, col)
            End If

            If displayedUserindex <> -1 Then
                agentAbbr = mysett.agents.agents(displayedUserindex).abbreviation
                ' On an empty spot the displayed agent's own wish of that day is the one acted on.
                If mouseHoverWishIndex = -1 And mouseHoverCongeIndex = -1 And mouseHoverSOIndex = -1 Then
                    mouseHoverWishIndex = shownCongeWish.wishes.getUserWishIndexForDay(agentAbbr, selectedDate)
                End If
                ' A limit of -1 means no limit, and the flag then keeps its previous value.
                With mysett.congeWishLimiter
                    If .max_agentwishes_per_year > -1 Then
                        toomany_agentwishes_per_year = (shownCongeWish.wishes.getAgentWishesForYear(agentAbbr, selectedDate).Count >= .max_agentwishes_per_year)
                    End If
                    If .max_agentwishes_per_month > -1 Then
                        toomany_agentwishes_per_month = (shownCongeWish.wishes.getAgentWishesForMonth(agentAbbr, selectedDate).Count >= .max_agentwishes_per_month)
                    End If
                    If .max_totalwishes_per_month > -1 Then
                        toomany_totalwishes_per_month = (shownCongeWish.wishes.getAllWishesForMonthCount(selectedDate) >= .max_totalwishes_per_month)
                    End If
                End With
            End If
        End If

        ' The foreground is redrawn only when the row changes. Leaving the day rows clears it.
        If highlightRow <> old_highlightRow Then
            old_highlightRow = highlightRow
            If highlightRow = -1 Then
                picDisplay.Image = Nothing
            Else
                reDrawMonthForegroundImage()
            End If
        End If

        ' *** information labels ***
        With frmCongeWish
            ' The labels are reset to their captions on every move, then filled from the hovered
            ' congé, else the special, else the wish.
            .lblTitle.Text = "Title:"
            .lblPeriod.Text = "Period:"
            .lblComment.Text = "Comment:"
            If Not oob Then .lblPeriod.Text = "Period: " & selectedDate.ToString(dateFormat)
            If mouseHoverCongeIndex <> -1 Then
                With shownCongeWish.conges.conge(mouseHoverCongeIndex)
                    frmCongeWish.lblTitle.Text = "Congé: " & .agent & " (" & .getHodApprovalString(True) & If(.isCetConge, ", CET", "") & ")"
                    frmCongeWish.lblPeriod.Text = "Period: " & .startDate.ToString(dateFormat) & " - " & .endDate.ToString(dateFormat) & _
                                                  " (" & .lenght & " days), entered: " & .entryDate.ToString(dateFormat)
                    frmCongeWish.lblComment.Text = "Comment: " & .comment
                End With
            ElseIf mouseHoverSOIndex <> -1 Then
                With shownSpecialOccurrences.specialOccurrences(mouseHoverSOIndex)
                    frmCongeWish.lblTitle.Text = "Special occurrence: " & .name & " (" & .soType & ")"
                    frmCongeWish.lblPeriod.Text = "Period: " & .startDate.ToString(dateFormat) & " - " & .endDate.ToString(dateFormat)
                    frmCongeWish.lblComment.Text = "Agents: " & .getAgentString()
                End With
            ElseIf mouseHoverWishIndex <> -1 Then
                With shownCongeWish.wishes.wish(mouseHoverWishIndex)
                    frmCongeWish.lblTitle.Text = "Wish: " & .agent & If(.isDoctorVisit, " (doctor visit)", "")
                    frmCongeWish.lblPeriod.Text = "Period: " & .wishDate.ToString(dateFormat) & If(.pasdelist.Count > 0, ", pas de: " & .pasDeOutputString(), "")
                    frmCongeWish.lblComment.Text = "Comment: " & .comment
                End With
            End If

            ' Master users skip the date checks, see arrangeDropDownMenu.
            If Not oob Then
                If Not isMasterUser And selectedDateTooEarly Then info = "Too early for a new congé"
                If Not isMasterUser And selectedDateTooFar Then info = "Too far ahead for a new congé"
                If toomany_agentwishes_per_year Or toomany_agentwishes_per_month Or toomany_totalwishes_per_month Then
                    info &= If(info = "", "", vbCrLf) & "Wish limit reached"
                End If
            End If
            .lblCongeInfo.Text = info
            .lblCongeInfo.Visible = (info <> "")
        End With

    End Sub

    ''' <summary>
    ''' Only the right button acts. Without a login a message is shown and no menu opens.
    ''' </summary>
    Private Sub handler_picDisplay_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        If loginIndex = -1 Then
            myMessage = New frmMessage("i", "Not logged in.", "You need to log in to do changes.")
            Exit Sub
        End If
        If oob = True Then Exit Sub
        ' Congé managers act on whatever item is under the pointer. Other users act on the
        ' displayed agent's own congé and wish of that day, wherever in the row they click.
        If displayedUserindex <> -1 Then
            If isCongeManager() = True Then
                clickedOnCongeIndex = mouseHoverCongeIndex
                clickedOnWishIndex = mouseHoverWishIndex
            Else
                clickedOnCongeIndex = shownCongeWish.conges.getUserCongeIndexForDay(mysett.agents.agents(displayedUserindex).abbreviation, selectedDate)
                clickedOnWishIndex = shownCongeWish.wishes.getUserWishIndexForDay(mysett.agents.agents(displayedUserindex).abbreviation, selectedDate)
            End If
        End If


        ' Visibility is worked out before Show, so the Opening handler only has to set the user
        ' line.
        arrangeDropDownMenu()
        cmsImage.Show(picDisplay, e.Location)
    End Sub

    ''' <summary>
    ''' Master users see the agent combo set to the displayed agent. Other users see that agent's
    ''' name and forename as a plain item.
    ''' </summary>
    Private Sub handler_cmsImage_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        mnu_User.Visible = isMasterUser
        mnu_AgentName.Visible = Not isMasterUser
        If isMasterUser Then
            mnu_User.SelectedIndex = displayedUserindex
        End If
        If loginIndex = -1 Then
            mnu_AgentName.Text = "<not logged in>"
        Else
            With mysett.agents.agents(displayedUserindex)
                mnu_AgentName.Text = .name & " " & .foreName
            End With
        End If
    End Sub

    ''' <summary>
    ''' The combo index is an agent index, because createContents filled the combo in agent order.
    ''' It is also written to frmCongeWish.displayedIndex, and all views are redrawn.
    ''' </summary>
    Private Sub handler_cmsImage_mnu_User_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        displayedUserindex = mnu_User.SelectedIndex
        frmCongeWish.displayedIndex = displayedUserindex
        redrawMonths()
        arrangeDropDownMenu()

    End Sub

    ''' <summary>
    ''' Start and end both take the same selectedDate, making a one-day congé that goes through the
    ''' end handler's checks.
    ''' </summary>
    Private Sub handler_mnu_CongeSingleDay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        handler_mnu_CongeStart_Click(sender, e)
        handler_mnu_CongeEnd_Click(sender, e)
    End Sub
    Private Sub handler_mnu_CetCongeSingleDay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        handler_mnu_CetCongeStart_Click(sender, e)
        handler_mnu_CongeEnd_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Remembers the start and enters pending mode, where only the end and cancel items are offered
    ''' until CongeEnd or CongeCancel clears waitForCongeEnd.
    ''' </summary>
    Private Sub handler_mnu_CongeStart_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        newCongeStart = selectedDate
        newCongeIsCet = False
        waitForCongeEnd = True

        arrangeDropDownMenu()
    End Sub
    Private Sub handler_mnu_CetCongeStart_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        newCongeStart = selectedDate
        newCongeIsCet = True
        waitForCongeEnd = True

        arrangeDropDownMenu()
    End Sub

    ''' <summary>
    ''' Completes a pending insertion for the displayed agent. It orders the two dates, then checks
    ''' the agent's balance, overlaps with the agent's own congés and wishes, and the length. The
    ''' congé is added only when every check passes. Pending mode ends and all views are redrawn
    ''' whether or not a congé was added.
    ''' </summary>
    Private Sub handler_mnu_CongeEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempConge As clsConge

        Dim cancelOp As Boolean = False
        newCongeEnd = selectedDate
        ' The dates are swapped when the end was picked before the start. For example, a start on
        ' the 10th and an end on the 5th give the 5th to the 10th.
        If newCongeEnd < newCongeStart Then
            newCongeEnd = newCongeStart
            newCongeStart = selectedDate
        End If
        Dim dayWouldOverflowCongeConto As Boolean
        Dim congeRequestedWorkdays As Integer
        Dim congeIndex As Integer
        Dim wishIndex As Integer
        Dim congeoverlapIsPresent As Boolean = False
        Dim wishoverlapIsPresent As Boolean = False

        dayWouldOverflowCongeConto = False

        congeRequestedWorkdays = countIntervalWorkDays(newCongeStart, newCongeEnd)
        ' Strictly greater fails. With 40 hours left, up to 5 workdays are accepted and 6
        ' are refused. The balance is that of the displayed agent, who gets the new congé.
        If congeRequestedWorkdays > getAgentCongeLeftHours(mysett.agents.agents(displayedUserindex).abbreviation, frmCongeWish.myMonth1.displayedMonth.Year) / 8 Then
            dayWouldOverflowCongeConto = True
        End If

        ' Only the displayed agent's own congés and wishes block the insertion. Other agents'
        ' congés may overlap.
        With temp_myCongeList.conges
            For congeIndex = 0 To .conge.Count - 1 Step 1
                If .conge(congeIndex).agent = mysett.agents.agents(displayedUserindex).abbreviation Then
                    If doPeriodsInterfere(.conge(congeIndex).startDate, .conge(congeIndex).endDate, _
                                          newCongeStart, newCongeEnd) = True Then
                        congeoverlapIsPresent = True
                    End If
                End If
            Next
        End With

        With temp_myCongeList.wishes
            For wishIndex = 0 To .wish.Count - 1 Step 1
                If .wish(wishIndex).agent = mysett.agents.agents(displayedUserindex).abbreviation Then
                    If isdayInPeriod(.wish(wishIndex).wishDate, newCongeStart, newCongeEnd) = True Then
                        wishoverlapIsPresent = True
                    End If
                End If
            Next
        End With

        If dayWouldOverflowCongeConto = True Then

            myMessage = New frmMessage("e", "No conge left", "You do not have enough conge left to do this.")
            cancelOp = True
        End If

        ' Start and end are inclusive, so a difference of 27 days is a leave of 28 calendar days.
        If DateDiff(Day, newCongeStart, newCongeEnd, Sunday, Jan1) >= 27 Then

            myMessage = New frmMessage("q", "Unusual long congé insertion detected.", "The congé you entered is 4 weeks or longer." & vbNewLine & vbNewLine & _
                                       "Remeber that Congé Parental has to be entered" & vbNewLine & _
                                       "as Special Occurrence and NOT as Congé." & vbNewLine & vbNewLine & _
                                       "Do you want to insert that congé anyway?", _
                                       New String() {"Yes", "No"})
            If myMessage.answer = "No" Then
                cancelOp = True
            End If
        End If

        If cancelOp = False Then
            If congeoverlapIsPresent = True Then

                myMessage = New frmMessage("e", "Congé/Congé conflict!", "You cannot put a congé over another of your congés.")
            Else

                If wishoverlapIsPresent = True Then

                    myMessage = New frmMessage("e", "Congé/Wish conflict!", "You cannot put a congé over your own existing wishes." & vbNewLine & "Please delete them first.")
                Else


                    tempConge = New clsConge
                    With tempConge
                        .startDate = newCongeStart
                        .isCetConge = newCongeIsCet
                        .endDate = newCongeEnd
                        ' For a master user entering a date that far ahead, the entry date is set
                        ' 365 days before the start instead of now.
                        If isMasterUser And (isCongeDateTooFar(.startDate)) Then
                            .entryDate = .startDate.AddDays(-365)
                        Else
                            .entryDate = DateTime.Now
                        End If
                        ' When isTelmeza() is True, new leave starts approved. Otherwise it
                        ' starts pending.
                        If isTelmeza() Then
                            .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Approved
                        Else
                            .hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Pending
                        End If
                        .agent = mysett.agents.agents(displayedUserindex).abbreviation
                        .checksum = .getChecksum()
                    End With
                    ' The list is sorted after adding, so list indices may shift, and with them
                    ' the order numbers from getCongeOrder.
                    temp_myCongeList.addConge(tempConge)
                    temp_myCongeList.conges.sortConge()
                    madeCongeWishChanges()

                    ' isOnlyWeekend is read after the congé is added. In that case a note is shown
                    ' instead of a rejection.
                    If tempConge.isOnlyWeekend = True Then
                        myMessage = New frmMessage("i", "Low priority congé", "You entered a congé that does not contain any workdays." & vbCrLf & _
                                                       "The congé is set to low priority.")
                    End If

                End If
            End If
        End If

        waitForCongeEnd = False
        redrawMonths()
        arrangeDropDownMenu()

    End Sub

    ''' <summary>
    ''' The new start is the clicked day, which lies inside the congé, so the congé gets shorter.
    ''' For example, 3 to 9 clicked on the 6th becomes 6 to 9. The item is hidden on the first day.
    ''' </summary>
    Private Sub handler_mnu_CongeStartChange_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If clickedOnCongeIndex = -1 Then Exit Sub

        myMessage = New frmMessage("q", "Priority change", "If you modify the start of your congé," & _
                                   vbCrLf & "you'll lose the priority." & _
                                   vbCrLf & vbCrLf & "Do you want to continue?", _
                                   New String() {"Yes", "No"})
        If myMessage.answer = "Yes" Then
            temp_myCongeList.conges.conge(clickedOnCongeIndex).startDate = selectedDate
            madeCongeWishChanges()
            redrawMonths()
        End If


    End Sub

    ''' <summary>
    ''' Counterpart of the start change, without confirmation. For example, 3 to 9 clicked on the
    ''' 6th becomes 3 to 6.
    ''' </summary>
    Private Sub handler_mnu_CongeEndChange_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If clickedOnCongeIndex = -1 Then Exit Sub

        temp_myCongeList.conges.conge(clickedOnCongeIndex).endDate = selectedDate
        madeCongeWishChanges()
        redrawMonths()
    End Sub

    ''' <summary>
    ''' divideConge(True) drops the clicked day. A one-day congé is deleted, an end day shortens the
    ''' congé, and an inner day splits it around that day.
    ''' </summary>
    Private Sub handler_mnu_CongeKillDay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If clickedOnCongeIndex = -1 Then Exit Sub

        myMessage = New frmMessage("q", "Confirmation required", "You you really want to delete this day from the congé?", _
                                   New String() {"Yes", "No"})
        If myMessage.answer = "Yes" Then
            divideConge(True)
            redrawMonths()
        End If

    End Sub

    ''' <summary>
    ''' Leaves pending mode without adding anything. The start chosen earlier is simply no longer
    ''' used.
    ''' </summary>
    Private Sub handler_mnu_CongeCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        waitForCongeEnd = False
        arrangeDropDownMenu()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the clicked congé through temp_myCongeList.deleteConge
    ''' and redraws all views.
    ''' </summary>
    Private Sub handler_mnu_CongeDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If clickedOnCongeIndex = -1 Then Exit Sub

        myMessage = New frmMessage("q", "Confirmation required", "You you really want to delete this congé?", _
                                   New String() {"Yes", "No"})
        If myMessage.answer = "Yes" Then
            temp_myCongeList.deleteConge(clickedOnCongeIndex)
            madeCongeWishChanges()
            redrawMonths()
        End If

    End Sub
    ''' <summary>
    ''' divideConge(False) makes the clicked day the first day of the second part. The item is
    ''' hidden on the first day.
    ''' </summary>
    Private Sub handler_mnu_CongeDivide_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If clickedOnCongeIndex = -1 Then Exit Sub
        myMessage = New frmMessage("q", "Confirmation required", "Do you really want to divide this congé in half?" & vbCrLf & "The selected day will be the first day of the second part.", _
                                   New String() {"Yes", "No"})

        If myMessage.answer = "Yes" Then
            divideConge(False)
            redrawMonths()
        End If

    End Sub
    Private Sub handler_mnu_CongeComment_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim text As String

        If clickedOnCongeIndex = -1 Then Exit Sub
        text = temp_myCongeList.conges.conge(clickedOnCongeIndex).comment
        ' Cancelling the InputBox returns an empty string, which is then stored as the comment.
        text = InputBox("Enter comment:", "Please enter a comment for this congé", text)
        temp_myCongeList.conges.conge(clickedOnCongeIndex).comment = text
        madeCongeWishChanges()

    End Sub
    ''' <summary>
    ''' Edits the clicked congé in place and inserts any second part directly after it. For 3 to 9
    ''' with removeCurrentDay: the 6th gives 3–5 and 7–9, the 3rd gives 4–9, the 9th gives 3–8.
    ''' Without it, the 6th gives 3–5 and 6–9, and the 9th gives 3–8 and 9–9.
    ''' </summary>
    Private Sub divideConge(Optional ByVal removeCurrentDay As Boolean = False)
        Dim selectedIsFirstDay As Boolean = False
        Dim selectedIsLastDay As Boolean = False
        Dim isSingleDayCC As Boolean

        Dim tempconge1, tempconge2 As clsConge

        If clickedOnCongeIndex <> -1 Then


            With temp_myCongeList.conges.conge(clickedOnCongeIndex)
                selectedIsFirstDay = (selectedDate = .startDate)
                selectedIsLastDay = (selectedDate = .endDate)
                isSingleDayCC = (.startDate = .endDate)

            End With
        End If

        ' With no congé clicked, all three flags stay False and the inner-day branch runs.
        If isSingleDayCC = True Then
            temp_myCongeList.conges.deleteConge(clickedOnCongeIndex)
            madeCongeWishChanges()
        Else
            If selectedIsFirstDay = True Then
                temp_myCongeList.conges.conge(clickedOnCongeIndex).startDate = temp_myCongeList.conges.conge(clickedOnCongeIndex).startDate.AddDays(1)
                madeCongeWishChanges()
            ElseIf selectedIsLastDay = True Then
                If removeCurrentDay = True Then
                    temp_myCongeList.conges.conge(clickedOnCongeIndex).endDate = temp_myCongeList.conges.conge(clickedOnCongeIndex).endDate.AddDays(-1)
                    madeCongeWishChanges()
                Else
                    'kopiare
                    tempconge1 = New clsConge(temp_myCongeList.conges.conge(clickedOnCongeIndex))

                    tempconge1.startDate = selectedDate
                    temp_myCongeList.conges.conge(clickedOnCongeIndex).endDate = selectedDate.AddDays(-1)

                    temp_myCongeList.addConge(tempconge1, clickedOnCongeIndex + 1)

                End If
            Else

                tempconge2 = New clsConge(temp_myCongeList.conges.conge(clickedOnCongeIndex))
                'tempconge1 rettent datas
                temp_myCongeList.conges.conge(clickedOnCongeIndex).endDate = selectedDate.AddDays(-1)
                If removeCurrentDay = True Then
                    tempconge2.startDate = selectedDate.AddDays(1)
                Else
                    tempconge2.startDate = selectedDate
                End If

                temp_myCongeList.addConge(tempconge2, clickedOnCongeIndex + 1)

            End If

        End If

        madeCongeWishChanges()
    End Sub

    ''' <summary>
    ''' Edits the availability of the wish under the pointer, or of a new wish for the displayed
    ''' agent on the selected day. It works on a copy, so cancelling the form changes nothing. A new
    ''' wish is kept only when not all hours are green. An existing wish that becomes all green is
    ''' removed; otherwise it is replaced by a copy of the edited wish.
    ''' </summary>
    Private Sub handler_mnu_Availabilities_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim jobs As List(Of clsAgentShift)
        Dim AvailHours As List(Of Boolean)
        Dim x As frmAvailabilityHours
        Dim tempwish As clsWish

        Dim ok As Boolean

        If mouseHoverWishIndex = -1 Then
            tempwish = New clsWish
            tempwish.agent = mysett.agents.agents(displayedUserindex).abbreviation
            tempwish.comment = ""
            tempwish.entryDate = DateTime.Now
            tempwish.wishDate = selectedDate
            tempwish.hasError = False
        Else
            tempwish = New clsWish(temp_myCongeList.wishes.wish(mouseHoverWishIndex))
        End If


        ' availHours is copied into a new list, so the form's edits do not reach the wish until it
        ' is accepted.
        AvailHours = New List(Of Boolean)(tempwish.availHours)
        jobs = mysett.getAllPossibleAgentShifts(displayedUserindex, selectedDate)
        x = New frmAvailabilityHours(selectedDate, AvailHours, tempwish.isDoctorVisit, displayedUserindex, jobs)


        ' cancelled, availability, isDoctorVisit and allGreen are read from the form right after
        ' it is constructed.
        If x.cancelled = False Then

            tempwish.availHours = x.availability
            tempwish.isDoctorVisit = x.isDoctorVisit

            If mouseHoverWishIndex = -1 Then

                If x.allGreen = False Then
                    temp_myCongeList.wishes.wish.Add(tempwish)
                    madeCongeWishChanges()
                    redrawMonths()
                End If
            Else
                If x.allGreen = True Then
                    temp_myCongeList.wishes.wish.RemoveAt(mouseHoverWishIndex)
                Else
                    temp_myCongeList.wishes.wish(mouseHoverWishIndex) = New clsWish(tempwish)
                End If
                madeCongeWishChanges()
                redrawMonths()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Keeps the context menu and both drop-downs open while shift items are ticked. OK and Cancel
    ''' switch auto-close back on.
    ''' </summary>
    Private Sub handler_mnu_WishPasDe_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        cmsImage.AutoClose = False
        mnu_Wish.DropDown.AutoClose = False
        mnu_WishPasDe.DropDown.AutoClose = False

    End Sub

    ''' <summary>
    ''' RemoveAt shifts the later wish indices down. redrawMonths rebuilds the index tables from the
    ''' changed list.
    ''' </summary>
    Private Sub handler_mnu_WishDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If clickedOnWishIndex = -1 Then Exit Sub

        temp_myCongeList.wishes.wish.RemoveAt(clickedOnWishIndex)

        madeCongeWishChanges()
        redrawMonths()
    End Sub

    Private Sub handler_mnu_WishComment_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim text As String

        If clickedOnWishIndex = -1 Then Exit Sub
        text = temp_myCongeList.wishes.wish(clickedOnWishIndex).comment
        text = InputBox("Enter comment:", "Please enter a comment for this wish", text)
        temp_myCongeList.wishes.wish(clickedOnWishIndex).comment = text
        madeCongeWishChanges()
    End Sub
    ''' <summary>
    ''' A new wish is created only when no wish was clicked, with the ticked abbreviations as its
    ''' pasdelist. Auto-close is restored on all three menus before the menu closes.
    ''' </summary>
    Private Sub handler_mnu_ToolStripMenuItemOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If clickedOnWishIndex = -1 Then
            Dim tempWish As clsWish
            tempWish = New clsWish
            Dim index As Integer

            With tempWish
                .agent = mysett.agents.agents(displayedUserindex).abbreviation
                .wishDate = selectedDate
                .entryDate = DateTime.Now
                .pasdelist.Clear()
                ' With 4 shift items the drop-down holds 7 entries (4 items, a separator, OK and
                ' Cancel), so the index runs from 0 to 4 over mnu_WishPasDeShift.
                For index = 0 To mnu_WishPasDe.DropDownItems.Count - 3
                    If mnu_WishPasDeShift(index).Checked = True Then
                        .pasdelist.Add(mnu_WishPasDeShift(index).Text)
                    End If
                Next

            End With

            temp_myCongeList.wishes.wish.Add(tempWish)
            madeCongeWishChanges()
            ' Points the clicked index at the wish just added, which is the last in the list.
            clickedOnWishIndex = temp_myCongeList.wishes.wish.Count - 1

        End If

        mnu_WishPasDe.DropDown.AutoClose = True
        mnu_Wish.DropDown.AutoClose = True

        redrawMonths()
        cmsImage.AutoClose = True
        cmsImage.Close()


    End Sub
    ''' <summary>
    ''' Restores the auto-close switched off by the pas de handler and closes the menu without
    ''' storing anything.
    ''' </summary>
    Private Sub handler_mnu_ToolStripMenuItemCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnu_WishPasDe.DropDown.AutoClose = True
        mnu_Wish.DropDown.AutoClose = True
        cmsImage.AutoClose = True
        cmsImage.Close()

    End Sub
    ''' <summary>
    ''' Each approval handler sets one state on the congé under the pointer and redraws all views.
    ''' The four handlers differ only in the state they set.
    ''' </summary>
    Private Sub handler_mnu_hod_Pending_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If mouseHoverCongeIndex <> -1 Then
            temp_myCongeList.conges.conge(mouseHoverCongeIndex).hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Pending
            madeCongeWishChanges()
            redrawMonths()
        End If
    End Sub
    Private Sub handler_mnu_hod_Ongoing_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If mouseHoverCongeIndex <> -1 Then
            temp_myCongeList.conges.conge(mouseHoverCongeIndex).hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Ongoing
            madeCongeWishChanges()
            redrawMonths()
        End If
    End Sub
    Private Sub handler_mnu_hod_Accepted_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If mouseHoverCongeIndex <> -1 Then
            temp_myCongeList.conges.conge(mouseHoverCongeIndex).hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Approved
            madeCongeWishChanges()
            redrawMonths()
        End If
    End Sub
    Private Sub handler_mnu_hod_Declined_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If mouseHoverCongeIndex <> -1 Then
            temp_myCongeList.conges.conge(mouseHoverCongeIndex).hodApproval = clsConge.clsCongeHodApproval.Conge_HodApp_Declined
            madeCongeWishChanges()
            redrawMonths()
        End If
    End Sub
    ''' <summary>
    ''' Sets frmCongeWish.madeChanges. The edit handlers call this after changing temp_myCongeList.
    ''' </summary>
    Private Sub madeCongeWishChanges()
        frmCongeWish.madeChanges = True
    End Sub
End Class
