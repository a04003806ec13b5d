Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabSettings = New System.Windows.Forms.TabControl()
        Me.sstSettings = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLogin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLoggedUsers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.imgSettings = New System.Windows.Forms.ImageList(Me.components)
        Me.tabShiftTypes = New System.Windows.Forms.TabPage()
        Me.tlpShiftMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tlpShiftSub = New System.Windows.Forms.TableLayoutPanel()
        Me.lbShiftType = New System.Windows.Forms.ListBox()
        Me.pnlShifts = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbShiftTypeName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbShiftTypeAbbreviation = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbShiftTypeStart = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbShiftTypeEnd = New System.Windows.Forms.TextBox()
        Me.chkShiftTypeNextDay = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblShiftTypeDuration = New System.Windows.Forms.Label()
        Me.cbShiftTypePasDe = New System.Windows.Forms.CheckBox()
        Me.cbShiftTypeHiddenInSelector = New System.Windows.Forms.CheckBox()
        Me.lblSiftTypeTimesUsed = New System.Windows.Forms.Label()
        Me.btnShiftTypeAdd = New System.Windows.Forms.Button()
        Me.btnShiftTypeChange = New System.Windows.Forms.Button()
        Me.btnShiftTypeClear = New System.Windows.Forms.Button()
        Me.tabOfficeTypes = New System.Windows.Forms.TabPage()
        Me.tlpOfficeMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tlpOfficeSub = New System.Windows.Forms.TableLayoutPanel()
        Me.lbOfficeType = New System.Windows.Forms.ListBox()
        Me.pnlOffices = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbOfficeTypeName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbOfficeTypeAbbreviation = New System.Windows.Forms.TextBox()
        Me.cbOfficeTypeRestr = New System.Windows.Forms.CheckBox()
        Me.cbOfficeOperational = New System.Windows.Forms.CheckBox()
        Me.cbOfficeWorking = New System.Windows.Forms.CheckBox()
        Me.cbOfficeType_reqCA = New System.Windows.Forms.CheckBox()
        Me.pnlCA = New System.Windows.Forms.Panel()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.tbCA_ValidMonths = New System.Windows.Forms.TextBox()
        Me.lblOfficeTypeTimesUsed = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.dgvOfficeTypes = New System.Windows.Forms.DataGridView()
        Me.btnOfficeTypeAdd = New System.Windows.Forms.Button()
        Me.btnOfficeTypeChange = New System.Windows.Forms.Button()
        Me.btnOfficeTypeClear = New System.Windows.Forms.Button()
        Me.TabAgents = New System.Windows.Forms.TabPage()
        Me.tlpAgentsMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tlpAgentsSub = New System.Windows.Forms.TableLayoutPanel()
        Me.lbAgents = New System.Windows.Forms.ListBox()
        Me.pnlAgents = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbAgentName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbAgentForename = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbAgentAbbreviation = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tbAgentAbbreviationShort = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tbAgentAbbreviationCTIE = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbAgentDOB = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cbAgentShiftplanManager = New System.Windows.Forms.CheckBox()
        Me.cbAgentCongeManager = New System.Windows.Forms.CheckBox()
        Me.cbAgentExtraSoldeManager = New System.Windows.Forms.CheckBox()
        Me.cbAgentSettingsManager = New System.Windows.Forms.CheckBox()
        Me.cbAgentMeetingManager = New System.Windows.Forms.CheckBox()
        Me.cbisCompetenceAssessor = New System.Windows.Forms.CheckBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cbAgentVirtual = New System.Windows.Forms.CheckBox()
        Me.cbAgentCongeCounted = New System.Windows.Forms.CheckBox()
        Me.cbAgentReadOnly = New System.Windows.Forms.CheckBox()
        Me.btnHelp1 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnWorkingPeriodAdd = New System.Windows.Forms.Button()
        Me.dgvAgentHistory = New System.Windows.Forms.DataGridView()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnAgentAdd = New System.Windows.Forms.Button()
        Me.btnAgentChange = New System.Windows.Forms.Button()
        Me.btnAgentClear = New System.Windows.Forms.Button()
        Me.tabOther = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbAgentOrder = New System.Windows.Forms.ListBox()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.tbTraineeSuffix = New System.Windows.Forms.TextBox()
        Me.gbCongeWishLimiter = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.tb_max_agentwishes_per_year = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.tb_max_agentwishes_per_month = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.tb_max_totalwishes_per_month = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.tb_max_agentconge_granted = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.tb_max_agentconge_possible = New System.Windows.Forms.TextBox()
        Me.tabHolidays = New System.Windows.Forms.TabPage()
        Me.tlpHolidaysMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tlpHolidaysSub = New System.Windows.Forms.TableLayoutPanel()
        Me.lbHolidays = New System.Windows.Forms.ListBox()
        Me.pnlHolidays = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tbHolidayName = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.tbHolidayStartDate = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tbHolidayEndDate = New System.Windows.Forms.TextBox()
        Me.btnHoldidayAdd = New System.Windows.Forms.Button()
        Me.btnHolidayChange = New System.Windows.Forms.Button()
        Me.btnHolidayClear = New System.Windows.Forms.Button()
        Me.tabLike = New System.Windows.Forms.TabPage()
        Me.tlpLikes = New System.Windows.Forms.TableLayoutPanel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbLikeSettings = New System.Windows.Forms.ListBox()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.tbLikeCode = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.tbLikeDescription = New System.Windows.Forms.TextBox()
        Me.btnLikesAdd = New System.Windows.Forms.Button()
        Me.btnLikesChange = New System.Windows.Forms.Button()
        Me.btnLikesClear = New System.Windows.Forms.Button()
        Me.tabRequirements = New System.Windows.Forms.TabPage()
        Me.tlpRequiremntsMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tlpRequirementsSub = New System.Windows.Forms.TableLayoutPanel()
        Me.lbRequirements = New System.Windows.Forms.ListBox()
        Me.pnlRequirements = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tbRequirementName = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbRequirementAbbreviation = New System.Windows.Forms.TextBox()
        Me.dgvRequirements = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cbRequirementOffice = New System.Windows.Forms.ComboBox()
        Me.cbRequirementShift = New System.Windows.Forms.ComboBox()
        Me.btnRequirementAdd = New System.Windows.Forms.Button()
        Me.btnRequirementChange = New System.Windows.Forms.Button()
        Me.btnRequirementClearCell = New System.Windows.Forms.Button()
        Me.lblRequirementsInfo = New System.Windows.Forms.Label()
        Me.tabColors = New System.Windows.Forms.TabPage()
        Me.tlpColors = New System.Windows.Forms.TableLayoutPanel()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlEditColor = New System.Windows.Forms.Panel()
        Me.flpColors = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.tabDelete = New System.Windows.Forms.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.tabSave = New System.Windows.Forms.TabPage()
        Me.tlpSettingsMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSettingsInfo = New System.Windows.Forms.Label()
        Me.btnSaveChanges = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tabSettings.SuspendLayout()
        Me.sstSettings.SuspendLayout()
        Me.tabShiftTypes.SuspendLayout()
        Me.tlpShiftMain.SuspendLayout()
        Me.tlpShiftSub.SuspendLayout()
        Me.pnlShifts.SuspendLayout()
        Me.tabOfficeTypes.SuspendLayout()
        Me.tlpOfficeMain.SuspendLayout()
        Me.tlpOfficeSub.SuspendLayout()
        Me.pnlOffices.SuspendLayout()
        Me.pnlCA.SuspendLayout()
        Me.TabAgents.SuspendLayout()
        Me.tlpAgentsMain.SuspendLayout()
        Me.tlpAgentsSub.SuspendLayout()
        Me.pnlAgents.SuspendLayout()
        Me.tabOther.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbCongeWishLimiter.SuspendLayout()
        Me.tabHolidays.SuspendLayout()
        Me.tlpHolidaysMain.SuspendLayout()
        Me.tlpHolidaysSub.SuspendLayout()
        Me.pnlHolidays.SuspendLayout()
        Me.tabLike.SuspendLayout()
        Me.tlpLikes.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.tabRequirements.SuspendLayout()
        Me.tlpRequiremntsMain.SuspendLayout()
        Me.tlpRequirementsSub.SuspendLayout()
        Me.pnlRequirements.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabColors.SuspendLayout()
        Me.tlpColors.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlEditColor.SuspendLayout()
        Me.tabDelete.SuspendLayout()
        Me.tabSave.SuspendLayout()
        Me.tlpSettingsMain.SuspendLayout()
        CType(Me.dgvOfficeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAgentHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvRequirements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.tabShiftTypes)
        Me.tabSettings.Controls.Add(Me.tabOfficeTypes)
        Me.tabSettings.Controls.Add(Me.TabAgents)
        Me.tabSettings.Controls.Add(Me.tabOther)
        Me.tabSettings.Controls.Add(Me.tabHolidays)
        Me.tabSettings.Controls.Add(Me.tabLike)
        Me.tabSettings.Controls.Add(Me.tabRequirements)
        Me.tabSettings.Controls.Add(Me.tabColors)
        Me.tabSettings.Controls.Add(Me.tabDelete)
        Me.tabSettings.Controls.Add(Me.tabSave)
        Me.tabSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.SelectedIndex = 0
        Me.tabSettings.Size = New System.Drawing.Size(1184, 729)
        Me.tabSettings.TabIndex = 0
        '
        'sstSettings
        '
        Me.sstSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tslLogin, Me.tslChangeUser, Me.tslLoggedUsers})
        Me.sstSettings.Location = New System.Drawing.Point(0, 729)
        Me.sstSettings.Name = "sstSettings"
        Me.sstSettings.Size = New System.Drawing.Size(1184, 24)
        Me.sstSettings.TabIndex = 1
        Me.sstSettings.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(33, 19)
        Me.ToolStripStatusLabel1.Text = "User:"
        '
        'tslLogin
        '
        Me.tslLogin.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslLogin.Name = "tslLogin"
        Me.tslLogin.Size = New System.Drawing.Size(12, 19)
        Me.tslLogin.Text = "-"
        '
        'tslChangeUser
        '
        Me.tslChangeUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tslChangeUser.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslChangeUser.Name = "tslChangeUser"
        Me.tslChangeUser.Size = New System.Drawing.Size(78, 19)
        Me.tslChangeUser.Text = "Change User"
        '
        'tslLoggedUsers
        '
        Me.tslLoggedUsers.Name = "tslLoggedUsers"
        Me.tslLoggedUsers.Size = New System.Drawing.Size(119, 19)
        Me.tslLoggedUsers.Text = "-"
        '
        'imgSettings
        '
        Me.imgSettings.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgSettings.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgSettings.TransparentColor = System.Drawing.Color.Transparent
        '
        'tabShiftTypes
        '
        Me.tabShiftTypes.Controls.Add(Me.tlpShiftMain)
        Me.tabShiftTypes.Location = New System.Drawing.Point(4, 25)
        Me.tabShiftTypes.Name = "tabShiftTypes"
        Me.tabShiftTypes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabShiftTypes.Size = New System.Drawing.Size(1176, 700)
        Me.tabShiftTypes.TabIndex = 0
        Me.tabShiftTypes.Text = "Shift types"
        Me.tabShiftTypes.UseVisualStyleBackColor = True
        '
        'tlpShiftMain
        '
        Me.tlpShiftMain.Controls.Add(Me.Label1, 0, 0)
        Me.tlpShiftMain.Controls.Add(Me.tlpShiftSub, 0, 1)
        Me.tlpShiftMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpShiftMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftMain.ColumnCount = 1
        Me.tlpShiftMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpShiftMain.Location = New System.Drawing.Point(3, 3)
        Me.tlpShiftMain.Name = "tlpShiftMain"
        Me.tlpShiftMain.RowCount = 2
        Me.tlpShiftMain.Size = New System.Drawing.Size(1170, 694)
        Me.tlpShiftMain.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Shift types"
        '
        'tlpShiftSub
        '
        Me.tlpShiftSub.Controls.Add(Me.lbShiftType, 0, 0)
        Me.tlpShiftSub.Controls.Add(Me.pnlShifts, 1, 0)
        Me.tlpShiftSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.tlpShiftSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftSub.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftSub.ColumnCount = 2
        Me.tlpShiftSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpShiftSub.Location = New System.Drawing.Point(3, 35)
        Me.tlpShiftSub.Name = "tlpShiftSub"
        Me.tlpShiftSub.RowCount = 1
        Me.tlpShiftSub.Size = New System.Drawing.Size(1164, 656)
        Me.tlpShiftSub.TabIndex = 1
        '
        'lbShiftType
        '
        Me.lbShiftType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbShiftType.FormattingEnabled = True
        Me.lbShiftType.IntegralHeight = False
        Me.lbShiftType.ItemHeight = 16
        Me.lbShiftType.Location = New System.Drawing.Point(3, 3)
        Me.lbShiftType.Name = "lbShiftType"
        Me.lbShiftType.Size = New System.Drawing.Size(224, 650)
        Me.lbShiftType.TabIndex = 0
        '
        'pnlShifts
        '
        Me.pnlShifts.Controls.Add(Me.Label2)
        Me.pnlShifts.Controls.Add(Me.tbShiftTypeName)
        Me.pnlShifts.Controls.Add(Me.Label3)
        Me.pnlShifts.Controls.Add(Me.tbShiftTypeAbbreviation)
        Me.pnlShifts.Controls.Add(Me.Label4)
        Me.pnlShifts.Controls.Add(Me.tbShiftTypeStart)
        Me.pnlShifts.Controls.Add(Me.Label5)
        Me.pnlShifts.Controls.Add(Me.tbShiftTypeEnd)
        Me.pnlShifts.Controls.Add(Me.chkShiftTypeNextDay)
        Me.pnlShifts.Controls.Add(Me.Label19)
        Me.pnlShifts.Controls.Add(Me.lblShiftTypeDuration)
        Me.pnlShifts.Controls.Add(Me.cbShiftTypePasDe)
        Me.pnlShifts.Controls.Add(Me.cbShiftTypeHiddenInSelector)
        Me.pnlShifts.Controls.Add(Me.lblSiftTypeTimesUsed)
        Me.pnlShifts.Controls.Add(Me.btnShiftTypeAdd)
        Me.pnlShifts.Controls.Add(Me.btnShiftTypeChange)
        Me.pnlShifts.Controls.Add(Me.btnShiftTypeClear)
        Me.pnlShifts.AutoScroll = True
        Me.pnlShifts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlShifts.Location = New System.Drawing.Point(233, 3)
        Me.pnlShifts.Name = "pnlShifts"
        Me.pnlShifts.Size = New System.Drawing.Size(928, 650)
        Me.pnlShifts.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name"
        '
        'tbShiftTypeName
        '
        Me.tbShiftTypeName.Location = New System.Drawing.Point(140, 10)
        Me.tbShiftTypeName.Name = "tbShiftTypeName"
        Me.tbShiftTypeName.Size = New System.Drawing.Size(200, 23)
        Me.tbShiftTypeName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Abbreviation"
        '
        'tbShiftTypeAbbreviation
        '
        Me.tbShiftTypeAbbreviation.Location = New System.Drawing.Point(140, 40)
        Me.tbShiftTypeAbbreviation.Name = "tbShiftTypeAbbreviation"
        Me.tbShiftTypeAbbreviation.Size = New System.Drawing.Size(80, 23)
        Me.tbShiftTypeAbbreviation.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Start (HH:mm)"
        '
        'tbShiftTypeStart
        '
        Me.tbShiftTypeStart.Location = New System.Drawing.Point(140, 70)
        Me.tbShiftTypeStart.Name = "tbShiftTypeStart"
        Me.tbShiftTypeStart.Size = New System.Drawing.Size(60, 23)
        Me.tbShiftTypeStart.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "End (HH:mm)"
        '
        'tbShiftTypeEnd
        '
        Me.tbShiftTypeEnd.Location = New System.Drawing.Point(140, 100)
        Me.tbShiftTypeEnd.Name = "tbShiftTypeEnd"
        Me.tbShiftTypeEnd.Size = New System.Drawing.Size(60, 23)
        Me.tbShiftTypeEnd.TabIndex = 7
        '
        'chkShiftTypeNextDay
        '
        Me.chkShiftTypeNextDay.AutoSize = True
        Me.chkShiftTypeNextDay.Location = New System.Drawing.Point(215, 102)
        Me.chkShiftTypeNextDay.Name = "chkShiftTypeNextDay"
        Me.chkShiftTypeNextDay.TabIndex = 8
        Me.chkShiftTypeNextDay.Text = "ends the next day"
        Me.chkShiftTypeNextDay.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 133)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Duration"
        '
        'lblShiftTypeDuration
        '
        Me.lblShiftTypeDuration.AutoSize = True
        Me.lblShiftTypeDuration.Location = New System.Drawing.Point(140, 133)
        Me.lblShiftTypeDuration.Name = "lblShiftTypeDuration"
        Me.lblShiftTypeDuration.TabIndex = 10
        Me.lblShiftTypeDuration.Text = "-"
        '
        'cbShiftTypePasDe
        '
        Me.cbShiftTypePasDe.AutoSize = True
        Me.cbShiftTypePasDe.Location = New System.Drawing.Point(10, 160)
        Me.cbShiftTypePasDe.Name = "cbShiftTypePasDe"
        Me.cbShiftTypePasDe.TabIndex = 11
        Me.cbShiftTypePasDe.Text = "can be a 'pas de' wish"
        Me.cbShiftTypePasDe.UseVisualStyleBackColor = True
        '
        'cbShiftTypeHiddenInSelector
        '
        Me.cbShiftTypeHiddenInSelector.AutoSize = True
        Me.cbShiftTypeHiddenInSelector.Location = New System.Drawing.Point(10, 185)
        Me.cbShiftTypeHiddenInSelector.Name = "cbShiftTypeHiddenInSelector"
        Me.cbShiftTypeHiddenInSelector.TabIndex = 12
        Me.cbShiftTypeHiddenInSelector.Text = "hidden in the shift selector"
        Me.cbShiftTypeHiddenInSelector.UseVisualStyleBackColor = True
        '
        'lblSiftTypeTimesUsed
        '
        Me.lblSiftTypeTimesUsed.AutoSize = True
        Me.lblSiftTypeTimesUsed.Location = New System.Drawing.Point(10, 215)
        Me.lblSiftTypeTimesUsed.Name = "lblSiftTypeTimesUsed"
        Me.lblSiftTypeTimesUsed.TabIndex = 13
        Me.lblSiftTypeTimesUsed.Text = ""
        '
        'btnShiftTypeAdd
        '
        Me.btnShiftTypeAdd.Location = New System.Drawing.Point(10, 245)
        Me.btnShiftTypeAdd.Name = "btnShiftTypeAdd"
        Me.btnShiftTypeAdd.Size = New System.Drawing.Size(90, 28)
        Me.btnShiftTypeAdd.TabIndex = 14
        Me.btnShiftTypeAdd.Text = "Add"
        Me.btnShiftTypeAdd.UseVisualStyleBackColor = True
        '
        'btnShiftTypeChange
        '
        Me.btnShiftTypeChange.Enabled = False
        Me.btnShiftTypeChange.Location = New System.Drawing.Point(110, 245)
        Me.btnShiftTypeChange.Name = "btnShiftTypeChange"
        Me.btnShiftTypeChange.Size = New System.Drawing.Size(90, 28)
        Me.btnShiftTypeChange.TabIndex = 15
        Me.btnShiftTypeChange.Text = "Change"
        Me.btnShiftTypeChange.UseVisualStyleBackColor = True
        '
        'btnShiftTypeClear
        '
        Me.btnShiftTypeClear.Location = New System.Drawing.Point(210, 245)
        Me.btnShiftTypeClear.Name = "btnShiftTypeClear"
        Me.btnShiftTypeClear.Size = New System.Drawing.Size(90, 28)
        Me.btnShiftTypeClear.TabIndex = 16
        Me.btnShiftTypeClear.Text = "Clear"
        Me.btnShiftTypeClear.UseVisualStyleBackColor = True
        '
        'tabOfficeTypes
        '
        Me.tabOfficeTypes.Controls.Add(Me.tlpOfficeMain)
        Me.tabOfficeTypes.Location = New System.Drawing.Point(4, 25)
        Me.tabOfficeTypes.Name = "tabOfficeTypes"
        Me.tabOfficeTypes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOfficeTypes.Size = New System.Drawing.Size(1176, 700)
        Me.tabOfficeTypes.TabIndex = 1
        Me.tabOfficeTypes.Text = "Office types"
        Me.tabOfficeTypes.UseVisualStyleBackColor = True
        '
        'tlpOfficeMain
        '
        Me.tlpOfficeMain.Controls.Add(Me.Label6, 0, 0)
        Me.tlpOfficeMain.Controls.Add(Me.tlpOfficeSub, 0, 1)
        Me.tlpOfficeMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOfficeMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpOfficeMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOfficeMain.ColumnCount = 1
        Me.tlpOfficeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOfficeMain.Location = New System.Drawing.Point(3, 3)
        Me.tlpOfficeMain.Name = "tlpOfficeMain"
        Me.tlpOfficeMain.RowCount = 2
        Me.tlpOfficeMain.Size = New System.Drawing.Size(1170, 694)
        Me.tlpOfficeMain.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Office types"
        '
        'tlpOfficeSub
        '
        Me.tlpOfficeSub.Controls.Add(Me.lbOfficeType, 0, 0)
        Me.tlpOfficeSub.Controls.Add(Me.pnlOffices, 1, 0)
        Me.tlpOfficeSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.tlpOfficeSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOfficeSub.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOfficeSub.ColumnCount = 2
        Me.tlpOfficeSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOfficeSub.Location = New System.Drawing.Point(3, 35)
        Me.tlpOfficeSub.Name = "tlpOfficeSub"
        Me.tlpOfficeSub.RowCount = 1
        Me.tlpOfficeSub.Size = New System.Drawing.Size(1164, 656)
        Me.tlpOfficeSub.TabIndex = 1
        '
        'lbOfficeType
        '
        Me.lbOfficeType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbOfficeType.FormattingEnabled = True
        Me.lbOfficeType.IntegralHeight = False
        Me.lbOfficeType.ItemHeight = 16
        Me.lbOfficeType.Location = New System.Drawing.Point(3, 3)
        Me.lbOfficeType.Name = "lbOfficeType"
        Me.lbOfficeType.Size = New System.Drawing.Size(224, 650)
        Me.lbOfficeType.TabIndex = 0
        '
        'pnlOffices
        '
        Me.pnlOffices.Controls.Add(Me.Label7)
        Me.pnlOffices.Controls.Add(Me.tbOfficeTypeName)
        Me.pnlOffices.Controls.Add(Me.Label8)
        Me.pnlOffices.Controls.Add(Me.tbOfficeTypeAbbreviation)
        Me.pnlOffices.Controls.Add(Me.cbOfficeTypeRestr)
        Me.pnlOffices.Controls.Add(Me.cbOfficeOperational)
        Me.pnlOffices.Controls.Add(Me.cbOfficeWorking)
        Me.pnlOffices.Controls.Add(Me.cbOfficeType_reqCA)
        Me.pnlOffices.Controls.Add(Me.pnlCA)
        Me.pnlOffices.Controls.Add(Me.lblOfficeTypeTimesUsed)
        Me.pnlOffices.Controls.Add(Me.Label9)
        Me.pnlOffices.Controls.Add(Me.Label43)
        Me.pnlOffices.Controls.Add(Me.dgvOfficeTypes)
        Me.pnlOffices.Controls.Add(Me.btnOfficeTypeAdd)
        Me.pnlOffices.Controls.Add(Me.btnOfficeTypeChange)
        Me.pnlOffices.Controls.Add(Me.btnOfficeTypeClear)
        Me.pnlOffices.AutoScroll = True
        Me.pnlOffices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOffices.Location = New System.Drawing.Point(233, 3)
        Me.pnlOffices.Name = "pnlOffices"
        Me.pnlOffices.Size = New System.Drawing.Size(928, 650)
        Me.pnlOffices.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Name"
        '
        'tbOfficeTypeName
        '
        Me.tbOfficeTypeName.Location = New System.Drawing.Point(140, 10)
        Me.tbOfficeTypeName.Name = "tbOfficeTypeName"
        Me.tbOfficeTypeName.Size = New System.Drawing.Size(200, 23)
        Me.tbOfficeTypeName.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Abbreviation"
        '
        'tbOfficeTypeAbbreviation
        '
        Me.tbOfficeTypeAbbreviation.Location = New System.Drawing.Point(140, 40)
        Me.tbOfficeTypeAbbreviation.Name = "tbOfficeTypeAbbreviation"
        Me.tbOfficeTypeAbbreviation.Size = New System.Drawing.Size(80, 23)
        Me.tbOfficeTypeAbbreviation.TabIndex = 3
        '
        'cbOfficeTypeRestr
        '
        Me.cbOfficeTypeRestr.AutoSize = True
        Me.cbOfficeTypeRestr.Location = New System.Drawing.Point(10, 72)
        Me.cbOfficeTypeRestr.Name = "cbOfficeTypeRestr"
        Me.cbOfficeTypeRestr.TabIndex = 4
        Me.cbOfficeTypeRestr.Text = "restricted (only agents allowed in their working period)"
        Me.cbOfficeTypeRestr.UseVisualStyleBackColor = True
        '
        'cbOfficeOperational
        '
        Me.cbOfficeOperational.AutoSize = True
        Me.cbOfficeOperational.Location = New System.Drawing.Point(10, 96)
        Me.cbOfficeOperational.Name = "cbOfficeOperational"
        Me.cbOfficeOperational.TabIndex = 5
        Me.cbOfficeOperational.Text = "operational office"
        Me.cbOfficeOperational.UseVisualStyleBackColor = True
        '
        'cbOfficeWorking
        '
        Me.cbOfficeWorking.AutoSize = True
        Me.cbOfficeWorking.Location = New System.Drawing.Point(10, 120)
        Me.cbOfficeWorking.Name = "cbOfficeWorking"
        Me.cbOfficeWorking.TabIndex = 6
        Me.cbOfficeWorking.Text = "working office"
        Me.cbOfficeWorking.UseVisualStyleBackColor = True
        '
        'cbOfficeType_reqCA
        '
        Me.cbOfficeType_reqCA.AutoSize = True
        Me.cbOfficeType_reqCA.Location = New System.Drawing.Point(10, 144)
        Me.cbOfficeType_reqCA.Name = "cbOfficeType_reqCA"
        Me.cbOfficeType_reqCA.TabIndex = 7
        Me.cbOfficeType_reqCA.Text = "requires a competence assessment"
        Me.cbOfficeType_reqCA.UseVisualStyleBackColor = True
        '
        'pnlCA
        '
        Me.pnlCA.Controls.Add(Me.Label44)
        Me.pnlCA.Controls.Add(Me.tbCA_ValidMonths)
        Me.pnlCA.Location = New System.Drawing.Point(270, 138)
        Me.pnlCA.Name = "pnlCA"
        Me.pnlCA.Size = New System.Drawing.Size(220, 30)
        Me.pnlCA.TabIndex = 8
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(3, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "valid for (months)"
        '
        'tbCA_ValidMonths
        '
        Me.tbCA_ValidMonths.Enabled = False
        Me.tbCA_ValidMonths.Location = New System.Drawing.Point(140, 3)
        Me.tbCA_ValidMonths.Name = "tbCA_ValidMonths"
        Me.tbCA_ValidMonths.Size = New System.Drawing.Size(50, 23)
        Me.tbCA_ValidMonths.TabIndex = 1
        Me.tbCA_ValidMonths.Text = "0"
        '
        'lblOfficeTypeTimesUsed
        '
        Me.lblOfficeTypeTimesUsed.AutoSize = True
        Me.lblOfficeTypeTimesUsed.Location = New System.Drawing.Point(10, 175)
        Me.lblOfficeTypeTimesUsed.Name = "lblOfficeTypeTimesUsed"
        Me.lblOfficeTypeTimesUsed.TabIndex = 9
        Me.lblOfficeTypeTimesUsed.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Possible shifts"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(140, 201)
        Me.Label43.Name = "Label43"
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "(tick the shift and its days; double-click 'display' to choose the colours)"
        '
        'dgvOfficeTypes
        '
        Me.dgvOfficeTypes.AllowUserToAddRows = False
        Me.dgvOfficeTypes.AllowUserToDeleteRows = False
        Me.dgvOfficeTypes.AllowUserToResizeRows = False
        Me.dgvOfficeTypes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOfficeTypes.Location = New System.Drawing.Point(10, 222)
        Me.dgvOfficeTypes.MultiSelect = False
        Me.dgvOfficeTypes.Name = "dgvOfficeTypes"
        Me.dgvOfficeTypes.RowHeadersVisible = False
        Me.dgvOfficeTypes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvOfficeTypes.Size = New System.Drawing.Size(560, 330)
        Me.dgvOfficeTypes.TabIndex = 12
        '
        'btnOfficeTypeAdd
        '
        Me.btnOfficeTypeAdd.Location = New System.Drawing.Point(10, 562)
        Me.btnOfficeTypeAdd.Name = "btnOfficeTypeAdd"
        Me.btnOfficeTypeAdd.Size = New System.Drawing.Size(90, 28)
        Me.btnOfficeTypeAdd.TabIndex = 13
        Me.btnOfficeTypeAdd.Text = "Add"
        Me.btnOfficeTypeAdd.UseVisualStyleBackColor = True
        '
        'btnOfficeTypeChange
        '
        Me.btnOfficeTypeChange.Enabled = False
        Me.btnOfficeTypeChange.Location = New System.Drawing.Point(110, 562)
        Me.btnOfficeTypeChange.Name = "btnOfficeTypeChange"
        Me.btnOfficeTypeChange.Size = New System.Drawing.Size(90, 28)
        Me.btnOfficeTypeChange.TabIndex = 14
        Me.btnOfficeTypeChange.Text = "Change"
        Me.btnOfficeTypeChange.UseVisualStyleBackColor = True
        '
        'btnOfficeTypeClear
        '
        Me.btnOfficeTypeClear.Location = New System.Drawing.Point(210, 562)
        Me.btnOfficeTypeClear.Name = "btnOfficeTypeClear"
        Me.btnOfficeTypeClear.Size = New System.Drawing.Size(90, 28)
        Me.btnOfficeTypeClear.TabIndex = 15
        Me.btnOfficeTypeClear.Text = "Clear"
        Me.btnOfficeTypeClear.UseVisualStyleBackColor = True
        '
        'TabAgents
        '
        Me.TabAgents.Controls.Add(Me.tlpAgentsMain)
        Me.TabAgents.Location = New System.Drawing.Point(4, 25)
        Me.TabAgents.Name = "TabAgents"
        Me.TabAgents.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAgents.Size = New System.Drawing.Size(1176, 700)
        Me.TabAgents.TabIndex = 2
        Me.TabAgents.Text = "Agents"
        Me.TabAgents.UseVisualStyleBackColor = True
        '
        'tlpAgentsMain
        '
        Me.tlpAgentsMain.Controls.Add(Me.Label10, 0, 0)
        Me.tlpAgentsMain.Controls.Add(Me.tlpAgentsSub, 0, 1)
        Me.tlpAgentsMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAgentsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpAgentsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAgentsMain.ColumnCount = 1
        Me.tlpAgentsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAgentsMain.Location = New System.Drawing.Point(3, 3)
        Me.tlpAgentsMain.Name = "tlpAgentsMain"
        Me.tlpAgentsMain.RowCount = 2
        Me.tlpAgentsMain.Size = New System.Drawing.Size(1170, 694)
        Me.tlpAgentsMain.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Agents"
        '
        'tlpAgentsSub
        '
        Me.tlpAgentsSub.Controls.Add(Me.lbAgents, 0, 0)
        Me.tlpAgentsSub.Controls.Add(Me.pnlAgents, 1, 0)
        Me.tlpAgentsSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.tlpAgentsSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAgentsSub.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAgentsSub.ColumnCount = 2
        Me.tlpAgentsSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAgentsSub.Location = New System.Drawing.Point(3, 35)
        Me.tlpAgentsSub.Name = "tlpAgentsSub"
        Me.tlpAgentsSub.RowCount = 1
        Me.tlpAgentsSub.Size = New System.Drawing.Size(1164, 656)
        Me.tlpAgentsSub.TabIndex = 1
        '
        'lbAgents
        '
        Me.lbAgents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAgents.FormattingEnabled = True
        Me.lbAgents.IntegralHeight = False
        Me.lbAgents.ItemHeight = 16
        Me.lbAgents.Location = New System.Drawing.Point(3, 3)
        Me.lbAgents.Name = "lbAgents"
        Me.lbAgents.Size = New System.Drawing.Size(224, 650)
        Me.lbAgents.TabIndex = 0
        '
        'pnlAgents
        '
        Me.pnlAgents.Controls.Add(Me.Label11)
        Me.pnlAgents.Controls.Add(Me.tbAgentName)
        Me.pnlAgents.Controls.Add(Me.Label12)
        Me.pnlAgents.Controls.Add(Me.tbAgentForename)
        Me.pnlAgents.Controls.Add(Me.Label13)
        Me.pnlAgents.Controls.Add(Me.tbAgentAbbreviation)
        Me.pnlAgents.Controls.Add(Me.Label29)
        Me.pnlAgents.Controls.Add(Me.tbAgentAbbreviationShort)
        Me.pnlAgents.Controls.Add(Me.Label16)
        Me.pnlAgents.Controls.Add(Me.tbAgentAbbreviationCTIE)
        Me.pnlAgents.Controls.Add(Me.Label14)
        Me.pnlAgents.Controls.Add(Me.tbAgentDOB)
        Me.pnlAgents.Controls.Add(Me.Label47)
        Me.pnlAgents.Controls.Add(Me.Label30)
        Me.pnlAgents.Controls.Add(Me.cbAgentShiftplanManager)
        Me.pnlAgents.Controls.Add(Me.cbAgentCongeManager)
        Me.pnlAgents.Controls.Add(Me.cbAgentExtraSoldeManager)
        Me.pnlAgents.Controls.Add(Me.cbAgentSettingsManager)
        Me.pnlAgents.Controls.Add(Me.cbAgentMeetingManager)
        Me.pnlAgents.Controls.Add(Me.cbisCompetenceAssessor)
        Me.pnlAgents.Controls.Add(Me.Label40)
        Me.pnlAgents.Controls.Add(Me.cbAgentVirtual)
        Me.pnlAgents.Controls.Add(Me.cbAgentCongeCounted)
        Me.pnlAgents.Controls.Add(Me.cbAgentReadOnly)
        Me.pnlAgents.Controls.Add(Me.btnHelp1)
        Me.pnlAgents.Controls.Add(Me.Label17)
        Me.pnlAgents.Controls.Add(Me.btnWorkingPeriodAdd)
        Me.pnlAgents.Controls.Add(Me.dgvAgentHistory)
        Me.pnlAgents.Controls.Add(Me.Label18)
        Me.pnlAgents.Controls.Add(Me.btnAgentAdd)
        Me.pnlAgents.Controls.Add(Me.btnAgentChange)
        Me.pnlAgents.Controls.Add(Me.btnAgentClear)
        Me.pnlAgents.AutoScroll = True
        Me.pnlAgents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAgents.Location = New System.Drawing.Point(233, 3)
        Me.pnlAgents.Name = "pnlAgents"
        Me.pnlAgents.Size = New System.Drawing.Size(928, 650)
        Me.pnlAgents.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Name"
        '
        'tbAgentName
        '
        Me.tbAgentName.Location = New System.Drawing.Point(140, 10)
        Me.tbAgentName.Name = "tbAgentName"
        Me.tbAgentName.Size = New System.Drawing.Size(180, 23)
        Me.tbAgentName.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Forename"
        '
        'tbAgentForename
        '
        Me.tbAgentForename.Location = New System.Drawing.Point(140, 40)
        Me.tbAgentForename.Name = "tbAgentForename"
        Me.tbAgentForename.Size = New System.Drawing.Size(180, 23)
        Me.tbAgentForename.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Abbreviation"
        '
        'tbAgentAbbreviation
        '
        Me.tbAgentAbbreviation.Location = New System.Drawing.Point(140, 70)
        Me.tbAgentAbbreviation.Name = "tbAgentAbbreviation"
        Me.tbAgentAbbreviation.Size = New System.Drawing.Size(80, 23)
        Me.tbAgentAbbreviation.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 103)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "Short abbreviation"
        '
        'tbAgentAbbreviationShort
        '
        Me.tbAgentAbbreviationShort.Location = New System.Drawing.Point(140, 100)
        Me.tbAgentAbbreviationShort.Name = "tbAgentAbbreviationShort"
        Me.tbAgentAbbreviationShort.Size = New System.Drawing.Size(80, 23)
        Me.tbAgentAbbreviationShort.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 133)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "CTIE abbreviation"
        '
        'tbAgentAbbreviationCTIE
        '
        Me.tbAgentAbbreviationCTIE.Location = New System.Drawing.Point(140, 130)
        Me.tbAgentAbbreviationCTIE.Name = "tbAgentAbbreviationCTIE"
        Me.tbAgentAbbreviationCTIE.Size = New System.Drawing.Size(80, 23)
        Me.tbAgentAbbreviationCTIE.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 163)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Date of birth"
        '
        'tbAgentDOB
        '
        Me.tbAgentDOB.Location = New System.Drawing.Point(140, 160)
        Me.tbAgentDOB.Name = "tbAgentDOB"
        Me.tbAgentDOB.Size = New System.Drawing.Size(90, 23)
        Me.tbAgentDOB.TabIndex = 11
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(235, 163)
        Me.Label47.Name = "Label47"
        Me.Label47.TabIndex = 12
        Me.Label47.Text = "dd.MM.yyyy"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(350, 10)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "Rights"
        '
        'cbAgentShiftplanManager
        '
        Me.cbAgentShiftplanManager.AutoSize = True
        Me.cbAgentShiftplanManager.Location = New System.Drawing.Point(350, 32)
        Me.cbAgentShiftplanManager.Name = "cbAgentShiftplanManager"
        Me.cbAgentShiftplanManager.TabIndex = 14
        Me.cbAgentShiftplanManager.Text = "shift plan manager"
        Me.cbAgentShiftplanManager.UseVisualStyleBackColor = True
        '
        'cbAgentCongeManager
        '
        Me.cbAgentCongeManager.AutoSize = True
        Me.cbAgentCongeManager.Location = New System.Drawing.Point(350, 55)
        Me.cbAgentCongeManager.Name = "cbAgentCongeManager"
        Me.cbAgentCongeManager.TabIndex = 15
        Me.cbAgentCongeManager.Text = "congé manager"
        Me.cbAgentCongeManager.UseVisualStyleBackColor = True
        '
        'cbAgentExtraSoldeManager
        '
        Me.cbAgentExtraSoldeManager.AutoSize = True
        Me.cbAgentExtraSoldeManager.Location = New System.Drawing.Point(350, 78)
        Me.cbAgentExtraSoldeManager.Name = "cbAgentExtraSoldeManager"
        Me.cbAgentExtraSoldeManager.TabIndex = 16
        Me.cbAgentExtraSoldeManager.Text = "extra solde manager"
        Me.cbAgentExtraSoldeManager.UseVisualStyleBackColor = True
        '
        'cbAgentSettingsManager
        '
        Me.cbAgentSettingsManager.AutoSize = True
        Me.cbAgentSettingsManager.Location = New System.Drawing.Point(350, 101)
        Me.cbAgentSettingsManager.Name = "cbAgentSettingsManager"
        Me.cbAgentSettingsManager.TabIndex = 17
        Me.cbAgentSettingsManager.Text = "settings manager"
        Me.cbAgentSettingsManager.UseVisualStyleBackColor = True
        '
        'cbAgentMeetingManager
        '
        Me.cbAgentMeetingManager.AutoSize = True
        Me.cbAgentMeetingManager.Location = New System.Drawing.Point(350, 124)
        Me.cbAgentMeetingManager.Name = "cbAgentMeetingManager"
        Me.cbAgentMeetingManager.TabIndex = 18
        Me.cbAgentMeetingManager.Text = "meeting manager"
        Me.cbAgentMeetingManager.UseVisualStyleBackColor = True
        '
        'cbisCompetenceAssessor
        '
        Me.cbisCompetenceAssessor.AutoSize = True
        Me.cbisCompetenceAssessor.Location = New System.Drawing.Point(350, 147)
        Me.cbisCompetenceAssessor.Name = "cbisCompetenceAssessor"
        Me.cbisCompetenceAssessor.TabIndex = 19
        Me.cbisCompetenceAssessor.Text = "competence assessor"
        Me.cbisCompetenceAssessor.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(570, 10)
        Me.Label40.Name = "Label40"
        Me.Label40.TabIndex = 20
        Me.Label40.Text = "Parameters"
        '
        'cbAgentVirtual
        '
        Me.cbAgentVirtual.AutoSize = True
        Me.cbAgentVirtual.Location = New System.Drawing.Point(570, 32)
        Me.cbAgentVirtual.Name = "cbAgentVirtual"
        Me.cbAgentVirtual.TabIndex = 21
        Me.cbAgentVirtual.Text = "virtual agent"
        Me.cbAgentVirtual.UseVisualStyleBackColor = True
        '
        'cbAgentCongeCounted
        '
        Me.cbAgentCongeCounted.AutoSize = True
        Me.cbAgentCongeCounted.Location = New System.Drawing.Point(570, 55)
        Me.cbAgentCongeCounted.Name = "cbAgentCongeCounted"
        Me.cbAgentCongeCounted.TabIndex = 22
        Me.cbAgentCongeCounted.Text = "congé counted"
        Me.cbAgentCongeCounted.UseVisualStyleBackColor = True
        '
        'cbAgentReadOnly
        '
        Me.cbAgentReadOnly.AutoSize = True
        Me.cbAgentReadOnly.Location = New System.Drawing.Point(570, 78)
        Me.cbAgentReadOnly.Name = "cbAgentReadOnly"
        Me.cbAgentReadOnly.TabIndex = 23
        Me.cbAgentReadOnly.Text = "read-only agent"
        Me.cbAgentReadOnly.UseVisualStyleBackColor = True
        '
        'btnHelp1
        '
        Me.btnHelp1.Location = New System.Drawing.Point(570, 105)
        Me.btnHelp1.Name = "btnHelp1"
        Me.btnHelp1.Size = New System.Drawing.Size(28, 28)
        Me.btnHelp1.TabIndex = 24
        Me.btnHelp1.Text = "?"
        Me.btnHelp1.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 200)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "Working periods"
        '
        'btnWorkingPeriodAdd
        '
        Me.btnWorkingPeriodAdd.Location = New System.Drawing.Point(160, 194)
        Me.btnWorkingPeriodAdd.Name = "btnWorkingPeriodAdd"
        Me.btnWorkingPeriodAdd.Size = New System.Drawing.Size(160, 28)
        Me.btnWorkingPeriodAdd.TabIndex = 26
        Me.btnWorkingPeriodAdd.Text = "Add working period"
        Me.btnWorkingPeriodAdd.UseVisualStyleBackColor = True
        '
        'dgvAgentHistory
        '
        Me.dgvAgentHistory.AllowUserToAddRows = False
        Me.dgvAgentHistory.AllowUserToDeleteRows = False
        Me.dgvAgentHistory.AllowUserToResizeRows = False
        Me.dgvAgentHistory.ColumnHeadersHeight = 120
        Me.dgvAgentHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvAgentHistory.Location = New System.Drawing.Point(10, 228)
        Me.dgvAgentHistory.MultiSelect = False
        Me.dgvAgentHistory.Name = "dgvAgentHistory"
        Me.dgvAgentHistory.RowHeadersVisible = False
        Me.dgvAgentHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvAgentHistory.Size = New System.Drawing.Size(900, 300)
        Me.dgvAgentHistory.TabIndex = 27
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 532)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "*1 congé politique of the working period"
        '
        'btnAgentAdd
        '
        Me.btnAgentAdd.Location = New System.Drawing.Point(10, 560)
        Me.btnAgentAdd.Name = "btnAgentAdd"
        Me.btnAgentAdd.Size = New System.Drawing.Size(90, 28)
        Me.btnAgentAdd.TabIndex = 29
        Me.btnAgentAdd.Text = "Add"
        Me.btnAgentAdd.UseVisualStyleBackColor = True
        '
        'btnAgentChange
        '
        Me.btnAgentChange.Enabled = False
        Me.btnAgentChange.Location = New System.Drawing.Point(110, 560)
        Me.btnAgentChange.Name = "btnAgentChange"
        Me.btnAgentChange.Size = New System.Drawing.Size(90, 28)
        Me.btnAgentChange.TabIndex = 30
        Me.btnAgentChange.Text = "Change"
        Me.btnAgentChange.UseVisualStyleBackColor = True
        '
        'btnAgentClear
        '
        Me.btnAgentClear.Location = New System.Drawing.Point(210, 560)
        Me.btnAgentClear.Name = "btnAgentClear"
        Me.btnAgentClear.Size = New System.Drawing.Size(90, 28)
        Me.btnAgentClear.TabIndex = 31
        Me.btnAgentClear.Text = "Clear"
        Me.btnAgentClear.UseVisualStyleBackColor = True
        '
        'tabOther
        '
        Me.tabOther.Controls.Add(Me.Panel3)
        Me.tabOther.Controls.Add(Me.GroupBox1)
        Me.tabOther.Controls.Add(Me.gbCongeWishLimiter)
        Me.tabOther.Location = New System.Drawing.Point(4, 25)
        Me.tabOther.Name = "tabOther"
        Me.tabOther.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOther.Size = New System.Drawing.Size(1176, 700)
        Me.tabOther.TabIndex = 3
        Me.tabOther.Text = "Agent order / general"
        Me.tabOther.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.lbAgentOrder)
        Me.Panel3.Controls.Add(Me.btnMoveUp)
        Me.Panel3.Controls.Add(Me.btnMoveDown)
        Me.Panel3.Controls.Add(Me.Label35)
        Me.Panel3.Location = New System.Drawing.Point(10, 10)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(440, 600)
        Me.Panel3.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(5, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Order of the agents on the shift plan"
        '
        'lbAgentOrder
        '
        Me.lbAgentOrder.FormattingEnabled = True
        Me.lbAgentOrder.IntegralHeight = False
        Me.lbAgentOrder.ItemHeight = 16
        Me.lbAgentOrder.Location = New System.Drawing.Point(5, 30)
        Me.lbAgentOrder.Name = "lbAgentOrder"
        Me.lbAgentOrder.Size = New System.Drawing.Size(340, 520)
        Me.lbAgentOrder.TabIndex = 1
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Location = New System.Drawing.Point(355, 30)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(75, 28)
        Me.btnMoveUp.TabIndex = 2
        Me.btnMoveUp.Text = "Up"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Location = New System.Drawing.Point(355, 66)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(75, 28)
        Me.btnMoveDown.TabIndex = 3
        Me.btnMoveDown.Text = "Down"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(5, 558)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "Select an agent and move it up or down."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.tbTraineeSuffix)
        Me.GroupBox1.Location = New System.Drawing.Point(470, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 70)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General settings"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 33)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Trainee suffix"
        '
        'tbTraineeSuffix
        '
        Me.tbTraineeSuffix.Location = New System.Drawing.Point(320, 30)
        Me.tbTraineeSuffix.Name = "tbTraineeSuffix"
        Me.tbTraineeSuffix.Size = New System.Drawing.Size(100, 23)
        Me.tbTraineeSuffix.TabIndex = 1
        '
        'gbCongeWishLimiter
        '
        Me.gbCongeWishLimiter.Controls.Add(Me.Label42)
        Me.gbCongeWishLimiter.Controls.Add(Me.tb_max_agentwishes_per_year)
        Me.gbCongeWishLimiter.Controls.Add(Me.Label46)
        Me.gbCongeWishLimiter.Controls.Add(Me.tb_max_agentwishes_per_month)
        Me.gbCongeWishLimiter.Controls.Add(Me.Label48)
        Me.gbCongeWishLimiter.Controls.Add(Me.tb_max_totalwishes_per_month)
        Me.gbCongeWishLimiter.Controls.Add(Me.Label49)
        Me.gbCongeWishLimiter.Controls.Add(Me.tb_max_agentconge_granted)
        Me.gbCongeWishLimiter.Controls.Add(Me.Label50)
        Me.gbCongeWishLimiter.Controls.Add(Me.tb_max_agentconge_possible)
        Me.gbCongeWishLimiter.Location = New System.Drawing.Point(470, 95)
        Me.gbCongeWishLimiter.Name = "gbCongeWishLimiter"
        Me.gbCongeWishLimiter.Size = New System.Drawing.Size(440, 190)
        Me.gbCongeWishLimiter.TabIndex = 2
        Me.gbCongeWishLimiter.TabStop = False
        Me.gbCongeWishLimiter.Text = "Congé wish limits"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(10, 33)
        Me.Label42.Name = "Label42"
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "max. wishes per agent and year"
        '
        'tb_max_agentwishes_per_year
        '
        Me.tb_max_agentwishes_per_year.Location = New System.Drawing.Point(320, 30)
        Me.tb_max_agentwishes_per_year.Name = "tb_max_agentwishes_per_year"
        Me.tb_max_agentwishes_per_year.Size = New System.Drawing.Size(60, 23)
        Me.tb_max_agentwishes_per_year.TabIndex = 1
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(10, 63)
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "max. wishes per agent and month"
        '
        'tb_max_agentwishes_per_month
        '
        Me.tb_max_agentwishes_per_month.Location = New System.Drawing.Point(320, 60)
        Me.tb_max_agentwishes_per_month.Name = "tb_max_agentwishes_per_month"
        Me.tb_max_agentwishes_per_month.Size = New System.Drawing.Size(60, 23)
        Me.tb_max_agentwishes_per_month.TabIndex = 3
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(10, 93)
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 4
        Me.Label48.Text = "max. wishes of all agents per month"
        '
        'tb_max_totalwishes_per_month
        '
        Me.tb_max_totalwishes_per_month.Location = New System.Drawing.Point(320, 90)
        Me.tb_max_totalwishes_per_month.Name = "tb_max_totalwishes_per_month"
        Me.tb_max_totalwishes_per_month.Size = New System.Drawing.Size(60, 23)
        Me.tb_max_totalwishes_per_month.TabIndex = 5
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(10, 123)
        Me.Label49.Name = "Label49"
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "max. agents on granted congé"
        '
        'tb_max_agentconge_granted
        '
        Me.tb_max_agentconge_granted.Location = New System.Drawing.Point(320, 120)
        Me.tb_max_agentconge_granted.Name = "tb_max_agentconge_granted"
        Me.tb_max_agentconge_granted.Size = New System.Drawing.Size(60, 23)
        Me.tb_max_agentconge_granted.TabIndex = 7
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(10, 153)
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 8
        Me.Label50.Text = "max. agents on possible congé"
        '
        'tb_max_agentconge_possible
        '
        Me.tb_max_agentconge_possible.Location = New System.Drawing.Point(320, 150)
        Me.tb_max_agentconge_possible.Name = "tb_max_agentconge_possible"
        Me.tb_max_agentconge_possible.Size = New System.Drawing.Size(60, 23)
        Me.tb_max_agentconge_possible.TabIndex = 9
        '
        'tabHolidays
        '
        Me.tabHolidays.Controls.Add(Me.tlpHolidaysMain)
        Me.tabHolidays.Location = New System.Drawing.Point(4, 25)
        Me.tabHolidays.Name = "tabHolidays"
        Me.tabHolidays.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHolidays.Size = New System.Drawing.Size(1176, 700)
        Me.tabHolidays.TabIndex = 4
        Me.tabHolidays.Text = "Holidays"
        Me.tabHolidays.UseVisualStyleBackColor = True
        '
        'tlpHolidaysMain
        '
        Me.tlpHolidaysMain.Controls.Add(Me.Label25, 0, 0)
        Me.tlpHolidaysMain.Controls.Add(Me.tlpHolidaysSub, 0, 1)
        Me.tlpHolidaysMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHolidaysMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpHolidaysMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHolidaysMain.ColumnCount = 1
        Me.tlpHolidaysMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHolidaysMain.Location = New System.Drawing.Point(3, 3)
        Me.tlpHolidaysMain.Name = "tlpHolidaysMain"
        Me.tlpHolidaysMain.RowCount = 2
        Me.tlpHolidaysMain.Size = New System.Drawing.Size(1170, 694)
        Me.tlpHolidaysMain.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(3, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Holidays"
        '
        'tlpHolidaysSub
        '
        Me.tlpHolidaysSub.Controls.Add(Me.lbHolidays, 0, 0)
        Me.tlpHolidaysSub.Controls.Add(Me.pnlHolidays, 1, 0)
        Me.tlpHolidaysSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.tlpHolidaysSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHolidaysSub.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHolidaysSub.ColumnCount = 2
        Me.tlpHolidaysSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHolidaysSub.Location = New System.Drawing.Point(3, 35)
        Me.tlpHolidaysSub.Name = "tlpHolidaysSub"
        Me.tlpHolidaysSub.RowCount = 1
        Me.tlpHolidaysSub.Size = New System.Drawing.Size(1164, 656)
        Me.tlpHolidaysSub.TabIndex = 1
        '
        'lbHolidays
        '
        Me.lbHolidays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbHolidays.FormattingEnabled = True
        Me.lbHolidays.IntegralHeight = False
        Me.lbHolidays.ItemHeight = 16
        Me.lbHolidays.Location = New System.Drawing.Point(3, 3)
        Me.lbHolidays.Name = "lbHolidays"
        Me.lbHolidays.Size = New System.Drawing.Size(224, 650)
        Me.lbHolidays.TabIndex = 0
        '
        'pnlHolidays
        '
        Me.pnlHolidays.Controls.Add(Me.Label26)
        Me.pnlHolidays.Controls.Add(Me.tbHolidayName)
        Me.pnlHolidays.Controls.Add(Me.Label27)
        Me.pnlHolidays.Controls.Add(Me.tbHolidayStartDate)
        Me.pnlHolidays.Controls.Add(Me.Label28)
        Me.pnlHolidays.Controls.Add(Me.tbHolidayEndDate)
        Me.pnlHolidays.Controls.Add(Me.btnHoldidayAdd)
        Me.pnlHolidays.Controls.Add(Me.btnHolidayChange)
        Me.pnlHolidays.Controls.Add(Me.btnHolidayClear)
        Me.pnlHolidays.AutoScroll = True
        Me.pnlHolidays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHolidays.Location = New System.Drawing.Point(233, 3)
        Me.pnlHolidays.Name = "pnlHolidays"
        Me.pnlHolidays.Size = New System.Drawing.Size(928, 650)
        Me.pnlHolidays.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 13)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Name"
        '
        'tbHolidayName
        '
        Me.tbHolidayName.Location = New System.Drawing.Point(140, 10)
        Me.tbHolidayName.Name = "tbHolidayName"
        Me.tbHolidayName.Size = New System.Drawing.Size(200, 23)
        Me.tbHolidayName.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 43)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Start date"
        '
        'tbHolidayStartDate
        '
        Me.tbHolidayStartDate.Location = New System.Drawing.Point(140, 40)
        Me.tbHolidayStartDate.Name = "tbHolidayStartDate"
        Me.tbHolidayStartDate.Size = New System.Drawing.Size(90, 23)
        Me.tbHolidayStartDate.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 73)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "End date"
        '
        'tbHolidayEndDate
        '
        Me.tbHolidayEndDate.Location = New System.Drawing.Point(140, 70)
        Me.tbHolidayEndDate.Name = "tbHolidayEndDate"
        Me.tbHolidayEndDate.Size = New System.Drawing.Size(90, 23)
        Me.tbHolidayEndDate.TabIndex = 5
        '
        'btnHoldidayAdd
        '
        Me.btnHoldidayAdd.Location = New System.Drawing.Point(10, 105)
        Me.btnHoldidayAdd.Name = "btnHoldidayAdd"
        Me.btnHoldidayAdd.Size = New System.Drawing.Size(90, 28)
        Me.btnHoldidayAdd.TabIndex = 6
        Me.btnHoldidayAdd.Text = "Add"
        Me.btnHoldidayAdd.UseVisualStyleBackColor = True
        '
        'btnHolidayChange
        '
        Me.btnHolidayChange.Enabled = False
        Me.btnHolidayChange.Location = New System.Drawing.Point(110, 105)
        Me.btnHolidayChange.Name = "btnHolidayChange"
        Me.btnHolidayChange.Size = New System.Drawing.Size(90, 28)
        Me.btnHolidayChange.TabIndex = 7
        Me.btnHolidayChange.Text = "Change"
        Me.btnHolidayChange.UseVisualStyleBackColor = True
        '
        'btnHolidayClear
        '
        Me.btnHolidayClear.Location = New System.Drawing.Point(210, 105)
        Me.btnHolidayClear.Name = "btnHolidayClear"
        Me.btnHolidayClear.Size = New System.Drawing.Size(90, 28)
        Me.btnHolidayClear.TabIndex = 8
        Me.btnHolidayClear.Text = "Clear"
        Me.btnHolidayClear.UseVisualStyleBackColor = True
        '
        'tabLike
        '
        Me.tabLike.Controls.Add(Me.tlpLikes)
        Me.tabLike.Location = New System.Drawing.Point(4, 25)
        Me.tabLike.Name = "tabLike"
        Me.tabLike.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLike.Size = New System.Drawing.Size(1176, 700)
        Me.tabLike.TabIndex = 5
        Me.tabLike.Text = "Like settings"
        Me.tabLike.UseVisualStyleBackColor = True
        '
        'tlpLikes
        '
        Me.tlpLikes.Controls.Add(Me.Label39, 0, 0)
        Me.tlpLikes.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.tlpLikes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLikes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpLikes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLikes.ColumnCount = 1
        Me.tlpLikes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLikes.Location = New System.Drawing.Point(3, 3)
        Me.tlpLikes.Name = "tlpLikes"
        Me.tlpLikes.RowCount = 2
        Me.tlpLikes.Size = New System.Drawing.Size(1170, 694)
        Me.tlpLikes.TabIndex = 0
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(3, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Like settings"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Controls.Add(Me.lbLikeSettings, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDetails, 1, 0)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 35)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1164, 656)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'lbLikeSettings
        '
        Me.lbLikeSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbLikeSettings.FormattingEnabled = True
        Me.lbLikeSettings.IntegralHeight = False
        Me.lbLikeSettings.ItemHeight = 16
        Me.lbLikeSettings.Location = New System.Drawing.Point(3, 3)
        Me.lbLikeSettings.Name = "lbLikeSettings"
        Me.lbLikeSettings.Size = New System.Drawing.Size(224, 650)
        Me.lbLikeSettings.TabIndex = 0
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.Label41)
        Me.pnlDetails.Controls.Add(Me.tbLikeCode)
        Me.pnlDetails.Controls.Add(Me.Label45)
        Me.pnlDetails.Controls.Add(Me.tbLikeDescription)
        Me.pnlDetails.Controls.Add(Me.btnLikesAdd)
        Me.pnlDetails.Controls.Add(Me.btnLikesChange)
        Me.pnlDetails.Controls.Add(Me.btnLikesClear)
        Me.pnlDetails.AutoScroll = True
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(233, 3)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(928, 650)
        Me.pnlDetails.TabIndex = 1
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(10, 13)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Code"
        '
        'tbLikeCode
        '
        Me.tbLikeCode.Location = New System.Drawing.Point(140, 10)
        Me.tbLikeCode.Name = "tbLikeCode"
        Me.tbLikeCode.Size = New System.Drawing.Size(120, 23)
        Me.tbLikeCode.TabIndex = 1
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(10, 43)
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "Description"
        '
        'tbLikeDescription
        '
        Me.tbLikeDescription.Location = New System.Drawing.Point(140, 40)
        Me.tbLikeDescription.Name = "tbLikeDescription"
        Me.tbLikeDescription.Size = New System.Drawing.Size(400, 23)
        Me.tbLikeDescription.TabIndex = 3
        '
        'btnLikesAdd
        '
        Me.btnLikesAdd.Location = New System.Drawing.Point(10, 75)
        Me.btnLikesAdd.Name = "btnLikesAdd"
        Me.btnLikesAdd.Size = New System.Drawing.Size(90, 28)
        Me.btnLikesAdd.TabIndex = 4
        Me.btnLikesAdd.Text = "Add"
        Me.btnLikesAdd.UseVisualStyleBackColor = True
        '
        'btnLikesChange
        '
        Me.btnLikesChange.Enabled = False
        Me.btnLikesChange.Location = New System.Drawing.Point(110, 75)
        Me.btnLikesChange.Name = "btnLikesChange"
        Me.btnLikesChange.Size = New System.Drawing.Size(90, 28)
        Me.btnLikesChange.TabIndex = 5
        Me.btnLikesChange.Text = "Change"
        Me.btnLikesChange.UseVisualStyleBackColor = True
        '
        'btnLikesClear
        '
        Me.btnLikesClear.Location = New System.Drawing.Point(210, 75)
        Me.btnLikesClear.Name = "btnLikesClear"
        Me.btnLikesClear.Size = New System.Drawing.Size(90, 28)
        Me.btnLikesClear.TabIndex = 6
        Me.btnLikesClear.Text = "Clear"
        Me.btnLikesClear.UseVisualStyleBackColor = True
        '
        'tabRequirements
        '
        Me.tabRequirements.Controls.Add(Me.tlpRequiremntsMain)
        Me.tabRequirements.Location = New System.Drawing.Point(4, 25)
        Me.tabRequirements.Name = "tabRequirements"
        Me.tabRequirements.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRequirements.Size = New System.Drawing.Size(1176, 700)
        Me.tabRequirements.TabIndex = 6
        Me.tabRequirements.Text = "Daily requirements"
        Me.tabRequirements.UseVisualStyleBackColor = True
        '
        'tlpRequiremntsMain
        '
        Me.tlpRequiremntsMain.Controls.Add(Me.Label21, 0, 0)
        Me.tlpRequiremntsMain.Controls.Add(Me.tlpRequirementsSub, 0, 1)
        Me.tlpRequiremntsMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRequiremntsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpRequiremntsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRequiremntsMain.ColumnCount = 1
        Me.tlpRequiremntsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRequiremntsMain.Location = New System.Drawing.Point(3, 3)
        Me.tlpRequiremntsMain.Name = "tlpRequiremntsMain"
        Me.tlpRequiremntsMain.RowCount = 2
        Me.tlpRequiremntsMain.Size = New System.Drawing.Size(1170, 694)
        Me.tlpRequiremntsMain.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(3, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Daily requirements"
        '
        'tlpRequirementsSub
        '
        Me.tlpRequirementsSub.Controls.Add(Me.lbRequirements, 0, 0)
        Me.tlpRequirementsSub.Controls.Add(Me.pnlRequirements, 1, 0)
        Me.tlpRequirementsSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.tlpRequirementsSub.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRequirementsSub.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRequirementsSub.ColumnCount = 2
        Me.tlpRequirementsSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRequirementsSub.Location = New System.Drawing.Point(3, 35)
        Me.tlpRequirementsSub.Name = "tlpRequirementsSub"
        Me.tlpRequirementsSub.RowCount = 1
        Me.tlpRequirementsSub.Size = New System.Drawing.Size(1164, 656)
        Me.tlpRequirementsSub.TabIndex = 1
        '
        'lbRequirements
        '
        Me.lbRequirements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbRequirements.FormattingEnabled = True
        Me.lbRequirements.IntegralHeight = False
        Me.lbRequirements.ItemHeight = 16
        Me.lbRequirements.Location = New System.Drawing.Point(3, 3)
        Me.lbRequirements.Name = "lbRequirements"
        Me.lbRequirements.Size = New System.Drawing.Size(224, 650)
        Me.lbRequirements.TabIndex = 0
        '
        'pnlRequirements
        '
        Me.pnlRequirements.Controls.Add(Me.Label23)
        Me.pnlRequirements.Controls.Add(Me.tbRequirementName)
        Me.pnlRequirements.Controls.Add(Me.Label24)
        Me.pnlRequirements.Controls.Add(Me.tbRequirementAbbreviation)
        Me.pnlRequirements.Controls.Add(Me.dgvRequirements)
        Me.pnlRequirements.Controls.Add(Me.Panel1)
        Me.pnlRequirements.Controls.Add(Me.lblRequirementsInfo)
        Me.pnlRequirements.AutoScroll = True
        Me.pnlRequirements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRequirements.Location = New System.Drawing.Point(233, 3)
        Me.pnlRequirements.Name = "pnlRequirements"
        Me.pnlRequirements.Size = New System.Drawing.Size(928, 650)
        Me.pnlRequirements.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 13)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Name"
        '
        'tbRequirementName
        '
        Me.tbRequirementName.Location = New System.Drawing.Point(140, 10)
        Me.tbRequirementName.Name = "tbRequirementName"
        Me.tbRequirementName.Size = New System.Drawing.Size(200, 23)
        Me.tbRequirementName.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 43)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Abbreviation"
        '
        'tbRequirementAbbreviation
        '
        Me.tbRequirementAbbreviation.Location = New System.Drawing.Point(140, 40)
        Me.tbRequirementAbbreviation.Name = "tbRequirementAbbreviation"
        Me.tbRequirementAbbreviation.Size = New System.Drawing.Size(80, 23)
        Me.tbRequirementAbbreviation.TabIndex = 3
        '
        'dgvRequirements
        '
        Me.dgvRequirements.AllowUserToAddRows = False
        Me.dgvRequirements.AllowUserToDeleteRows = False
        Me.dgvRequirements.AllowUserToResizeRows = False
        Me.dgvRequirements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRequirements.Location = New System.Drawing.Point(10, 75)
        Me.dgvRequirements.MultiSelect = False
        Me.dgvRequirements.Name = "dgvRequirements"
        Me.dgvRequirements.RowHeadersVisible = False
        Me.dgvRequirements.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvRequirements.Size = New System.Drawing.Size(330, 300)
        Me.dgvRequirements.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.cbRequirementOffice)
        Me.Panel1.Controls.Add(Me.cbRequirementShift)
        Me.Panel1.Controls.Add(Me.btnRequirementAdd)
        Me.Panel1.Controls.Add(Me.btnRequirementChange)
        Me.Panel1.Controls.Add(Me.btnRequirementClearCell)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(355, 75)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(300, 170)
        Me.Panel1.TabIndex = 5
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(5, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Office and shift of the option"
        '
        'cbRequirementOffice
        '
        Me.cbRequirementOffice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRequirementOffice.FormattingEnabled = True
        Me.cbRequirementOffice.Location = New System.Drawing.Point(5, 30)
        Me.cbRequirementOffice.Name = "cbRequirementOffice"
        Me.cbRequirementOffice.Size = New System.Drawing.Size(200, 24)
        Me.cbRequirementOffice.TabIndex = 1
        '
        'cbRequirementShift
        '
        Me.cbRequirementShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRequirementShift.FormattingEnabled = True
        Me.cbRequirementShift.Location = New System.Drawing.Point(5, 60)
        Me.cbRequirementShift.Name = "cbRequirementShift"
        Me.cbRequirementShift.Size = New System.Drawing.Size(200, 24)
        Me.cbRequirementShift.TabIndex = 2
        '
        'btnRequirementAdd
        '
        Me.btnRequirementAdd.Location = New System.Drawing.Point(5, 95)
        Me.btnRequirementAdd.Name = "btnRequirementAdd"
        Me.btnRequirementAdd.Size = New System.Drawing.Size(140, 28)
        Me.btnRequirementAdd.TabIndex = 3
        Me.btnRequirementAdd.Text = "Add line"
        Me.btnRequirementAdd.UseVisualStyleBackColor = True
        '
        'btnRequirementChange
        '
        Me.btnRequirementChange.Location = New System.Drawing.Point(150, 95)
        Me.btnRequirementChange.Name = "btnRequirementChange"
        Me.btnRequirementChange.Size = New System.Drawing.Size(140, 28)
        Me.btnRequirementChange.TabIndex = 4
        Me.btnRequirementChange.Text = "Set cell"
        Me.btnRequirementChange.UseVisualStyleBackColor = True
        '
        'btnRequirementClearCell
        '
        Me.btnRequirementClearCell.Location = New System.Drawing.Point(150, 130)
        Me.btnRequirementClearCell.Name = "btnRequirementClearCell"
        Me.btnRequirementClearCell.Size = New System.Drawing.Size(140, 28)
        Me.btnRequirementClearCell.TabIndex = 5
        Me.btnRequirementClearCell.Text = "Clear cell"
        Me.btnRequirementClearCell.UseVisualStyleBackColor = True
        '
        'lblRequirementsInfo
        '
        Me.lblRequirementsInfo.AutoSize = True
        Me.lblRequirementsInfo.Location = New System.Drawing.Point(10, 385)
        Me.lblRequirementsInfo.Name = "lblRequirementsInfo"
        Me.lblRequirementsInfo.TabIndex = 6
        Me.lblRequirementsInfo.Text = ""
        '
        'tabColors
        '
        Me.tabColors.Controls.Add(Me.tlpColors)
        Me.tabColors.Location = New System.Drawing.Point(4, 25)
        Me.tabColors.Name = "tabColors"
        Me.tabColors.Padding = New System.Windows.Forms.Padding(3)
        Me.tabColors.Size = New System.Drawing.Size(1176, 700)
        Me.tabColors.TabIndex = 7
        Me.tabColors.Text = "Colors"
        Me.tabColors.UseVisualStyleBackColor = True
        '
        'tlpColors
        '
        Me.tlpColors.Controls.Add(Me.Label31, 0, 0)
        Me.tlpColors.Controls.Add(Me.Panel2, 0, 1)
        Me.tlpColors.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpColors.ColumnCount = 1
        Me.tlpColors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpColors.Location = New System.Drawing.Point(3, 3)
        Me.tlpColors.Name = "tlpColors"
        Me.tlpColors.RowCount = 2
        Me.tlpColors.Size = New System.Drawing.Size(1170, 694)
        Me.tlpColors.TabIndex = 0
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(3, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Colors"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlEditColor)
        Me.Panel2.Controls.Add(Me.flpColors)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 35)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1164, 656)
        Me.Panel2.TabIndex = 1
        '
        'pnlEditColor
        '
        Me.pnlEditColor.Controls.Add(Me.Label37)
        Me.pnlEditColor.Controls.Add(Me.Label38)
        Me.pnlEditColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEditColor.Location = New System.Drawing.Point(500, 0)
        Me.pnlEditColor.Name = "pnlEditColor"
        Me.pnlEditColor.Size = New System.Drawing.Size(664, 656)
        Me.pnlEditColor.TabIndex = 0
        Me.pnlEditColor.Visible = False
        '
        'flpColors
        '
        Me.flpColors.AutoScroll = True
        Me.flpColors.Dock = System.Windows.Forms.DockStyle.Left
        Me.flpColors.Location = New System.Drawing.Point(0, 0)
        Me.flpColors.Name = "flpColors"
        Me.flpColors.Size = New System.Drawing.Size(500, 656)
        Me.flpColors.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(10, 10)
        Me.Label37.Name = "Label37"
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Edit color"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(10, 35)
        Me.Label38.Name = "Label38"
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "The colors are kept in the settings file."
        '
        'tabDelete
        '
        Me.tabDelete.Controls.Add(Me.Label32)
        Me.tabDelete.Controls.Add(Me.Label33)
        Me.tabDelete.Controls.Add(Me.Label34)
        Me.tabDelete.Location = New System.Drawing.Point(4, 25)
        Me.tabDelete.Name = "tabDelete"
        Me.tabDelete.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDelete.Size = New System.Drawing.Size(1176, 700)
        Me.tabDelete.TabIndex = 8
        Me.tabDelete.Text = "Delete"
        Me.tabDelete.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(10, 10)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Deleting"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 40)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Shift types, office types and agents are not deleted here, since the shift plans refer to them."
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(10, 65)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "An agent who leaves gets a working period with 0 hours or is no longer shown on the shift plan."
        '
        'tabSave
        '
        Me.tabSave.Controls.Add(Me.tlpSettingsMain)
        Me.tabSave.Location = New System.Drawing.Point(4, 25)
        Me.tabSave.Name = "tabSave"
        Me.tabSave.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSave.Size = New System.Drawing.Size(1176, 700)
        Me.tabSave.TabIndex = 9
        Me.tabSave.Text = "Save"
        Me.tabSave.UseVisualStyleBackColor = True
        '
        'tlpSettingsMain
        '
        Me.tlpSettingsMain.Controls.Add(Me.lblSettingsInfo, 0, 0)
        Me.tlpSettingsMain.Controls.Add(Me.btnSaveChanges, 0, 1)
        Me.tlpSettingsMain.Controls.Add(Me.Label20, 0, 2)
        Me.tlpSettingsMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettingsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpSettingsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpSettingsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpSettingsMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettingsMain.ColumnCount = 1
        Me.tlpSettingsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSettingsMain.Location = New System.Drawing.Point(3, 3)
        Me.tlpSettingsMain.Name = "tlpSettingsMain"
        Me.tlpSettingsMain.RowCount = 4
        Me.tlpSettingsMain.Size = New System.Drawing.Size(1170, 694)
        Me.tlpSettingsMain.TabIndex = 0
        '
        'lblSettingsInfo
        '
        Me.lblSettingsInfo.AutoSize = True
        Me.lblSettingsInfo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettingsInfo.Location = New System.Drawing.Point(3, 0)
        Me.lblSettingsInfo.Name = "lblSettingsInfo"
        Me.lblSettingsInfo.TabIndex = 0
        Me.lblSettingsInfo.Text = "General Settings: "
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.Location = New System.Drawing.Point(3, 35)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.Size = New System.Drawing.Size(200, 40)
        Me.btnSaveChanges.TabIndex = 1
        Me.btnSaveChanges.Text = "Save changes"
        Me.btnSaveChanges.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 85)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Saves the settings, the holidays, the passwords and the shift plans."
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 753)
        Me.Controls.Add(Me.tabSettings)
        Me.Controls.Add(Me.sstSettings)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.tabSettings.ResumeLayout(False)
        Me.sstSettings.ResumeLayout(False)
        Me.sstSettings.PerformLayout()
        Me.tabShiftTypes.ResumeLayout(False)
        Me.tabShiftTypes.PerformLayout()
        Me.tlpShiftMain.ResumeLayout(False)
        Me.tlpShiftMain.PerformLayout()
        Me.tlpShiftSub.ResumeLayout(False)
        Me.tlpShiftSub.PerformLayout()
        Me.pnlShifts.ResumeLayout(False)
        Me.pnlShifts.PerformLayout()
        Me.tabOfficeTypes.ResumeLayout(False)
        Me.tabOfficeTypes.PerformLayout()
        Me.tlpOfficeMain.ResumeLayout(False)
        Me.tlpOfficeMain.PerformLayout()
        Me.tlpOfficeSub.ResumeLayout(False)
        Me.tlpOfficeSub.PerformLayout()
        Me.pnlOffices.ResumeLayout(False)
        Me.pnlOffices.PerformLayout()
        Me.pnlCA.ResumeLayout(False)
        Me.pnlCA.PerformLayout()
        CType(Me.dgvOfficeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAgents.ResumeLayout(False)
        Me.TabAgents.PerformLayout()
        Me.tlpAgentsMain.ResumeLayout(False)
        Me.tlpAgentsMain.PerformLayout()
        Me.tlpAgentsSub.ResumeLayout(False)
        Me.tlpAgentsSub.PerformLayout()
        Me.pnlAgents.ResumeLayout(False)
        Me.pnlAgents.PerformLayout()
        CType(Me.dgvAgentHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOther.ResumeLayout(False)
        Me.tabOther.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbCongeWishLimiter.ResumeLayout(False)
        Me.gbCongeWishLimiter.PerformLayout()
        Me.tabHolidays.ResumeLayout(False)
        Me.tabHolidays.PerformLayout()
        Me.tlpHolidaysMain.ResumeLayout(False)
        Me.tlpHolidaysMain.PerformLayout()
        Me.tlpHolidaysSub.ResumeLayout(False)
        Me.tlpHolidaysSub.PerformLayout()
        Me.pnlHolidays.ResumeLayout(False)
        Me.pnlHolidays.PerformLayout()
        Me.tabLike.ResumeLayout(False)
        Me.tabLike.PerformLayout()
        Me.tlpLikes.ResumeLayout(False)
        Me.tlpLikes.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        Me.tabRequirements.ResumeLayout(False)
        Me.tabRequirements.PerformLayout()
        Me.tlpRequiremntsMain.ResumeLayout(False)
        Me.tlpRequiremntsMain.PerformLayout()
        Me.tlpRequirementsSub.ResumeLayout(False)
        Me.tlpRequirementsSub.PerformLayout()
        Me.pnlRequirements.ResumeLayout(False)
        Me.pnlRequirements.PerformLayout()
        CType(Me.dgvRequirements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabColors.ResumeLayout(False)
        Me.tabColors.PerformLayout()
        Me.tlpColors.ResumeLayout(False)
        Me.tlpColors.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlEditColor.ResumeLayout(False)
        Me.pnlEditColor.PerformLayout()
        Me.tabDelete.ResumeLayout(False)
        Me.tabDelete.PerformLayout()
        Me.tabSave.ResumeLayout(False)
        Me.tabSave.PerformLayout()
        Me.tlpSettingsMain.ResumeLayout(False)
        Me.tlpSettingsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tabSettings As System.Windows.Forms.TabControl
    Friend WithEvents tabShiftTypes As System.Windows.Forms.TabPage
    Friend WithEvents tlpShiftMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tlpShiftSub As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbShiftType As System.Windows.Forms.ListBox
    Friend WithEvents pnlShifts As System.Windows.Forms.Panel
    Friend WithEvents tbShiftTypeEnd As System.Windows.Forms.TextBox
    Friend WithEvents tbShiftTypeStart As System.Windows.Forms.TextBox
    Friend WithEvents tbShiftTypeAbbreviation As System.Windows.Forms.TextBox
    Friend WithEvents tbShiftTypeName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tabOfficeTypes As System.Windows.Forms.TabPage
    Friend WithEvents chkShiftTypeNextDay As System.Windows.Forms.CheckBox
    Friend WithEvents btnShiftTypeAdd As System.Windows.Forms.Button
    Friend WithEvents btnShiftTypeChange As System.Windows.Forms.Button
    Friend WithEvents tlpOfficeMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tlpOfficeSub As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbOfficeType As System.Windows.Forms.ListBox
    Friend WithEvents pnlOffices As System.Windows.Forms.Panel
    Friend WithEvents tbOfficeTypeAbbreviation As System.Windows.Forms.TextBox
    Friend WithEvents tbOfficeTypeName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnOfficeTypeAdd As System.Windows.Forms.Button
    Friend WithEvents btnOfficeTypeChange As System.Windows.Forms.Button
    Friend WithEvents dgvOfficeTypes As System.Windows.Forms.DataGridView
    Friend WithEvents TabAgents As System.Windows.Forms.TabPage
    Friend WithEvents tlpAgentsMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tlpAgentsSub As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbAgents As System.Windows.Forms.ListBox
    Friend WithEvents pnlAgents As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbAgentAbbreviation As System.Windows.Forms.TextBox
    Friend WithEvents tbAgentDOB As System.Windows.Forms.TextBox
    Friend WithEvents tbAgentForename As System.Windows.Forms.TextBox
    Friend WithEvents tbAgentName As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp1 As System.Windows.Forms.Button
    Friend WithEvents cbOfficeTypeRestr As System.Windows.Forms.CheckBox
    Friend WithEvents tabColors As System.Windows.Forms.TabPage
    Friend WithEvents dgvAgentHistory As System.Windows.Forms.DataGridView
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnAgentAdd As System.Windows.Forms.Button
    Friend WithEvents btnAgentChange As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnShiftTypeClear As System.Windows.Forms.Button
    Friend WithEvents btnOfficeTypeClear As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblShiftTypeDuration As System.Windows.Forms.Label
    Friend WithEvents btnAgentClear As System.Windows.Forms.Button
    Friend WithEvents cbAgentExtraSoldeManager As System.Windows.Forms.CheckBox
    Friend WithEvents tabSave As System.Windows.Forms.TabPage
    Friend WithEvents btnSaveChanges As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents sstSettings As System.Windows.Forms.StatusStrip
    Friend WithEvents tslLogin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tabRequirements As System.Windows.Forms.TabPage
    Friend WithEvents tlpRequiremntsMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tlpRequirementsSub As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbRequirements As System.Windows.Forms.ListBox
    Friend WithEvents pnlRequirements As System.Windows.Forms.Panel
    Friend WithEvents cbRequirementOffice As System.Windows.Forms.ComboBox
    Friend WithEvents cbRequirementShift As System.Windows.Forms.ComboBox
End Class
