<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcome))
        Me.btnExtraSolde = New System.Windows.Forms.Button()
        Me.btnCongePlan = New System.Windows.Forms.Button()
        Me.lblExtraSoldePending = New System.Windows.Forms.Label()
        Me.sstWelcome = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLogin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLoggedUsers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.flpPrograms = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpLoginData = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLoginName = New System.Windows.Forms.Label()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.flpVersion = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.pnlShiftPlan = New System.Windows.Forms.Panel()
        Me.pbShiftPlan = New System.Windows.Forms.PictureBox()
        Me.btnShiftPlan = New System.Windows.Forms.Button()
        Me.pnlCongePlan = New System.Windows.Forms.Panel()
        Me.pbCongePlan = New System.Windows.Forms.PictureBox()
        Me.lblCongePending = New System.Windows.Forms.Label()
        Me.pnlExtraSolde = New System.Windows.Forms.Panel()
        Me.pbExtraSolde = New System.Windows.Forms.PictureBox()
        Me.pnlSpecialOccurrences = New System.Windows.Forms.Panel()
        Me.lblSpecialOccurrencesExplain = New System.Windows.Forms.Label()
        Me.btnSpecialOccurrences = New System.Windows.Forms.Button()
        Me.pcSpecialOccurrences = New System.Windows.Forms.PictureBox()
        Me.pnlMeetings = New System.Windows.Forms.Panel()
        Me.pbMeetings = New System.Windows.Forms.PictureBox()
        Me.btnMeetings = New System.Windows.Forms.Button()
        Me.pnlProjectManager = New System.Windows.Forms.Panel()
        Me.btnProjectManager = New System.Windows.Forms.Button()
        Me.pbProjectManager = New System.Windows.Forms.PictureBox()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.pbSettings = New System.Windows.Forms.PictureBox()
        Me.pnlAgentSettings = New System.Windows.Forms.Panel()
        Me.btnAgentSettings = New System.Windows.Forms.Button()
        Me.pbAgentSettings = New System.Windows.Forms.PictureBox()
        Me.pnlLog = New System.Windows.Forms.Panel()
        Me.btnLog = New System.Windows.Forms.Button()
        Me.pbLog = New System.Windows.Forms.PictureBox()
        Me.pnlStatistics = New System.Windows.Forms.Panel()
        Me.btnStatistics = New System.Windows.Forms.Button()
        Me.pbStatistics = New System.Windows.Forms.PictureBox()
        Me.pnlHelp = New System.Windows.Forms.Panel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.pnlWorkingWishes = New System.Windows.Forms.Panel()
        Me.btnWorkingWishes = New System.Windows.Forms.Button()
        Me.pbWorkingWishes = New System.Windows.Forms.PictureBox()
        Me.pnlCompetenceAssessmant = New System.Windows.Forms.Panel()
        Me.btnCA = New System.Windows.Forms.Button()
        Me.picCA = New System.Windows.Forms.PictureBox()
        Me.pnlESW = New System.Windows.Forms.Panel()
        Me.btnESW = New System.Windows.Forms.Button()
        Me.pbESW = New System.Windows.Forms.PictureBox()
        Me.pnlDinClock = New System.Windows.Forms.Panel()
        Me.btnDinClock = New System.Windows.Forms.Button()
        Me.pbDinClock = New System.Windows.Forms.PictureBox()
        Me.pnlExit = New System.Windows.Forms.Panel()
        Me.lblGandalf = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.pbExit = New System.Windows.Forms.PictureBox()
        Me.timGeneral = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblOffice = New System.Windows.Forms.Label()
        Me.sstWelcome.SuspendLayout()
        Me.flpPrograms.SuspendLayout()
        Me.flpLoginData.SuspendLayout()
        Me.flpVersion.SuspendLayout()
        Me.pnlShiftPlan.SuspendLayout()
        CType(Me.pbShiftPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCongePlan.SuspendLayout()
        CType(Me.pbCongePlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExtraSolde.SuspendLayout()
        CType(Me.pbExtraSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSpecialOccurrences.SuspendLayout()
        CType(Me.pcSpecialOccurrences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMeetings.SuspendLayout()
        CType(Me.pbMeetings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProjectManager.SuspendLayout()
        CType(Me.pbProjectManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettings.SuspendLayout()
        CType(Me.pbSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAgentSettings.SuspendLayout()
        CType(Me.pbAgentSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLog.SuspendLayout()
        CType(Me.pbLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatistics.SuspendLayout()
        CType(Me.pbStatistics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHelp.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWorkingWishes.SuspendLayout()
        CType(Me.pbWorkingWishes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCompetenceAssessmant.SuspendLayout()
        CType(Me.picCA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlESW.SuspendLayout()
        CType(Me.pbESW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDinClock.SuspendLayout()
        CType(Me.pbDinClock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExit.SuspendLayout()
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExtraSolde
        '
        Me.btnExtraSolde.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnExtraSolde.BackColor = System.Drawing.Color.Silver
        Me.btnExtraSolde.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExtraSolde.Location = New System.Drawing.Point(3, 151)
        Me.btnExtraSolde.Name = "btnExtraSolde"
        Me.btnExtraSolde.Size = New System.Drawing.Size(209, 50)
        Me.btnExtraSolde.TabIndex = 0
        Me.btnExtraSolde.Text = "Extra Soldes"
        Me.btnExtraSolde.UseVisualStyleBackColor = False
        '
        'btnCongePlan
        '
        Me.btnCongePlan.BackColor = System.Drawing.Color.Silver
        Me.btnCongePlan.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCongePlan.Location = New System.Drawing.Point(3, 151)
        Me.btnCongePlan.Name = "btnCongePlan"
        Me.btnCongePlan.Size = New System.Drawing.Size(209, 50)
        Me.btnCongePlan.TabIndex = 1
        Me.btnCongePlan.Text = "Congé Plan"
        Me.btnCongePlan.UseVisualStyleBackColor = False
        '
        'lblExtraSoldePending
        '
        Me.lblExtraSoldePending.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblExtraSoldePending.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtraSoldePending.ForeColor = System.Drawing.Color.Red
        Me.lblExtraSoldePending.Location = New System.Drawing.Point(3, 207)
        Me.lblExtraSoldePending.Margin = New System.Windows.Forms.Padding(3)
        Me.lblExtraSoldePending.Name = "lblExtraSoldePending"
        Me.lblExtraSoldePending.Size = New System.Drawing.Size(210, 17)
        Me.lblExtraSoldePending.TabIndex = 2
        Me.lblExtraSoldePending.Text = "X requests pending."
        Me.lblExtraSoldePending.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sstWelcome
        '
        Me.sstWelcome.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tslLogin, Me.tslChangeUser, Me.tslLoggedUsers})
        Me.sstWelcome.Location = New System.Drawing.Point(0, 958)
        Me.sstWelcome.Name = "sstWelcome"
        Me.sstWelcome.Size = New System.Drawing.Size(1133, 24)
        Me.sstWelcome.TabIndex = 4
        Me.sstWelcome.Text = "StatusStrip1"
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
        Me.tslChangeUser.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslChangeUser.Name = "tslChangeUser"
        Me.tslChangeUser.Size = New System.Drawing.Size(78, 19)
        Me.tslChangeUser.Text = "Change User"
        '
        'tslLoggedUsers
        '
        Me.tslLoggedUsers.Name = "tslLoggedUsers"
        Me.tslLoggedUsers.Size = New System.Drawing.Size(119, 19)
        Me.tslLoggedUsers.Text = "ToolStripStatusLabel2"
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSettings.BackColor = System.Drawing.Color.Silver
        Me.btnSettings.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSettings.Location = New System.Drawing.Point(4, 151)
        Me.btnSettings.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(209, 50)
        Me.btnSettings.TabIndex = 3
        Me.btnSettings.Text = "General Settings"
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'flpPrograms
        '
        Me.flpPrograms.Controls.Add(Me.flpLoginData)
        Me.flpPrograms.Controls.Add(Me.flpVersion)
        Me.flpPrograms.Controls.Add(Me.pnlShiftPlan)
        Me.flpPrograms.Controls.Add(Me.pnlCongePlan)
        Me.flpPrograms.Controls.Add(Me.pnlExtraSolde)
        Me.flpPrograms.Controls.Add(Me.pnlSpecialOccurrences)
        Me.flpPrograms.Controls.Add(Me.pnlMeetings)
        Me.flpPrograms.Controls.Add(Me.pnlProjectManager)
        Me.flpPrograms.Controls.Add(Me.pnlSettings)
        Me.flpPrograms.Controls.Add(Me.pnlAgentSettings)
        Me.flpPrograms.Controls.Add(Me.pnlLog)
        Me.flpPrograms.Controls.Add(Me.pnlStatistics)
        Me.flpPrograms.Controls.Add(Me.pnlHelp)
        Me.flpPrograms.Controls.Add(Me.pnlWorkingWishes)
        Me.flpPrograms.Controls.Add(Me.pnlCompetenceAssessmant)
        Me.flpPrograms.Controls.Add(Me.pnlESW)
        Me.flpPrograms.Controls.Add(Me.pnlDinClock)
        Me.flpPrograms.Controls.Add(Me.pnlExit)
        Me.flpPrograms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpPrograms.Location = New System.Drawing.Point(0, 0)
        Me.flpPrograms.Name = "flpPrograms"
        Me.flpPrograms.Size = New System.Drawing.Size(1133, 958)
        Me.flpPrograms.TabIndex = 5
        '
        'flpLoginData
        '
        Me.flpLoginData.BackColor = System.Drawing.Color.Gray
        Me.flpLoginData.Controls.Add(Me.Label3)
        Me.flpLoginData.Controls.Add(Me.lblOffice)
        Me.flpLoginData.Controls.Add(Me.Label1)
        Me.flpLoginData.Controls.Add(Me.lblLoginName)
        Me.flpLoginData.Controls.Add(Me.btnLogin)
        Me.flpLoginData.Location = New System.Drawing.Point(3, 3)
        Me.flpLoginData.Name = "flpLoginData"
        Me.flpLoginData.Size = New System.Drawing.Size(1009, 48)
        Me.flpLoginData.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(108, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 10, 0, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 25)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "User:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLoginName
        '
        Me.lblLoginName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLoginName.AutoSize = True
        Me.lblLoginName.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginName.Location = New System.Drawing.Point(169, 12)
        Me.lblLoginName.Margin = New System.Windows.Forms.Padding(0, 10, 3, 3)
        Me.lblLoginName.Name = "lblLoginName"
        Me.lblLoginName.Size = New System.Drawing.Size(81, 25)
        Me.lblLoginName.TabIndex = 0
        Me.lblLoginName.Text = "Label1"
        Me.lblLoginName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLogin
        '
        Me.btnLogin.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogin.Location = New System.Drawing.Point(256, 8)
        Me.btnLogin.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(137, 32)
        Me.btnLogin.TabIndex = 1
        Me.btnLogin.Text = "Change user"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'flpVersion
        '
        Me.flpVersion.BackColor = System.Drawing.Color.Gray
        Me.flpVersion.Controls.Add(Me.Label2)
        Me.flpVersion.Controls.Add(Me.lblVersion)
        Me.flpVersion.Location = New System.Drawing.Point(1018, 3)
        Me.flpVersion.Name = "flpVersion"
        Me.flpVersion.Size = New System.Drawing.Size(93, 48)
        Me.flpVersion.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Version"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(3, 22)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(86, 23)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "-.-.-"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlShiftPlan
        '
        Me.pnlShiftPlan.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlShiftPlan.Controls.Add(Me.pbShiftPlan)
        Me.pnlShiftPlan.Controls.Add(Me.btnShiftPlan)
        Me.pnlShiftPlan.Location = New System.Drawing.Point(3, 57)
        Me.pnlShiftPlan.Name = "pnlShiftPlan"
        Me.pnlShiftPlan.Size = New System.Drawing.Size(217, 227)
        Me.pnlShiftPlan.TabIndex = 6
        '
        'pbShiftPlan
        '
        Me.pbShiftPlan.BackgroundImage = CType(resources.GetObject("pbShiftPlan.BackgroundImage"), System.Drawing.Image)
        Me.pbShiftPlan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbShiftPlan.Location = New System.Drawing.Point(3, 3)
        Me.pbShiftPlan.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbShiftPlan.Name = "pbShiftPlan"
        Me.pbShiftPlan.Size = New System.Drawing.Size(210, 145)
        Me.pbShiftPlan.TabIndex = 6
        Me.pbShiftPlan.TabStop = False
        '
        'btnShiftPlan
        '
        Me.btnShiftPlan.BackColor = System.Drawing.Color.Silver
        Me.btnShiftPlan.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShiftPlan.Location = New System.Drawing.Point(3, 151)
        Me.btnShiftPlan.Name = "btnShiftPlan"
        Me.btnShiftPlan.Size = New System.Drawing.Size(209, 50)
        Me.btnShiftPlan.TabIndex = 5
        Me.btnShiftPlan.Text = "Shift Plan"
        Me.btnShiftPlan.UseVisualStyleBackColor = False
        '
        'pnlCongePlan
        '
        Me.pnlCongePlan.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlCongePlan.Controls.Add(Me.pbCongePlan)
        Me.pnlCongePlan.Controls.Add(Me.btnCongePlan)
        Me.pnlCongePlan.Controls.Add(Me.lblCongePending)
        Me.pnlCongePlan.Location = New System.Drawing.Point(226, 57)
        Me.pnlCongePlan.Name = "pnlCongePlan"
        Me.pnlCongePlan.Size = New System.Drawing.Size(217, 227)
        Me.pnlCongePlan.TabIndex = 7
        '
        'pbCongePlan
        '
        Me.pbCongePlan.BackgroundImage = CType(resources.GetObject("pbCongePlan.BackgroundImage"), System.Drawing.Image)
        Me.pbCongePlan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbCongePlan.Location = New System.Drawing.Point(3, 3)
        Me.pbCongePlan.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbCongePlan.Name = "pbCongePlan"
        Me.pbCongePlan.Size = New System.Drawing.Size(210, 145)
        Me.pbCongePlan.TabIndex = 6
        Me.pbCongePlan.TabStop = False
        '
        'lblCongePending
        '
        Me.lblCongePending.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCongePending.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCongePending.ForeColor = System.Drawing.Color.Red
        Me.lblCongePending.Location = New System.Drawing.Point(3, 207)
        Me.lblCongePending.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCongePending.Name = "lblCongePending"
        Me.lblCongePending.Size = New System.Drawing.Size(210, 17)
        Me.lblCongePending.TabIndex = 7
        Me.lblCongePending.Text = "X requests pending."
        Me.lblCongePending.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlExtraSolde
        '
        Me.pnlExtraSolde.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlExtraSolde.Controls.Add(Me.lblExtraSoldePending)
        Me.pnlExtraSolde.Controls.Add(Me.btnExtraSolde)
        Me.pnlExtraSolde.Controls.Add(Me.pbExtraSolde)
        Me.pnlExtraSolde.Location = New System.Drawing.Point(449, 57)
        Me.pnlExtraSolde.Name = "pnlExtraSolde"
        Me.pnlExtraSolde.Size = New System.Drawing.Size(217, 227)
        Me.pnlExtraSolde.TabIndex = 8
        '
        'pbExtraSolde
        '
        Me.pbExtraSolde.BackgroundImage = CType(resources.GetObject("pbExtraSolde.BackgroundImage"), System.Drawing.Image)
        Me.pbExtraSolde.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbExtraSolde.Location = New System.Drawing.Point(3, 3)
        Me.pbExtraSolde.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbExtraSolde.Name = "pbExtraSolde"
        Me.pbExtraSolde.Size = New System.Drawing.Size(210, 145)
        Me.pbExtraSolde.TabIndex = 6
        Me.pbExtraSolde.TabStop = False
        '
        'pnlSpecialOccurrences
        '
        Me.pnlSpecialOccurrences.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlSpecialOccurrences.Controls.Add(Me.lblSpecialOccurrencesExplain)
        Me.pnlSpecialOccurrences.Controls.Add(Me.btnSpecialOccurrences)
        Me.pnlSpecialOccurrences.Controls.Add(Me.pcSpecialOccurrences)
        Me.pnlSpecialOccurrences.Location = New System.Drawing.Point(672, 57)
        Me.pnlSpecialOccurrences.Name = "pnlSpecialOccurrences"
        Me.pnlSpecialOccurrences.Size = New System.Drawing.Size(217, 227)
        Me.pnlSpecialOccurrences.TabIndex = 9
        '
        'lblSpecialOccurrencesExplain
        '
        Me.lblSpecialOccurrencesExplain.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblSpecialOccurrencesExplain.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialOccurrencesExplain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecialOccurrencesExplain.Location = New System.Drawing.Point(3, 207)
        Me.lblSpecialOccurrencesExplain.Name = "lblSpecialOccurrencesExplain"
        Me.lblSpecialOccurrencesExplain.Size = New System.Drawing.Size(210, 17)
        Me.lblSpecialOccurrencesExplain.TabIndex = 9
        Me.lblSpecialOccurrencesExplain.Text = "(Travel, Trainings, ...)"
        Me.lblSpecialOccurrencesExplain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSpecialOccurrences
        '
        Me.btnSpecialOccurrences.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSpecialOccurrences.BackColor = System.Drawing.Color.Silver
        Me.btnSpecialOccurrences.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpecialOccurrences.Location = New System.Drawing.Point(3, 151)
        Me.btnSpecialOccurrences.Name = "btnSpecialOccurrences"
        Me.btnSpecialOccurrences.Size = New System.Drawing.Size(209, 50)
        Me.btnSpecialOccurrences.TabIndex = 8
        Me.btnSpecialOccurrences.Text = "Special Occurrences"
        Me.btnSpecialOccurrences.UseVisualStyleBackColor = False
        '
        'pcSpecialOccurrences
        '
        Me.pcSpecialOccurrences.BackgroundImage = CType(resources.GetObject("pcSpecialOccurrences.BackgroundImage"), System.Drawing.Image)
        Me.pcSpecialOccurrences.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pcSpecialOccurrences.Location = New System.Drawing.Point(3, 3)
        Me.pcSpecialOccurrences.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pcSpecialOccurrences.Name = "pcSpecialOccurrences"
        Me.pcSpecialOccurrences.Size = New System.Drawing.Size(210, 145)
        Me.pcSpecialOccurrences.TabIndex = 6
        Me.pcSpecialOccurrences.TabStop = False
        '
        'pnlMeetings
        '
        Me.pnlMeetings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMeetings.Controls.Add(Me.pbMeetings)
        Me.pnlMeetings.Controls.Add(Me.btnMeetings)
        Me.pnlMeetings.Location = New System.Drawing.Point(895, 57)
        Me.pnlMeetings.Name = "pnlMeetings"
        Me.pnlMeetings.Size = New System.Drawing.Size(217, 227)
        Me.pnlMeetings.TabIndex = 10
        '
        'pbMeetings
        '
        Me.pbMeetings.BackgroundImage = CType(resources.GetObject("pbMeetings.BackgroundImage"), System.Drawing.Image)
        Me.pbMeetings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbMeetings.Location = New System.Drawing.Point(3, 3)
        Me.pbMeetings.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbMeetings.Name = "pbMeetings"
        Me.pbMeetings.Size = New System.Drawing.Size(209, 145)
        Me.pbMeetings.TabIndex = 6
        Me.pbMeetings.TabStop = False
        '
        'btnMeetings
        '
        Me.btnMeetings.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMeetings.BackColor = System.Drawing.Color.Silver
        Me.btnMeetings.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeetings.Location = New System.Drawing.Point(3, 151)
        Me.btnMeetings.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnMeetings.Name = "btnMeetings"
        Me.btnMeetings.Size = New System.Drawing.Size(209, 50)
        Me.btnMeetings.TabIndex = 6
        Me.btnMeetings.Text = "Meetings"
        Me.btnMeetings.UseVisualStyleBackColor = False
        '
        'pnlProjectManager
        '
        Me.pnlProjectManager.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlProjectManager.Controls.Add(Me.btnProjectManager)
        Me.pnlProjectManager.Controls.Add(Me.pbProjectManager)
        Me.pnlProjectManager.Location = New System.Drawing.Point(3, 290)
        Me.pnlProjectManager.Name = "pnlProjectManager"
        Me.pnlProjectManager.Size = New System.Drawing.Size(217, 227)
        Me.pnlProjectManager.TabIndex = 18
        '
        'btnProjectManager
        '
        Me.btnProjectManager.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnProjectManager.BackColor = System.Drawing.Color.Silver
        Me.btnProjectManager.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProjectManager.Location = New System.Drawing.Point(4, 151)
        Me.btnProjectManager.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnProjectManager.Name = "btnProjectManager"
        Me.btnProjectManager.Size = New System.Drawing.Size(209, 50)
        Me.btnProjectManager.TabIndex = 3
        Me.btnProjectManager.Text = "Project Manager"
        Me.btnProjectManager.UseVisualStyleBackColor = False
        '
        'pbProjectManager
        '
        Me.pbProjectManager.BackgroundImage = CType(resources.GetObject("pbProjectManager.BackgroundImage"), System.Drawing.Image)
        Me.pbProjectManager.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbProjectManager.Location = New System.Drawing.Point(3, 3)
        Me.pbProjectManager.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbProjectManager.Name = "pbProjectManager"
        Me.pbProjectManager.Size = New System.Drawing.Size(210, 145)
        Me.pbProjectManager.TabIndex = 6
        Me.pbProjectManager.TabStop = False
        '
        'pnlSettings
        '
        Me.pnlSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlSettings.Controls.Add(Me.btnSettings)
        Me.pnlSettings.Controls.Add(Me.pbSettings)
        Me.pnlSettings.Location = New System.Drawing.Point(226, 290)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(217, 227)
        Me.pnlSettings.TabIndex = 11
        '
        'pbSettings
        '
        Me.pbSettings.BackgroundImage = CType(resources.GetObject("pbSettings.BackgroundImage"), System.Drawing.Image)
        Me.pbSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbSettings.Location = New System.Drawing.Point(3, 3)
        Me.pbSettings.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbSettings.Name = "pbSettings"
        Me.pbSettings.Size = New System.Drawing.Size(210, 145)
        Me.pbSettings.TabIndex = 6
        Me.pbSettings.TabStop = False
        '
        'pnlAgentSettings
        '
        Me.pnlAgentSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlAgentSettings.Controls.Add(Me.btnAgentSettings)
        Me.pnlAgentSettings.Controls.Add(Me.pbAgentSettings)
        Me.pnlAgentSettings.Location = New System.Drawing.Point(449, 290)
        Me.pnlAgentSettings.Name = "pnlAgentSettings"
        Me.pnlAgentSettings.Size = New System.Drawing.Size(217, 227)
        Me.pnlAgentSettings.TabIndex = 14
        '
        'btnAgentSettings
        '
        Me.btnAgentSettings.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnAgentSettings.BackColor = System.Drawing.Color.Silver
        Me.btnAgentSettings.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgentSettings.Location = New System.Drawing.Point(4, 151)
        Me.btnAgentSettings.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnAgentSettings.Name = "btnAgentSettings"
        Me.btnAgentSettings.Size = New System.Drawing.Size(209, 50)
        Me.btnAgentSettings.TabIndex = 3
        Me.btnAgentSettings.Text = "My Settings"
        Me.btnAgentSettings.UseVisualStyleBackColor = False
        '
        'pbAgentSettings
        '
        Me.pbAgentSettings.BackgroundImage = CType(resources.GetObject("pbAgentSettings.BackgroundImage"), System.Drawing.Image)
        Me.pbAgentSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbAgentSettings.Location = New System.Drawing.Point(3, 3)
        Me.pbAgentSettings.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbAgentSettings.Name = "pbAgentSettings"
        Me.pbAgentSettings.Size = New System.Drawing.Size(210, 145)
        Me.pbAgentSettings.TabIndex = 6
        Me.pbAgentSettings.TabStop = False
        '
        'pnlLog
        '
        Me.pnlLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlLog.Controls.Add(Me.btnLog)
        Me.pnlLog.Controls.Add(Me.pbLog)
        Me.pnlLog.Location = New System.Drawing.Point(672, 290)
        Me.pnlLog.Name = "pnlLog"
        Me.pnlLog.Size = New System.Drawing.Size(217, 227)
        Me.pnlLog.TabIndex = 12
        '
        'btnLog
        '
        Me.btnLog.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnLog.BackColor = System.Drawing.Color.Silver
        Me.btnLog.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLog.Location = New System.Drawing.Point(4, 151)
        Me.btnLog.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Size = New System.Drawing.Size(209, 50)
        Me.btnLog.TabIndex = 3
        Me.btnLog.Text = "View Log"
        Me.btnLog.UseVisualStyleBackColor = False
        '
        'pbLog
        '
        Me.pbLog.BackgroundImage = CType(resources.GetObject("pbLog.BackgroundImage"), System.Drawing.Image)
        Me.pbLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbLog.Location = New System.Drawing.Point(3, 3)
        Me.pbLog.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbLog.Name = "pbLog"
        Me.pbLog.Size = New System.Drawing.Size(210, 145)
        Me.pbLog.TabIndex = 6
        Me.pbLog.TabStop = False
        '
        'pnlStatistics
        '
        Me.pnlStatistics.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlStatistics.Controls.Add(Me.btnStatistics)
        Me.pnlStatistics.Controls.Add(Me.pbStatistics)
        Me.pnlStatistics.Location = New System.Drawing.Point(895, 290)
        Me.pnlStatistics.Name = "pnlStatistics"
        Me.pnlStatistics.Size = New System.Drawing.Size(217, 227)
        Me.pnlStatistics.TabIndex = 17
        '
        'btnStatistics
        '
        Me.btnStatistics.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnStatistics.BackColor = System.Drawing.Color.Silver
        Me.btnStatistics.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStatistics.Location = New System.Drawing.Point(4, 151)
        Me.btnStatistics.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnStatistics.Name = "btnStatistics"
        Me.btnStatistics.Size = New System.Drawing.Size(209, 50)
        Me.btnStatistics.TabIndex = 3
        Me.btnStatistics.Text = "Statistics"
        Me.btnStatistics.UseVisualStyleBackColor = False
        '
        'pbStatistics
        '
        Me.pbStatistics.BackgroundImage = CType(resources.GetObject("pbStatistics.BackgroundImage"), System.Drawing.Image)
        Me.pbStatistics.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbStatistics.Location = New System.Drawing.Point(3, 3)
        Me.pbStatistics.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbStatistics.Name = "pbStatistics"
        Me.pbStatistics.Size = New System.Drawing.Size(210, 145)
        Me.pbStatistics.TabIndex = 6
        Me.pbStatistics.TabStop = False
        '
        'pnlHelp
        '
        Me.pnlHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlHelp.Controls.Add(Me.btnHelp)
        Me.pnlHelp.Controls.Add(Me.pbHelp)
        Me.pnlHelp.Location = New System.Drawing.Point(3, 523)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(217, 227)
        Me.pnlHelp.TabIndex = 15
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnHelp.BackColor = System.Drawing.Color.Silver
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(4, 151)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(209, 50)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.Text = "Open I-MET-SHP"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'pbHelp
        '
        Me.pbHelp.BackgroundImage = CType(resources.GetObject("pbHelp.BackgroundImage"), System.Drawing.Image)
        Me.pbHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbHelp.Location = New System.Drawing.Point(3, 3)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(210, 145)
        Me.pbHelp.TabIndex = 6
        Me.pbHelp.TabStop = False
        '
        'pnlWorkingWishes
        '
        Me.pnlWorkingWishes.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlWorkingWishes.Controls.Add(Me.btnWorkingWishes)
        Me.pnlWorkingWishes.Controls.Add(Me.pbWorkingWishes)
        Me.pnlWorkingWishes.Location = New System.Drawing.Point(226, 523)
        Me.pnlWorkingWishes.Name = "pnlWorkingWishes"
        Me.pnlWorkingWishes.Size = New System.Drawing.Size(217, 227)
        Me.pnlWorkingWishes.TabIndex = 19
        '
        'btnWorkingWishes
        '
        Me.btnWorkingWishes.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnWorkingWishes.BackColor = System.Drawing.Color.Silver
        Me.btnWorkingWishes.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWorkingWishes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnWorkingWishes.Location = New System.Drawing.Point(4, 151)
        Me.btnWorkingWishes.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnWorkingWishes.Name = "btnWorkingWishes"
        Me.btnWorkingWishes.Size = New System.Drawing.Size(209, 50)
        Me.btnWorkingWishes.TabIndex = 3
        Me.btnWorkingWishes.Text = "Working Wishes"
        Me.btnWorkingWishes.UseVisualStyleBackColor = False
        '
        'pbWorkingWishes
        '
        Me.pbWorkingWishes.BackgroundImage = CType(resources.GetObject("pbWorkingWishes.BackgroundImage"), System.Drawing.Image)
        Me.pbWorkingWishes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbWorkingWishes.Location = New System.Drawing.Point(3, 3)
        Me.pbWorkingWishes.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbWorkingWishes.Name = "pbWorkingWishes"
        Me.pbWorkingWishes.Size = New System.Drawing.Size(210, 145)
        Me.pbWorkingWishes.TabIndex = 6
        Me.pbWorkingWishes.TabStop = False
        '
        'pnlCompetenceAssessmant
        '
        Me.pnlCompetenceAssessmant.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlCompetenceAssessmant.Controls.Add(Me.btnCA)
        Me.pnlCompetenceAssessmant.Controls.Add(Me.picCA)
        Me.pnlCompetenceAssessmant.Location = New System.Drawing.Point(449, 523)
        Me.pnlCompetenceAssessmant.Name = "pnlCompetenceAssessmant"
        Me.pnlCompetenceAssessmant.Size = New System.Drawing.Size(217, 227)
        Me.pnlCompetenceAssessmant.TabIndex = 20
        '
        'btnCA
        '
        Me.btnCA.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCA.BackColor = System.Drawing.Color.Silver
        Me.btnCA.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCA.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCA.Location = New System.Drawing.Point(4, 151)
        Me.btnCA.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnCA.Name = "btnCA"
        Me.btnCA.Size = New System.Drawing.Size(209, 50)
        Me.btnCA.TabIndex = 3
        Me.btnCA.Text = "Competence Assessment"
        Me.btnCA.UseVisualStyleBackColor = False
        '
        'picCA
        '
        Me.picCA.BackgroundImage = CType(resources.GetObject("picCA.BackgroundImage"), System.Drawing.Image)
        Me.picCA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picCA.Location = New System.Drawing.Point(3, 3)
        Me.picCA.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.picCA.Name = "picCA"
        Me.picCA.Size = New System.Drawing.Size(210, 145)
        Me.picCA.TabIndex = 6
        Me.picCA.TabStop = False
        '
        'pnlESW
        '
        Me.pnlESW.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlESW.Controls.Add(Me.btnESW)
        Me.pnlESW.Controls.Add(Me.pbESW)
        Me.pnlESW.Location = New System.Drawing.Point(672, 523)
        Me.pnlESW.Name = "pnlESW"
        Me.pnlESW.Size = New System.Drawing.Size(217, 227)
        Me.pnlESW.TabIndex = 21
        '
        'btnESW
        '
        Me.btnESW.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnESW.BackColor = System.Drawing.Color.Silver
        Me.btnESW.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnESW.ForeColor = System.Drawing.Color.Black
        Me.btnESW.Location = New System.Drawing.Point(4, 151)
        Me.btnESW.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnESW.Name = "btnESW"
        Me.btnESW.Size = New System.Drawing.Size(209, 50)
        Me.btnESW.TabIndex = 3
        Me.btnESW.Text = "Extra Shift Work"
        Me.btnESW.UseVisualStyleBackColor = False
        '
        'pbESW
        '
        Me.pbESW.BackgroundImage = CType(resources.GetObject("pbESW.BackgroundImage"), System.Drawing.Image)
        Me.pbESW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbESW.Location = New System.Drawing.Point(3, 3)
        Me.pbESW.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbESW.Name = "pbESW"
        Me.pbESW.Size = New System.Drawing.Size(210, 145)
        Me.pbESW.TabIndex = 6
        Me.pbESW.TabStop = False
        '
        'pnlDinClock
        '
        Me.pnlDinClock.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlDinClock.Controls.Add(Me.btnDinClock)
        Me.pnlDinClock.Controls.Add(Me.pbDinClock)
        Me.pnlDinClock.Location = New System.Drawing.Point(895, 523)
        Me.pnlDinClock.Name = "pnlDinClock"
        Me.pnlDinClock.Size = New System.Drawing.Size(217, 227)
        Me.pnlDinClock.TabIndex = 22
        '
        'btnDinClock
        '
        Me.btnDinClock.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnDinClock.BackColor = System.Drawing.Color.Silver
        Me.btnDinClock.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDinClock.ForeColor = System.Drawing.Color.Black
        Me.btnDinClock.Location = New System.Drawing.Point(4, 151)
        Me.btnDinClock.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnDinClock.Name = "btnDinClock"
        Me.btnDinClock.Size = New System.Drawing.Size(209, 50)
        Me.btnDinClock.TabIndex = 3
        Me.btnDinClock.Text = "Din Clock"
        Me.btnDinClock.UseVisualStyleBackColor = False
        '
        'pbDinClock
        '
        Me.pbDinClock.BackgroundImage = CType(resources.GetObject("pbDinClock.BackgroundImage"), System.Drawing.Image)
        Me.pbDinClock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbDinClock.Location = New System.Drawing.Point(3, 3)
        Me.pbDinClock.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbDinClock.Name = "pbDinClock"
        Me.pbDinClock.Size = New System.Drawing.Size(210, 145)
        Me.pbDinClock.TabIndex = 6
        Me.pbDinClock.TabStop = False
        '
        'pnlExit
        '
        Me.pnlExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlExit.Controls.Add(Me.lblGandalf)
        Me.pnlExit.Controls.Add(Me.btnExit)
        Me.pnlExit.Controls.Add(Me.pbExit)
        Me.pnlExit.Location = New System.Drawing.Point(3, 756)
        Me.pnlExit.Name = "pnlExit"
        Me.pnlExit.Size = New System.Drawing.Size(217, 227)
        Me.pnlExit.TabIndex = 13
        '
        'lblGandalf
        '
        Me.lblGandalf.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblGandalf.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGandalf.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblGandalf.Location = New System.Drawing.Point(4, 207)
        Me.lblGandalf.Margin = New System.Windows.Forms.Padding(3)
        Me.lblGandalf.Name = "lblGandalf"
        Me.lblGandalf.Size = New System.Drawing.Size(210, 17)
        Me.lblGandalf.TabIndex = 8
        Me.lblGandalf.Text = "Fly, you fools!"
        Me.lblGandalf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExit
        '
        Me.btnExit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(4, 151)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(209, 50)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'pbExit
        '
        Me.pbExit.BackgroundImage = CType(resources.GetObject("pbExit.BackgroundImage"), System.Drawing.Image)
        Me.pbExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbExit.Location = New System.Drawing.Point(3, 3)
        Me.pbExit.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pbExit.Name = "pbExit"
        Me.pbExit.Size = New System.Drawing.Size(210, 145)
        Me.pbExit.TabIndex = 6
        Me.pbExit.TabStop = False
        '
        'timGeneral
        '
        Me.timGeneral.Enabled = True
        Me.timGeneral.Interval = 995
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 12)
        Me.Label3.Margin = New System.Windows.Forms.Padding(10, 10, 0, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 25)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Office:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOffice
        '
        Me.lblOffice.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOffice.AutoSize = True
        Me.lblOffice.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOffice.Location = New System.Drawing.Point(84, 12)
        Me.lblOffice.Margin = New System.Windows.Forms.Padding(0, 10, 3, 3)
        Me.lblOffice.Name = "lblOffice"
        Me.lblOffice.Size = New System.Drawing.Size(21, 25)
        Me.lblOffice.TabIndex = 4
        Me.lblOffice.Text = "-"
        Me.lblOffice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmWelcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1133, 982)
        Me.ControlBox = False
        Me.Controls.Add(Me.flpPrograms)
        Me.Controls.Add(Me.sstWelcome)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmWelcome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shift Plan Manager"
        Me.sstWelcome.ResumeLayout(False)
        Me.sstWelcome.PerformLayout()
        Me.flpPrograms.ResumeLayout(False)
        Me.flpLoginData.ResumeLayout(False)
        Me.flpLoginData.PerformLayout()
        Me.flpVersion.ResumeLayout(False)
        Me.pnlShiftPlan.ResumeLayout(False)
        CType(Me.pbShiftPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCongePlan.ResumeLayout(False)
        CType(Me.pbCongePlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExtraSolde.ResumeLayout(False)
        CType(Me.pbExtraSolde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSpecialOccurrences.ResumeLayout(False)
        CType(Me.pcSpecialOccurrences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMeetings.ResumeLayout(False)
        CType(Me.pbMeetings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProjectManager.ResumeLayout(False)
        CType(Me.pbProjectManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettings.ResumeLayout(False)
        CType(Me.pbSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAgentSettings.ResumeLayout(False)
        CType(Me.pbAgentSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLog.ResumeLayout(False)
        CType(Me.pbLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatistics.ResumeLayout(False)
        CType(Me.pbStatistics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHelp.ResumeLayout(False)
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWorkingWishes.ResumeLayout(False)
        CType(Me.pbWorkingWishes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCompetenceAssessmant.ResumeLayout(False)
        CType(Me.picCA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlESW.ResumeLayout(False)
        CType(Me.pbESW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDinClock.ResumeLayout(False)
        CType(Me.pbDinClock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExit.ResumeLayout(False)
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExtraSolde As System.Windows.Forms.Button
    Friend WithEvents btnCongePlan As System.Windows.Forms.Button
    Friend WithEvents lblExtraSoldePending As System.Windows.Forms.Label
    Friend WithEvents sstWelcome As System.Windows.Forms.StatusStrip
    Friend WithEvents tslLogin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents flpPrograms As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnShiftPlan As System.Windows.Forms.Button
    Friend WithEvents btnMeetings As System.Windows.Forms.Button
    Friend WithEvents lblCongePending As System.Windows.Forms.Label
    Friend WithEvents btnSpecialOccurrences As System.Windows.Forms.Button
    Friend WithEvents lblSpecialOccurrencesExplain As System.Windows.Forms.Label
    Friend WithEvents pnlShiftPlan As System.Windows.Forms.Panel
    Friend WithEvents pbShiftPlan As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCongePlan As System.Windows.Forms.Panel
    Friend WithEvents pbCongePlan As System.Windows.Forms.PictureBox
    Friend WithEvents pnlExtraSolde As System.Windows.Forms.Panel
    Friend WithEvents pbExtraSolde As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSpecialOccurrences As System.Windows.Forms.Panel
    Friend WithEvents pcSpecialOccurrences As System.Windows.Forms.PictureBox
    Friend WithEvents pnlMeetings As System.Windows.Forms.Panel
    Friend WithEvents pbMeetings As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents pbSettings As System.Windows.Forms.PictureBox
    Friend WithEvents pnlLog As System.Windows.Forms.Panel
    Friend WithEvents btnLog As System.Windows.Forms.Button
    Friend WithEvents pbLog As System.Windows.Forms.PictureBox
    Friend WithEvents pnlExit As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents pbExit As System.Windows.Forms.PictureBox
    Friend WithEvents pnlAgentSettings As System.Windows.Forms.Panel
    Friend WithEvents btnAgentSettings As System.Windows.Forms.Button
    Friend WithEvents pbAgentSettings As System.Windows.Forms.PictureBox
    Friend WithEvents lblGandalf As System.Windows.Forms.Label
    Friend WithEvents timGeneral As System.Windows.Forms.Timer
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents flpLoginData As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblLoginName As System.Windows.Forms.Label
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlStatistics As System.Windows.Forms.Panel
    Friend WithEvents btnStatistics As System.Windows.Forms.Button
    Friend WithEvents pbStatistics As System.Windows.Forms.PictureBox
    Friend WithEvents flpVersion As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents pnlProjectManager As System.Windows.Forms.Panel
    Friend WithEvents btnProjectManager As System.Windows.Forms.Button
    Friend WithEvents pbProjectManager As System.Windows.Forms.PictureBox
    Friend WithEvents pnlWorkingWishes As System.Windows.Forms.Panel
    Friend WithEvents btnWorkingWishes As System.Windows.Forms.Button
    Friend WithEvents pbWorkingWishes As System.Windows.Forms.PictureBox
    Friend WithEvents tslLoggedUsers As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlCompetenceAssessmant As System.Windows.Forms.Panel
    Friend WithEvents btnCA As System.Windows.Forms.Button
    Friend WithEvents picCA As System.Windows.Forms.PictureBox
    Friend WithEvents pnlESW As System.Windows.Forms.Panel
    Friend WithEvents btnESW As System.Windows.Forms.Button
    Friend WithEvents pbESW As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDinClock As System.Windows.Forms.Panel
    Friend WithEvents btnDinClock As System.Windows.Forms.Button
    Friend WithEvents pbDinClock As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblOffice As System.Windows.Forms.Label
End Class
