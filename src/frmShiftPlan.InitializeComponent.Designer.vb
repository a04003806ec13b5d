Imports System.ComponentModel

Partial Class frmShiftPlan
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShiftPlan))
        Me.notIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.scShiftPlans = New System.Windows.Forms.SplitContainer()
        Me.tlpShiftPlanOverview = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tvShiftPlans = New System.Windows.Forms.TreeView()
        Me.imaIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.pbShiftPlanLoad = New System.Windows.Forms.ProgressBar()
        Me.flpShiftPlan = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblShiftPlan = New System.Windows.Forms.Label()
        Me.lblNoPrecedingPlan = New System.Windows.Forms.Label()
        Me.dgvLastShiftplan = New System.Windows.Forms.DataGridView()
        Me.dgvShiftPlan = New System.Windows.Forms.DataGridView()
        Me.pnlPrimes = New System.Windows.Forms.Panel()
        Me.cbRounded = New System.Windows.Forms.CheckBox()
        Me.btnDateProblem = New System.Windows.Forms.Button()
        Me.cbShowDelta = New System.Windows.Forms.CheckBox()
        Me.cbShowNorm = New System.Windows.Forms.CheckBox()
        Me.cbShowReal = New System.Windows.Forms.CheckBox()
        Me.dgvPrimes = New System.Windows.Forms.DataGridView()
        Me.btnPrimesReload = New System.Windows.Forms.Button()
        Me.tbPrimePeriodEnd = New System.Windows.Forms.TextBox()
        Me.tbPrimePeriodStart = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.btnplus01 = New System.Windows.Forms.Button()
        Me.btnHoursSelectRows = New System.Windows.Forms.Button()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.lblValuesInHours = New System.Windows.Forms.Label()
        Me.lblHiddenRows = New System.Windows.Forms.Label()
        Me.pnlShiftCounter = New System.Windows.Forms.Panel()
        Me.cbAddStandby = New System.Windows.Forms.CheckBox()
        Me.cbAddMal = New System.Windows.Forms.CheckBox()
        Me.btnShiftsReload = New System.Windows.Forms.Button()
        Me.tbShiftsPeriodEnd = New System.Windows.Forms.TextBox()
        Me.tbShiftsPeriodStart = New System.Windows.Forms.TextBox()
        Me.dgvShiftCounter = New System.Windows.Forms.DataGridView()
        Me.btnShiftCounterSettings = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sstShiftPlan = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLogin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLoggedUsers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuShiftplan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_DeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_Newbar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShiftplan_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_SaveBar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShiftplan_U_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_U_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_U_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatePDFFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_U_Excel = New System.Windows.Forms.ToolStripMenuItem()
        Me.CretaeExcelFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateExcelFileWithAllDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateExcelFileWithAllDataemailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_UserBar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShiftplan_G_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_G_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_G_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_GeneralBar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShiftplan_M_Email_all = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_M_Cet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_M_Prim = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_M_Nuits = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_MasterAllBar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShiftplan_M_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_M_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_M_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShiftplan_MasterBar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShiftplan_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport_Excel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport_Conge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport_SO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComments_Comments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTest_Test1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTest_Test2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools_ExtraSolde = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools_Conge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools_WorkingWishes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeetingManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVisible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocked = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayShifts_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayShifts_Operational = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayShifts_RestHours = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDisplayPreceding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayHourInformtion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowAgentsPrimesInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowShiftCounter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDisplaySelectRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndoUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndoRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.imaSmiliesSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpMain.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        CType(Me.scShiftPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scShiftPlans.Panel1.SuspendLayout()
        Me.scShiftPlans.Panel2.SuspendLayout()
        Me.scShiftPlans.SuspendLayout()
        Me.tlpShiftPlanOverview.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.flpShiftPlan.SuspendLayout()
        CType(Me.dgvLastShiftplan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvShiftPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrimes.SuspendLayout()
        CType(Me.dgvPrimes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlData.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlShiftCounter.SuspendLayout()
        CType(Me.dgvShiftCounter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstShiftPlan.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'notIcon
        '
        Me.notIcon.Text = "NotifyIcon1"
        Me.notIcon.Visible = True
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.pnlMiddle, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 24)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1068, 495)
        Me.tlpMain.TabIndex = 4
        '
        'pnlMiddle
        '
        Me.pnlMiddle.Controls.Add(Me.scShiftPlans)
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(0, 0)
        Me.pnlMiddle.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(1068, 495)
        Me.pnlMiddle.TabIndex = 4
        '
        'scShiftPlans
        '
        Me.scShiftPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scShiftPlans.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scShiftPlans.Location = New System.Drawing.Point(0, 0)
        Me.scShiftPlans.Name = "scShiftPlans"
        '
        'scShiftPlans.Panel1
        '
        Me.scShiftPlans.Panel1.Controls.Add(Me.tlpShiftPlanOverview)
        '
        'scShiftPlans.Panel2
        '
        Me.scShiftPlans.Panel2.Controls.Add(Me.flpShiftPlan)
        Me.scShiftPlans.Size = New System.Drawing.Size(1068, 495)
        Me.scShiftPlans.SplitterDistance = 192
        Me.scShiftPlans.TabIndex = 1
        '
        'tlpShiftPlanOverview
        '
        Me.tlpShiftPlanOverview.ColumnCount = 1
        Me.tlpShiftPlanOverview.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftPlanOverview.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.tlpShiftPlanOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpShiftPlanOverview.Location = New System.Drawing.Point(0, 0)
        Me.tlpShiftPlanOverview.Name = "tlpShiftPlanOverview"
        Me.tlpShiftPlanOverview.RowCount = 1
        Me.tlpShiftPlanOverview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftPlanOverview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpShiftPlanOverview.Size = New System.Drawing.Size(192, 495)
        Me.tlpShiftPlanOverview.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tvShiftPlans, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pbShiftPlanLoad, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(186, 489)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'tvShiftPlans
        '
        Me.tvShiftPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvShiftPlans.HideSelection = False
        Me.tvShiftPlans.ImageIndex = 0
        Me.tvShiftPlans.ImageList = Me.imaIcons
        Me.tvShiftPlans.Location = New System.Drawing.Point(3, 29)
        Me.tvShiftPlans.Name = "tvShiftPlans"
        Me.tvShiftPlans.SelectedImageIndex = 0
        Me.tvShiftPlans.Size = New System.Drawing.Size(180, 457)
        Me.tvShiftPlans.TabIndex = 0
        '
        'imaIcons
        '
        Me.imaIcons.ImageStream = CType(resources.GetObject("imaIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imaIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imaIcons.Images.SetKeyName(0, "Release.bmp")
        Me.imaIcons.Images.SetKeyName(1, "Release_sel.bmp")
        Me.imaIcons.Images.SetKeyName(2, "Final.bmp")
        Me.imaIcons.Images.SetKeyName(3, "Final_sel.bmp")
        Me.imaIcons.Images.SetKeyName(4, "Year.bmp")
        '
        'pbShiftPlanLoad
        '
        Me.pbShiftPlanLoad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbShiftPlanLoad.Location = New System.Drawing.Point(3, 3)
        Me.pbShiftPlanLoad.Name = "pbShiftPlanLoad"
        Me.pbShiftPlanLoad.Size = New System.Drawing.Size(180, 20)
        Me.pbShiftPlanLoad.TabIndex = 1
        '
        'flpShiftPlan
        '
        Me.flpShiftPlan.AutoScroll = True
        Me.flpShiftPlan.Controls.Add(Me.btnSave)
        Me.flpShiftPlan.Controls.Add(Me.lblShiftPlan)
        Me.flpShiftPlan.Controls.Add(Me.lblNoPrecedingPlan)
        Me.flpShiftPlan.Controls.Add(Me.dgvLastShiftplan)
        Me.flpShiftPlan.Controls.Add(Me.dgvShiftPlan)
        Me.flpShiftPlan.Controls.Add(Me.pnlPrimes)
        Me.flpShiftPlan.Controls.Add(Me.pnlData)
        Me.flpShiftPlan.Controls.Add(Me.pnlShiftCounter)
        Me.flpShiftPlan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpShiftPlan.Location = New System.Drawing.Point(0, 0)
        Me.flpShiftPlan.Name = "flpShiftPlan"
        Me.flpShiftPlan.Size = New System.Drawing.Size(872, 495)
        Me.flpShiftPlan.TabIndex = 3
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(3, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 24)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblShiftPlan
        '
        Me.lblShiftPlan.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShiftPlan.Location = New System.Drawing.Point(57, 3)
        Me.lblShiftPlan.Margin = New System.Windows.Forms.Padding(3)
        Me.lblShiftPlan.Name = "lblShiftPlan"
        Me.lblShiftPlan.Size = New System.Drawing.Size(587, 24)
        Me.lblShiftPlan.TabIndex = 1
        Me.lblShiftPlan.Text = "- no shiftplan loaded -"
        Me.lblShiftPlan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoPrecedingPlan
        '
        Me.lblNoPrecedingPlan.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoPrecedingPlan.ForeColor = System.Drawing.Color.Red
        Me.lblNoPrecedingPlan.Location = New System.Drawing.Point(3, 30)
        Me.lblNoPrecedingPlan.Name = "lblNoPrecedingPlan"
        Me.lblNoPrecedingPlan.Size = New System.Drawing.Size(608, 27)
        Me.lblNoPrecedingPlan.TabIndex = 4
        Me.lblNoPrecedingPlan.Text = "No preceding shift plan found !"
        Me.lblNoPrecedingPlan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNoPrecedingPlan.Visible = False
        '
        'dgvLastShiftplan
        '
        Me.dgvLastShiftplan.AllowUserToAddRows = False
        Me.dgvLastShiftplan.AllowUserToDeleteRows = False
        Me.dgvLastShiftplan.AllowUserToResizeColumns = False
        Me.dgvLastShiftplan.AllowUserToResizeRows = False
        Me.dgvLastShiftplan.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLastShiftplan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLastShiftplan.ColumnHeadersVisible = False
        Me.dgvLastShiftplan.Location = New System.Drawing.Point(3, 60)
        Me.dgvLastShiftplan.MultiSelect = False
        Me.dgvLastShiftplan.Name = "dgvLastShiftplan"
        Me.dgvLastShiftplan.ReadOnly = True
        Me.dgvLastShiftplan.RowHeadersVisible = False
        Me.dgvLastShiftplan.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvLastShiftplan.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvLastShiftplan.Size = New System.Drawing.Size(608, 37)
        Me.dgvLastShiftplan.TabIndex = 3
        Me.dgvLastShiftplan.Visible = False
        '
        'dgvShiftPlan
        '
        Me.dgvShiftPlan.AllowUserToAddRows = False
        Me.dgvShiftPlan.AllowUserToDeleteRows = False
        Me.dgvShiftPlan.AllowUserToResizeColumns = False
        Me.dgvShiftPlan.AllowUserToResizeRows = False
        Me.dgvShiftPlan.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvShiftPlan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShiftPlan.Location = New System.Drawing.Point(3, 103)
        Me.dgvShiftPlan.MultiSelect = False
        Me.dgvShiftPlan.Name = "dgvShiftPlan"
        Me.dgvShiftPlan.ReadOnly = True
        Me.dgvShiftPlan.RowHeadersVisible = False
        Me.dgvShiftPlan.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvShiftPlan.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvShiftPlan.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvShiftPlan.ShowCellToolTips = False
        Me.dgvShiftPlan.Size = New System.Drawing.Size(608, 35)
        Me.dgvShiftPlan.TabIndex = 0
        '
        'pnlPrimes
        '
        Me.pnlPrimes.BackColor = System.Drawing.Color.Silver
        Me.pnlPrimes.Controls.Add(Me.cbRounded)
        Me.pnlPrimes.Controls.Add(Me.btnDateProblem)
        Me.pnlPrimes.Controls.Add(Me.cbShowDelta)
        Me.pnlPrimes.Controls.Add(Me.cbShowNorm)
        Me.pnlPrimes.Controls.Add(Me.cbShowReal)
        Me.pnlPrimes.Controls.Add(Me.dgvPrimes)
        Me.pnlPrimes.Controls.Add(Me.btnPrimesReload)
        Me.pnlPrimes.Controls.Add(Me.tbPrimePeriodEnd)
        Me.pnlPrimes.Controls.Add(Me.tbPrimePeriodStart)
        Me.pnlPrimes.Controls.Add(Me.Label1)
        Me.pnlPrimes.Location = New System.Drawing.Point(3, 144)
        Me.pnlPrimes.Name = "pnlPrimes"
        Me.pnlPrimes.Size = New System.Drawing.Size(794, 121)
        Me.pnlPrimes.TabIndex = 7
        '
        'cbRounded
        '
        Me.cbRounded.AutoSize = True
        Me.cbRounded.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRounded.Location = New System.Drawing.Point(693, 8)
        Me.cbRounded.Name = "cbRounded"
        Me.cbRounded.Size = New System.Drawing.Size(76, 17)
        Me.cbRounded.TabIndex = 9
        Me.cbRounded.Text = "Rounded"
        Me.cbRounded.UseVisualStyleBackColor = True
        '
        'btnDateProblem
        '
        Me.btnDateProblem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDateProblem.Location = New System.Drawing.Point(436, 4)
        Me.btnDateProblem.Name = "btnDateProblem"
        Me.btnDateProblem.Size = New System.Drawing.Size(17, 20)
        Me.btnDateProblem.TabIndex = 8
        Me.btnDateProblem.Text = "!"
        Me.btnDateProblem.UseVisualStyleBackColor = True
        '
        'cbShowDelta
        '
        Me.cbShowDelta.AutoSize = True
        Me.cbShowDelta.Checked = True
        Me.cbShowDelta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShowDelta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowDelta.Location = New System.Drawing.Point(637, 8)
        Me.cbShowDelta.Name = "cbShowDelta"
        Me.cbShowDelta.Size = New System.Drawing.Size(50, 17)
        Me.cbShowDelta.TabIndex = 7
        Me.cbShowDelta.Text = "delta"
        Me.cbShowDelta.UseVisualStyleBackColor = True
        '
        'cbShowNorm
        '
        Me.cbShowNorm.AutoSize = True
        Me.cbShowNorm.Checked = True
        Me.cbShowNorm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShowNorm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowNorm.Location = New System.Drawing.Point(587, 7)
        Me.cbShowNorm.Name = "cbShowNorm"
        Me.cbShowNorm.Size = New System.Drawing.Size(50, 17)
        Me.cbShowNorm.TabIndex = 6
        Me.cbShowNorm.Text = "norm"
        Me.cbShowNorm.UseVisualStyleBackColor = True
        '
        'cbShowReal
        '
        Me.cbShowReal.AutoSize = True
        Me.cbShowReal.Checked = True
        Me.cbShowReal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShowReal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowReal.Location = New System.Drawing.Point(537, 7)
        Me.cbShowReal.Name = "cbShowReal"
        Me.cbShowReal.Size = New System.Drawing.Size(44, 17)
        Me.cbShowReal.TabIndex = 5
        Me.cbShowReal.Text = "real"
        Me.cbShowReal.UseVisualStyleBackColor = True
        '
        'dgvPrimes
        '
        Me.dgvPrimes.AllowUserToAddRows = False
        Me.dgvPrimes.AllowUserToDeleteRows = False
        Me.dgvPrimes.AllowUserToResizeColumns = False
        Me.dgvPrimes.AllowUserToResizeRows = False
        Me.dgvPrimes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrimes.ColumnHeadersVisible = False
        Me.dgvPrimes.Location = New System.Drawing.Point(0, 28)
        Me.dgvPrimes.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.dgvPrimes.MultiSelect = False
        Me.dgvPrimes.Name = "dgvPrimes"
        Me.dgvPrimes.ReadOnly = True
        Me.dgvPrimes.RowHeadersVisible = False
        Me.dgvPrimes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvPrimes.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvPrimes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvPrimes.Size = New System.Drawing.Size(609, 91)
        Me.dgvPrimes.TabIndex = 4
        '
        'btnPrimesReload
        '
        Me.btnPrimesReload.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrimesReload.Location = New System.Drawing.Point(459, 4)
        Me.btnPrimesReload.Name = "btnPrimesReload"
        Me.btnPrimesReload.Size = New System.Drawing.Size(74, 20)
        Me.btnPrimesReload.TabIndex = 3
        Me.btnPrimesReload.Text = "reload data"
        Me.btnPrimesReload.UseVisualStyleBackColor = True
        '
        'tbPrimePeriodEnd
        '
        Me.tbPrimePeriodEnd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPrimePeriodEnd.Location = New System.Drawing.Point(358, 3)
        Me.tbPrimePeriodEnd.MaxLength = 10
        Me.tbPrimePeriodEnd.Name = "tbPrimePeriodEnd"
        Me.tbPrimePeriodEnd.Size = New System.Drawing.Size(72, 21)
        Me.tbPrimePeriodEnd.TabIndex = 2
        Me.tbPrimePeriodEnd.Text = "31.01.2020"
        Me.tbPrimePeriodEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbPrimePeriodStart
        '
        Me.tbPrimePeriodStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPrimePeriodStart.Location = New System.Drawing.Point(280, 3)
        Me.tbPrimePeriodStart.MaxLength = 10
        Me.tbPrimePeriodStart.Name = "tbPrimePeriodStart"
        Me.tbPrimePeriodStart.Size = New System.Drawing.Size(72, 21)
        Me.tbPrimePeriodStart.TabIndex = 1
        Me.tbPrimePeriodStart.Text = "01.01.2020"
        Me.tbPrimePeriodStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(271, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The agents prime information for period:"
        '
        'pnlData
        '
        Me.pnlData.BackColor = System.Drawing.Color.Silver
        Me.pnlData.Controls.Add(Me.btnplus01)
        Me.pnlData.Controls.Add(Me.btnHoursSelectRows)
        Me.pnlData.Controls.Add(Me.dgvData)
        Me.pnlData.Controls.Add(Me.lblValuesInHours)
        Me.pnlData.Controls.Add(Me.lblHiddenRows)
        Me.pnlData.Location = New System.Drawing.Point(3, 271)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(693, 111)
        Me.pnlData.TabIndex = 8
        '
        'btnplus01
        '
        Me.btnplus01.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnplus01.Image = CType(resources.GetObject("btnplus01.Image"), System.Drawing.Image)
        Me.btnplus01.Location = New System.Drawing.Point(646, 8)
        Me.btnplus01.Name = "btnplus01"
        Me.btnplus01.Size = New System.Drawing.Size(14, 14)
        Me.btnplus01.TabIndex = 8
        Me.btnplus01.UseVisualStyleBackColor = True
        '
        'btnHoursSelectRows
        '
        Me.btnHoursSelectRows.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHoursSelectRows.Location = New System.Drawing.Point(392, 3)
        Me.btnHoursSelectRows.Name = "btnHoursSelectRows"
        Me.btnHoursSelectRows.Size = New System.Drawing.Size(58, 21)
        Me.btnHoursSelectRows.TabIndex = 7
        Me.btnHoursSelectRows.Text = "select..."
        Me.btnHoursSelectRows.UseVisualStyleBackColor = True
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.AllowUserToResizeColumns = False
        Me.dgvData.AllowUserToResizeRows = False
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.ColumnHeadersVisible = False
        Me.dgvData.Location = New System.Drawing.Point(0, 26)
        Me.dgvData.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.dgvData.MultiSelect = False
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowHeadersVisible = False
        Me.dgvData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvData.Size = New System.Drawing.Size(608, 33)
        Me.dgvData.TabIndex = 2
        '
        'lblValuesInHours
        '
        Me.lblValuesInHours.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValuesInHours.Location = New System.Drawing.Point(3, 3)
        Me.lblValuesInHours.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblValuesInHours.Name = "lblValuesInHours"
        Me.lblValuesInHours.Size = New System.Drawing.Size(386, 20)
        Me.lblValuesInHours.TabIndex = 5
        Me.lblValuesInHours.Text = "Every value below is in hours (h), if not stated otherwise."
        Me.lblValuesInHours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHiddenRows
        '
        Me.lblHiddenRows.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiddenRows.ForeColor = System.Drawing.Color.Red
        Me.lblHiddenRows.Location = New System.Drawing.Point(456, 3)
        Me.lblHiddenRows.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblHiddenRows.Name = "lblHiddenRows"
        Me.lblHiddenRows.Size = New System.Drawing.Size(216, 20)
        Me.lblHiddenRows.TabIndex = 6
        Me.lblHiddenRows.Text = "!!! Some rows are hidden !!! "
        Me.lblHiddenRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHiddenRows.Visible = False
        '
        'pnlShiftCounter
        '
        Me.pnlShiftCounter.BackColor = System.Drawing.Color.Silver
        Me.pnlShiftCounter.Controls.Add(Me.cbAddStandby)
        Me.pnlShiftCounter.Controls.Add(Me.cbAddMal)
        Me.pnlShiftCounter.Controls.Add(Me.btnShiftsReload)
        Me.pnlShiftCounter.Controls.Add(Me.tbShiftsPeriodEnd)
        Me.pnlShiftCounter.Controls.Add(Me.tbShiftsPeriodStart)
        Me.pnlShiftCounter.Controls.Add(Me.dgvShiftCounter)
        Me.pnlShiftCounter.Controls.Add(Me.btnShiftCounterSettings)
        Me.pnlShiftCounter.Controls.Add(Me.Label2)
        Me.pnlShiftCounter.Location = New System.Drawing.Point(3, 388)
        Me.pnlShiftCounter.Name = "pnlShiftCounter"
        Me.pnlShiftCounter.Size = New System.Drawing.Size(693, 84)
        Me.pnlShiftCounter.TabIndex = 9
        '
        'cbAddStandby
        '
        Me.cbAddStandby.AutoSize = True
        Me.cbAddStandby.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddStandby.Location = New System.Drawing.Point(498, 7)
        Me.cbAddStandby.Name = "cbAddStandby"
        Me.cbAddStandby.Size = New System.Drawing.Size(86, 17)
        Me.cbAddStandby.TabIndex = 7
        Me.cbAddStandby.Text = "add standby"
        Me.cbAddStandby.UseVisualStyleBackColor = True
        '
        'cbAddMal
        '
        Me.cbAddMal.AutoSize = True
        Me.cbAddMal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddMal.Location = New System.Drawing.Point(429, 7)
        Me.cbAddMal.Name = "cbAddMal"
        Me.cbAddMal.Size = New System.Drawing.Size(63, 17)
        Me.cbAddMal.TabIndex = 6
        Me.cbAddMal.Text = "add mal"
        Me.cbAddMal.UseVisualStyleBackColor = True
        '
        'btnShiftsReload
        '
        Me.btnShiftsReload.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShiftsReload.Location = New System.Drawing.Point(349, 4)
        Me.btnShiftsReload.Name = "btnShiftsReload"
        Me.btnShiftsReload.Size = New System.Drawing.Size(74, 21)
        Me.btnShiftsReload.TabIndex = 5
        Me.btnShiftsReload.Text = "reload data"
        Me.btnShiftsReload.UseVisualStyleBackColor = True
        '
        'tbShiftsPeriodEnd
        '
        Me.tbShiftsPeriodEnd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbShiftsPeriodEnd.Location = New System.Drawing.Point(271, 4)
        Me.tbShiftsPeriodEnd.MaxLength = 10
        Me.tbShiftsPeriodEnd.Name = "tbShiftsPeriodEnd"
        Me.tbShiftsPeriodEnd.Size = New System.Drawing.Size(72, 21)
        Me.tbShiftsPeriodEnd.TabIndex = 4
        Me.tbShiftsPeriodEnd.Text = "31.01.2020"
        Me.tbShiftsPeriodEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbShiftsPeriodStart
        '
        Me.tbShiftsPeriodStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbShiftsPeriodStart.Location = New System.Drawing.Point(193, 4)
        Me.tbShiftsPeriodStart.MaxLength = 10
        Me.tbShiftsPeriodStart.Name = "tbShiftsPeriodStart"
        Me.tbShiftsPeriodStart.Size = New System.Drawing.Size(72, 21)
        Me.tbShiftsPeriodStart.TabIndex = 3
        Me.tbShiftsPeriodStart.Text = "01.01.2020"
        Me.tbShiftsPeriodStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvShiftCounter
        '
        Me.dgvShiftCounter.AllowUserToAddRows = False
        Me.dgvShiftCounter.AllowUserToDeleteRows = False
        Me.dgvShiftCounter.AllowUserToResizeColumns = False
        Me.dgvShiftCounter.AllowUserToResizeRows = False
        Me.dgvShiftCounter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShiftCounter.ColumnHeadersVisible = False
        Me.dgvShiftCounter.Location = New System.Drawing.Point(0, 29)
        Me.dgvShiftCounter.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.dgvShiftCounter.MultiSelect = False
        Me.dgvShiftCounter.Name = "dgvShiftCounter"
        Me.dgvShiftCounter.ReadOnly = True
        Me.dgvShiftCounter.RowHeadersVisible = False
        Me.dgvShiftCounter.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvShiftCounter.Size = New System.Drawing.Size(608, 48)
        Me.dgvShiftCounter.TabIndex = 2
        '
        'btnShiftCounterSettings
        '
        Me.btnShiftCounterSettings.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShiftCounterSettings.Location = New System.Drawing.Point(590, 3)
        Me.btnShiftCounterSettings.Name = "btnShiftCounterSettings"
        Me.btnShiftCounterSettings.Size = New System.Drawing.Size(86, 21)
        Me.btnShiftCounterSettings.TabIndex = 1
        Me.btnShiftCounterSettings.Text = "settings..."
        Me.btnShiftCounterSettings.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(195, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Shift Counter for the period:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sstShiftPlan
        '
        Me.sstShiftPlan.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tslLogin, Me.tslChangeUser, Me.tslLoggedUsers})
        Me.sstShiftPlan.Location = New System.Drawing.Point(0, 519)
        Me.sstShiftPlan.Name = "sstShiftPlan"
        Me.sstShiftPlan.Size = New System.Drawing.Size(1068, 25)
        Me.sstShiftPlan.TabIndex = 5
        Me.sstShiftPlan.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(33, 20)
        Me.ToolStripStatusLabel1.Text = "User:"
        '
        'tslLogin
        '
        Me.tslLogin.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslLogin.Margin = New System.Windows.Forms.Padding(5)
        Me.tslLogin.Name = "tslLogin"
        Me.tslLogin.Size = New System.Drawing.Size(12, 15)
        Me.tslLogin.Text = "-"
        '
        'tslChangeUser
        '
        Me.tslChangeUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tslChangeUser.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslChangeUser.Name = "tslChangeUser"
        Me.tslChangeUser.Size = New System.Drawing.Size(78, 20)
        Me.tslChangeUser.Text = "Change User"
        '
        'tslLoggedUsers
        '
        Me.tslLoggedUsers.Name = "tslLoggedUsers"
        Me.tslLoggedUsers.Size = New System.Drawing.Size(119, 20)
        Me.tslLoggedUsers.Text = "ToolStripStatusLabel2"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShiftplan, Me.mnuImport, Me.mnuComments, Me.mnuTest, Me.mnuTools, Me.mnuLock, Me.mnuDisplay, Me.mnuUndo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1068, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuShiftplan
        '
        Me.mnuShiftplan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShiftplan_New, Me.mnuShiftplan_DeleteAll, Me.mnuShiftplan_Newbar, Me.mnuShiftplan_Save, Me.mnuShiftplan_SaveBar, Me.mnuShiftplan_U_PrintPreview, Me.mnuShiftplan_U_Print, Me.mnuShiftplan_U_PDF, Me.mnuShiftplan_U_Excel, Me.mnuShiftplan_UserBar, Me.mnuShiftplan_G_PrintPreview, Me.mnuShiftplan_G_Print, Me.mnuShiftplan_G_PDF, Me.mnuShiftplan_GeneralBar, Me.mnuShiftplan_M_Email_all, Me.mnuShiftplan_M_Cet, Me.mnuShiftplan_M_Prim, Me.mnuShiftplan_M_Nuits, Me.mnuShiftplan_MasterAllBar, Me.mnuShiftplan_M_PrintPreview, Me.mnuShiftplan_M_Print, Me.mnuShiftplan_M_PDF, Me.mnuShiftplan_MasterBar, Me.mnuShiftplan_Exit})
        Me.mnuShiftplan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan.Name = "mnuShiftplan"
        Me.mnuShiftplan.Size = New System.Drawing.Size(69, 20)
        Me.mnuShiftplan.Text = "Shift plan"
        '
        'mnuShiftplan_New
        '
        Me.mnuShiftplan_New.Image = My.Resources.Resources._new
        Me.mnuShiftplan_New.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_New.Name = "mnuShiftplan_New"
        Me.mnuShiftplan_New.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_New.Text = "New..."
        '
        'mnuShiftplan_DeleteAll
        '
        Me.mnuShiftplan_DeleteAll.Image = My.Resources.Resources.DeleteAll
        Me.mnuShiftplan_DeleteAll.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_DeleteAll.Name = "mnuShiftplan_DeleteAll"
        Me.mnuShiftplan_DeleteAll.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_DeleteAll.Text = "Delete all shifts..."
        '
        'mnuShiftplan_Newbar
        '
        Me.mnuShiftplan_Newbar.Name = "mnuShiftplan_Newbar"
        Me.mnuShiftplan_Newbar.Size = New System.Drawing.Size(286, 6)
        '
        'mnuShiftplan_Save
        '
        Me.mnuShiftplan_Save.Image = My.Resources.Resources.Save
        Me.mnuShiftplan_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_Save.Name = "mnuShiftplan_Save"
        Me.mnuShiftplan_Save.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_Save.Text = "Save Changes"
        '
        'mnuShiftplan_SaveBar
        '
        Me.mnuShiftplan_SaveBar.Name = "mnuShiftplan_SaveBar"
        Me.mnuShiftplan_SaveBar.Size = New System.Drawing.Size(286, 6)
        '
        'mnuShiftplan_U_PrintPreview
        '
        Me.mnuShiftplan_U_PrintPreview.Image = My.Resources.Resources.printpreview
        Me.mnuShiftplan_U_PrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_U_PrintPreview.Name = "mnuShiftplan_U_PrintPreview"
        Me.mnuShiftplan_U_PrintPreview.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_U_PrintPreview.Text = "Shift Plan (__) - Print Preview"
        '
        'mnuShiftplan_U_Print
        '
        Me.mnuShiftplan_U_Print.Image = My.Resources.Resources.print
        Me.mnuShiftplan_U_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_U_Print.Name = "mnuShiftplan_U_Print"
        Me.mnuShiftplan_U_Print.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_U_Print.Text = "Shift Plan (__) - Print..."
        '
        'mnuShiftplan_U_PDF
        '
        Me.mnuShiftplan_U_PDF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreatePDFFileToolStripMenuItem, Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem})
        Me.mnuShiftplan_U_PDF.Image = My.Resources.Resources.pdf
        Me.mnuShiftplan_U_PDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_U_PDF.Name = "mnuShiftplan_U_PDF"
        Me.mnuShiftplan_U_PDF.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_U_PDF.Text = "Shift Plan (__) - Create PDF file"
        '
        'CreatePDFFileToolStripMenuItem
        '
        Me.CreatePDFFileToolStripMenuItem.Image = My.Resources.Resources.pdf
        Me.CreatePDFFileToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreatePDFFileToolStripMenuItem.Name = "CreatePDFFileToolStripMenuItem"
        Me.CreatePDFFileToolStripMenuItem.Size = New System.Drawing.Size(283, 30)
        Me.CreatePDFFileToolStripMenuItem.Text = "Create PDF file"
        '
        'CreateAndSendPDFFileToYourEmailToolStripMenuItem
        '
        Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem.Image = My.Resources.Resources.email
        Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem.Name = "CreateAndSendPDFFileToYourEmailToolStripMenuItem"
        Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem.Size = New System.Drawing.Size(283, 30)
        Me.CreateAndSendPDFFileToYourEmailToolStripMenuItem.Text = "Create and send PDF file to your email"
        '
        'mnuShiftplan_U_Excel
        '
        Me.mnuShiftplan_U_Excel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CretaeExcelFileToolStripMenuItem, Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem, Me.ToolStripMenuItem3, Me.CreateExcelFileWithAllDataToolStripMenuItem, Me.CreateExcelFileWithAllDataemailToolStripMenuItem})
        Me.mnuShiftplan_U_Excel.Image = My.Resources.Resources.excel
        Me.mnuShiftplan_U_Excel.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_U_Excel.Name = "mnuShiftplan_U_Excel"
        Me.mnuShiftplan_U_Excel.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_U_Excel.Text = "Shift Plan (__) - Create Excel file"
        '
        'CretaeExcelFileToolStripMenuItem
        '
        Me.CretaeExcelFileToolStripMenuItem.Image = My.Resources.Resources.excel
        Me.CretaeExcelFileToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.CretaeExcelFileToolStripMenuItem.Name = "CretaeExcelFileToolStripMenuItem"
        Me.CretaeExcelFileToolStripMenuItem.Size = New System.Drawing.Size(289, 30)
        Me.CretaeExcelFileToolStripMenuItem.Text = "Create Excel file"
        '
        'CreateExcelFileAndSendToYourEmailToolStripMenuItem
        '
        Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem.Image = My.Resources.Resources.excel_email
        Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem.Name = "CreateExcelFileAndSendToYourEmailToolStripMenuItem"
        Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem.Size = New System.Drawing.Size(289, 30)
        Me.CreateExcelFileAndSendToYourEmailToolStripMenuItem.Text = "Create and send Excel file to your email"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(286, 6)
        '
        'CreateExcelFileWithAllDataToolStripMenuItem
        '
        Me.CreateExcelFileWithAllDataToolStripMenuItem.Image = My.Resources.Resources.excel
        Me.CreateExcelFileWithAllDataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateExcelFileWithAllDataToolStripMenuItem.Name = "CreateExcelFileWithAllDataToolStripMenuItem"
        Me.CreateExcelFileWithAllDataToolStripMenuItem.Size = New System.Drawing.Size(289, 30)
        Me.CreateExcelFileWithAllDataToolStripMenuItem.Text = "Create Excel file with all data"
        '
        'CreateExcelFileWithAllDataemailToolStripMenuItem
        '
        Me.CreateExcelFileWithAllDataemailToolStripMenuItem.Image = My.Resources.Resources.excel_email
        Me.CreateExcelFileWithAllDataemailToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateExcelFileWithAllDataemailToolStripMenuItem.Name = "CreateExcelFileWithAllDataemailToolStripMenuItem"
        Me.CreateExcelFileWithAllDataemailToolStripMenuItem.Size = New System.Drawing.Size(289, 30)
        Me.CreateExcelFileWithAllDataemailToolStripMenuItem.Text = "Create Excel file with all data (+email)"
        '
        'mnuShiftplan_UserBar
        '
        Me.mnuShiftplan_UserBar.Name = "mnuShiftplan_UserBar"
        Me.mnuShiftplan_UserBar.Size = New System.Drawing.Size(286, 6)
        '
        'mnuShiftplan_G_PrintPreview
        '
        Me.mnuShiftplan_G_PrintPreview.Image = My.Resources.Resources.printpreview
        Me.mnuShiftplan_G_PrintPreview.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_G_PrintPreview.Name = "mnuShiftplan_G_PrintPreview"
        Me.mnuShiftplan_G_PrintPreview.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_G_PrintPreview.Text = "Shift Plan (general) - Print Preview"
        '
        'mnuShiftplan_G_Print
        '
        Me.mnuShiftplan_G_Print.Image = My.Resources.Resources.print
        Me.mnuShiftplan_G_Print.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_G_Print.Name = "mnuShiftplan_G_Print"
        Me.mnuShiftplan_G_Print.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_G_Print.Text = "Shift Plan (general) - Print..."
        '
        'mnuShiftplan_G_PDF
        '
        Me.mnuShiftplan_G_PDF.Image = My.Resources.Resources.pdf
        Me.mnuShiftplan_G_PDF.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_G_PDF.Name = "mnuShiftplan_G_PDF"
        Me.mnuShiftplan_G_PDF.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_G_PDF.Text = "Shift Plan (general) - Create PDF file"
        '
        'mnuShiftplan_GeneralBar
        '
        Me.mnuShiftplan_GeneralBar.Name = "mnuShiftplan_GeneralBar"
        Me.mnuShiftplan_GeneralBar.Size = New System.Drawing.Size(286, 6)
        '
        'mnuShiftplan_M_Email_all
        '
        Me.mnuShiftplan_M_Email_all.Image = My.Resources.Resources.email
        Me.mnuShiftplan_M_Email_all.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_M_Email_all.Name = "mnuShiftplan_M_Email_all"
        Me.mnuShiftplan_M_Email_all.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_Email_all.Text = "Master - Create PDF/ Email to everyone"
        '
        'mnuShiftplan_M_Cet
        '
        Me.mnuShiftplan_M_Cet.Image = My.Resources.Resources.cet
        Me.mnuShiftplan_M_Cet.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_M_Cet.Name = "mnuShiftplan_M_Cet"
        Me.mnuShiftplan_M_Cet.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_Cet.Text = "Master - Create CET excel file"
        '
        'mnuShiftplan_M_Prim
        '
        Me.mnuShiftplan_M_Prim.Image = My.Resources.Resources.primes
        Me.mnuShiftplan_M_Prim.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_M_Prim.Name = "mnuShiftplan_M_Prim"
        Me.mnuShiftplan_M_Prim.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_Prim.Text = "Master - Create Primes excel file"
        '
        'mnuShiftplan_M_Nuits
        '
        Me.mnuShiftplan_M_Nuits.Image = My.Resources.Resources.nuits
        Me.mnuShiftplan_M_Nuits.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.mnuShiftplan_M_Nuits.Name = "mnuShiftplan_M_Nuits"
        Me.mnuShiftplan_M_Nuits.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_Nuits.Text = "Master - Create Nuits prestées excel file"
        '
        'mnuShiftplan_MasterAllBar
        '
        Me.mnuShiftplan_MasterAllBar.Name = "mnuShiftplan_MasterAllBar"
        Me.mnuShiftplan_MasterAllBar.Size = New System.Drawing.Size(286, 6)
        '
        'mnuShiftplan_M_PrintPreview
        '
        Me.mnuShiftplan_M_PrintPreview.Image = My.Resources.Resources.printpreviewM
        Me.mnuShiftplan_M_PrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_M_PrintPreview.Name = "mnuShiftplan_M_PrintPreview"
        Me.mnuShiftplan_M_PrintPreview.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_PrintPreview.Text = "Master plan - Print Preview"
        '
        'mnuShiftplan_M_Print
        '
        Me.mnuShiftplan_M_Print.Image = My.Resources.Resources.printM
        Me.mnuShiftplan_M_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_M_Print.Name = "mnuShiftplan_M_Print"
        Me.mnuShiftplan_M_Print.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_Print.Text = "Master plan - Print..."
        '
        'mnuShiftplan_M_PDF
        '
        Me.mnuShiftplan_M_PDF.Image = My.Resources.Resources.pdfM
        Me.mnuShiftplan_M_PDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_M_PDF.Name = "mnuShiftplan_M_PDF"
        Me.mnuShiftplan_M_PDF.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_M_PDF.Text = "Master plan - Create PDF file"
        '
        'mnuShiftplan_MasterBar
        '
        Me.mnuShiftplan_MasterBar.Name = "mnuShiftplan_MasterBar"
        Me.mnuShiftplan_MasterBar.Size = New System.Drawing.Size(286, 6)
        '
        'mnuShiftplan_Exit
        '
        Me.mnuShiftplan_Exit.Image = My.Resources.Resources._Exit
        Me.mnuShiftplan_Exit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShiftplan_Exit.Name = "mnuShiftplan_Exit"
        Me.mnuShiftplan_Exit.Size = New System.Drawing.Size(289, 30)
        Me.mnuShiftplan_Exit.Text = "Back to Main Menu"
        '
        'mnuImport
        '
        Me.mnuImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImport_Excel, Me.mnuImport_Conge, Me.mnuImport_SO})
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(55, 20)
        Me.mnuImport.Text = "Import"
        '
        'mnuImport_Excel
        '
        Me.mnuImport_Excel.Image = My.Resources.Resources.excelimport
        Me.mnuImport_Excel.Name = "mnuImport_Excel"
        Me.mnuImport_Excel.Size = New System.Drawing.Size(254, 30)
        Me.mnuImport_Excel.Text = "Import data from excel sheet"
        '
        'mnuImport_Conge
        '
        Me.mnuImport_Conge.Image = My.Resources.Resources.congeimport
        Me.mnuImport_Conge.Name = "mnuImport_Conge"
        Me.mnuImport_Conge.Size = New System.Drawing.Size(254, 30)
        Me.mnuImport_Conge.Text = "Import Congés from Congé plan"
        '
        'mnuImport_SO
        '
        Me.mnuImport_SO.Image = My.Resources.Resources.specialoccurrences
        Me.mnuImport_SO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuImport_SO.Name = "mnuImport_SO"
        Me.mnuImport_SO.Size = New System.Drawing.Size(254, 30)
        Me.mnuImport_SO.Text = "Import Special Occurrences"
        '
        'mnuComments
        '
        Me.mnuComments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComments_Comments})
        Me.mnuComments.Name = "mnuComments"
        Me.mnuComments.Size = New System.Drawing.Size(78, 20)
        Me.mnuComments.Text = "Comments"
        '
        'mnuComments_Comments
        '
        Me.mnuComments_Comments.Image = My.Resources.Resources.comments
        Me.mnuComments_Comments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuComments_Comments.Name = "mnuComments_Comments"
        Me.mnuComments_Comments.Size = New System.Drawing.Size(162, 30)
        Me.mnuComments_Comments.Text = "Edit comments"
        '
        'mnuTest
        '
        Me.mnuTest.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTest_Test1, Me.mnuTest_Test2})
        Me.mnuTest.Name = "mnuTest"
        Me.mnuTest.Size = New System.Drawing.Size(39, 20)
        Me.mnuTest.Text = "Test"
        '
        'mnuTest_Test1
        '
        Me.mnuTest_Test1.Image = My.Resources.Resources.test_1
        Me.mnuTest_Test1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuTest_Test1.Name = "mnuTest_Test1"
        Me.mnuTest_Test1.Size = New System.Drawing.Size(108, 30)
        Me.mnuTest_Test1.Text = "Test1"
        '
        'mnuTest_Test2
        '
        Me.mnuTest_Test2.Image = My.Resources.Resources.test_2
        Me.mnuTest_Test2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuTest_Test2.Name = "mnuTest_Test2"
        Me.mnuTest_Test2.Size = New System.Drawing.Size(108, 30)
        Me.mnuTest_Test2.Text = "Test2"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTools_ExtraSolde, Me.mnuTools_Conge, Me.mnuTools_WorkingWishes, Me.MeetingManagerToolStripMenuItem})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(78, 20)
        Me.mnuTools.Text = "Other tools"
        '
        'mnuTools_ExtraSolde
        '
        Me.mnuTools_ExtraSolde.Image = My.Resources.Resources.ExtraSoldes
        Me.mnuTools_ExtraSolde.Name = "mnuTools_ExtraSolde"
        Me.mnuTools_ExtraSolde.Size = New System.Drawing.Size(229, 30)
        Me.mnuTools_ExtraSolde.Text = "Extra solde manager"
        '
        'mnuTools_Conge
        '
        Me.mnuTools_Conge.Image = My.Resources.Resources.conge
        Me.mnuTools_Conge.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuTools_Conge.Name = "mnuTools_Conge"
        Me.mnuTools_Conge.Size = New System.Drawing.Size(229, 30)
        Me.mnuTools_Conge.Text = "Conge Manager"
        '
        'mnuTools_WorkingWishes
        '
        Me.mnuTools_WorkingWishes.Image = My.Resources.Resources.workingwishes
        Me.mnuTools_WorkingWishes.Name = "mnuTools_WorkingWishes"
        Me.mnuTools_WorkingWishes.Size = New System.Drawing.Size(229, 30)
        Me.mnuTools_WorkingWishes.Text = "End of Year Working Wishes"
        '
        'MeetingManagerToolStripMenuItem
        '
        Me.MeetingManagerToolStripMenuItem.Image = My.Resources.Resources.meetingmanager
        Me.MeetingManagerToolStripMenuItem.Name = "MeetingManagerToolStripMenuItem"
        Me.MeetingManagerToolStripMenuItem.Size = New System.Drawing.Size(229, 30)
        Me.MeetingManagerToolStripMenuItem.Text = "Meeting Manager"
        '
        'mnuLock
        '
        Me.mnuLock.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVisible, Me.mnuLocked})
        Me.mnuLock.Name = "mnuLock"
        Me.mnuLock.Size = New System.Drawing.Size(74, 20)
        Me.mnuLock.Text = "Lock/Hide"
        '
        'mnuVisible
        '
        Me.mnuVisible.Image = My.Resources.Resources.visible2
        Me.mnuVisible.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuVisible.Name = "mnuVisible"
        Me.mnuVisible.Size = New System.Drawing.Size(202, 30)
        Me.mnuVisible.Text = "Shift plan is visible"
        '
        'mnuLocked
        '
        Me.mnuLocked.Image = My.Resources.Resources.unlocked
        Me.mnuLocked.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuLocked.Name = "mnuLocked"
        Me.mnuLocked.Size = New System.Drawing.Size(202, 30)
        Me.mnuLocked.Text = "Shift plan is not locked"
        '
        'mnuDisplay
        '
        Me.mnuDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisplayShifts_All, Me.mnuDisplayShifts_Operational, Me.mnuDisplayShifts_RestHours, Me.ToolStripMenuItem1, Me.mnuDisplayPreceding, Me.mnuDisplayHourInformtion, Me.mnuShowAgentsPrimesInformationToolStripMenuItem, Me.mnuShowShiftCounter, Me.ToolStripMenuItem2, Me.mnuDisplaySelectRows})
        Me.mnuDisplay.Name = "mnuDisplay"
        Me.mnuDisplay.Size = New System.Drawing.Size(57, 20)
        Me.mnuDisplay.Text = "Display"
        '
        'mnuDisplayShifts_All
        '
        Me.mnuDisplayShifts_All.Image = My.Resources.Resources.check
        Me.mnuDisplayShifts_All.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuDisplayShifts_All.Name = "mnuDisplayShifts_All"
        Me.mnuDisplayShifts_All.Size = New System.Drawing.Size(316, 30)
        Me.mnuDisplayShifts_All.Text = "show all shifts (normal view)"
        '
        'mnuDisplayShifts_Operational
        '
        Me.mnuDisplayShifts_Operational.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuDisplayShifts_Operational.Name = "mnuDisplayShifts_Operational"
        Me.mnuDisplayShifts_Operational.Size = New System.Drawing.Size(316, 30)
        Me.mnuDisplayShifts_Operational.Text = "show only operational shifts"
        '
        'mnuDisplayShifts_RestHours
        '
        Me.mnuDisplayShifts_RestHours.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuDisplayShifts_RestHours.Name = "mnuDisplayShifts_RestHours"
        Me.mnuDisplayShifts_RestHours.Size = New System.Drawing.Size(316, 30)
        Me.mnuDisplayShifts_RestHours.Text = "show Rest Time hours (not completed yet)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(313, 6)
        '
        'mnuDisplayPreceding
        '
        Me.mnuDisplayPreceding.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuDisplayPreceding.Name = "mnuDisplayPreceding"
        Me.mnuDisplayPreceding.Size = New System.Drawing.Size(316, 30)
        Me.mnuDisplayPreceding.Text = "show last days of preceding shiftplan"
        '
        'mnuDisplayHourInformtion
        '
        Me.mnuDisplayHourInformtion.Image = My.Resources.Resources.check
        Me.mnuDisplayHourInformtion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuDisplayHourInformtion.Name = "mnuDisplayHourInformtion"
        Me.mnuDisplayHourInformtion.Size = New System.Drawing.Size(316, 30)
        Me.mnuDisplayHourInformtion.Text = "show agent hour informations"
        '
        'mnuShowAgentsPrimesInformationToolStripMenuItem
        '
        Me.mnuShowAgentsPrimesInformationToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShowAgentsPrimesInformationToolStripMenuItem.Name = "mnuShowAgentsPrimesInformationToolStripMenuItem"
        Me.mnuShowAgentsPrimesInformationToolStripMenuItem.Size = New System.Drawing.Size(316, 30)
        Me.mnuShowAgentsPrimesInformationToolStripMenuItem.Text = "show agent's primes information"
        '
        'mnuShowShiftCounter
        '
        Me.mnuShowShiftCounter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShowShiftCounter.Name = "mnuShowShiftCounter"
        Me.mnuShowShiftCounter.Size = New System.Drawing.Size(316, 30)
        Me.mnuShowShiftCounter.Text = "show the Shift Counter"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(313, 6)
        '
        'mnuDisplaySelectRows
        '
        Me.mnuDisplaySelectRows.Name = "mnuDisplaySelectRows"
        Me.mnuDisplaySelectRows.Size = New System.Drawing.Size(316, 30)
        Me.mnuDisplaySelectRows.Text = "Select displayed data grid rows and columns"
        '
        'mnuUndo
        '
        Me.mnuUndo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUndoUndo, Me.mnuUndoRedo})
        Me.mnuUndo.Name = "mnuUndo"
        Me.mnuUndo.Size = New System.Drawing.Size(80, 20)
        Me.mnuUndo.Text = "Undo/Redo"
        '
        'mnuUndoUndo
        '
        Me.mnuUndoUndo.Enabled = False
        Me.mnuUndoUndo.Image = My.Resources.Resources.undo
        Me.mnuUndoUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuUndoUndo.Name = "mnuUndoUndo"
        Me.mnuUndoUndo.Size = New System.Drawing.Size(111, 30)
        Me.mnuUndoUndo.Text = "Undo"
        '
        'mnuUndoRedo
        '
        Me.mnuUndoRedo.Enabled = False
        Me.mnuUndoRedo.Image = My.Resources.Resources.redo
        Me.mnuUndoRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuUndoRedo.Name = "mnuUndoRedo"
        Me.mnuUndoRedo.Size = New System.Drawing.Size(111, 30)
        Me.mnuUndoRedo.Text = "Redo"
        '
        'imaSmiliesSmall
        '
        Me.imaSmiliesSmall.ImageStream = CType(resources.GetObject("imaSmiliesSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imaSmiliesSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.imaSmiliesSmall.Images.SetKeyName(0, "smiley_14_0.png")
        Me.imaSmiliesSmall.Images.SetKeyName(1, "smiley_14_1.png")
        Me.imaSmiliesSmall.Images.SetKeyName(2, "smiley_14_2.png")
        Me.imaSmiliesSmall.Images.SetKeyName(3, "smiley_14_3.png")
        Me.imaSmiliesSmall.Images.SetKeyName(4, "smiley_14_4.png")
        Me.imaSmiliesSmall.Images.SetKeyName(5, "smiley_14_5.png")
        Me.imaSmiliesSmall.Images.SetKeyName(6, "smiley_14_6.png")
        Me.imaSmiliesSmall.Images.SetKeyName(7, "smiley_14_7.png")
        Me.imaSmiliesSmall.Images.SetKeyName(8, "smiley_14_8.png")
        Me.imaSmiliesSmall.Images.SetKeyName(9, "smiley_14_9.png")
        '
        'frmShiftPlan
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1068, 544)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.sstShiftPlan)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmShiftPlan"
        Me.Text = "Form1"
        Me.tlpMain.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.scShiftPlans.Panel1.ResumeLayout(False)
        Me.scShiftPlans.Panel2.ResumeLayout(False)
        CType(Me.scShiftPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scShiftPlans.ResumeLayout(False)
        Me.tlpShiftPlanOverview.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.flpShiftPlan.ResumeLayout(False)
        CType(Me.dgvLastShiftplan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvShiftPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrimes.ResumeLayout(False)
        Me.pnlPrimes.PerformLayout()
        CType(Me.dgvPrimes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlData.ResumeLayout(False)
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlShiftCounter.ResumeLayout(False)
        Me.pnlShiftCounter.PerformLayout()
        CType(Me.dgvShiftCounter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstShiftPlan.ResumeLayout(False)
        Me.sstShiftPlan.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
