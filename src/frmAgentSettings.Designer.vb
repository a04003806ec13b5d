<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgentSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentSettings))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tbAgentTools = New System.Windows.Forms.TabControl()
        Me.tabNotes = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbNewsDisplay = New System.Windows.Forms.ComboBox()
        Me.dgvNews = New System.Windows.Forms.DataGridView()
        Me.tabPassword = New System.Windows.Forms.TabPage()
        Me.lblTestUserPassword = New System.Windows.Forms.Label()
        Me.pnlPasswordChange = New System.Windows.Forms.Panel()
        Me.btnConfirm = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbNewPasswordConfirm = New System.Windows.Forms.TextBox()
        Me.tbNewPassword = New System.Windows.Forms.TextBox()
        Me.tbOldPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabPrimes = New System.Windows.Forms.TabPage()
        Me.pnlAgentPrimes = New System.Windows.Forms.Panel()
        Me.btnPrimesHelp = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbDetailPrimes = New System.Windows.Forms.TextBox()
        Me.pnlPrimes = New System.Windows.Forms.Panel()
        Me.lbl_paf = New System.Windows.Forms.Label()
        Me.lbl_pad = New System.Windows.Forms.Label()
        Me.lbl_pan = New System.Windows.Forms.Label()
        Me.lbl_pas = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCalculatePrimes = New System.Windows.Forms.Button()
        Me.tbPrimesMonth = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tab_Conge = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tbCongeYear = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btnHelp_CongeOverview = New System.Windows.Forms.Button()
        Me.btnDrawConge = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pbConge = New System.Windows.Forms.PictureBox()
        Me.tab_Mas_Tools = New System.Windows.Forms.TabPage()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabResetPassword = New System.Windows.Forms.TabPage()
        Me.tbPasswordReset = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnResetPassword = New System.Windows.Forms.Button()
        Me.cbResetPasswordAgent = New System.Windows.Forms.ComboBox()
        Me.tabModAgentSettings = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cbSelectedAgent = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btnApplySelectedColumns = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Encoding = New System.Windows.Forms.TabPage()
        Me.btnSaveAll = New System.Windows.Forms.Button()
        Me.cbEncodeData = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tabOperationalWorkloadCounter = New System.Windows.Forms.TabPage()
        Me.tbWorkloadCounterOutput = New System.Windows.Forms.TextBox()
        Me.btn_OWC_Calculate = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.dat_OWC_endDate = New System.Windows.Forms.DateTimePicker()
        Me.cb_OWC_Agent = New System.Windows.Forms.ComboBox()
        Me.dat_OWC_startDate = New System.Windows.Forms.DateTimePicker()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.tabTWES = New System.Windows.Forms.TabPage()
        Me.cb_TWES_Agent = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tb_TWESOutput = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btn_TWES_Caculate = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.dat_TWES_EndDate = New System.Windows.Forms.DateTimePicker()
        Me.dat_TWES_StartDate = New System.Windows.Forms.DateTimePicker()
        Me.tabLikes = New System.Windows.Forms.TabPage()
        Me.pnlLikes = New System.Windows.Forms.Panel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnSaveOpinions = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.flpAgentLikes = New System.Windows.Forms.FlowLayoutPanel()
        Me.picSmiles = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.imaIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imaSmilies = New System.Windows.Forms.ImageList(Me.components)
        Me.tabTest = New System.Windows.Forms.TabPage()
        Me.btnChange2LetterCodes = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tbAgentTools.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        CType(Me.dgvNews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPassword.SuspendLayout()
        Me.pnlPasswordChange.SuspendLayout()
        Me.tabPrimes.SuspendLayout()
        Me.pnlAgentPrimes.SuspendLayout()
        Me.pnlPrimes.SuspendLayout()
        Me.tab_Conge.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.pbConge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Mas_Tools.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabResetPassword.SuspendLayout()
        Me.tabModAgentSettings.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Encoding.SuspendLayout()
        Me.tabOperationalWorkloadCounter.SuspendLayout()
        Me.tabTWES.SuspendLayout()
        Me.tabLikes.SuspendLayout()
        Me.pnlLikes.SuspendLayout()
        CType(Me.picSmiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTest.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.Panel1, 0, 1)
        Me.tlpMain.Controls.Add(Me.lblName, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(782, 587)
        Me.tlpMain.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tbAgentTools)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 51)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(776, 532)
        Me.Panel1.TabIndex = 0
        '
        'tbAgentTools
        '
        Me.tbAgentTools.Controls.Add(Me.tabNotes)
        Me.tbAgentTools.Controls.Add(Me.tabPassword)
        Me.tbAgentTools.Controls.Add(Me.tabPrimes)
        Me.tbAgentTools.Controls.Add(Me.tab_Conge)
        Me.tbAgentTools.Controls.Add(Me.tab_Mas_Tools)
        Me.tbAgentTools.Controls.Add(Me.tabLikes)
        Me.tbAgentTools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbAgentTools.Location = New System.Drawing.Point(0, 0)
        Me.tbAgentTools.Name = "tbAgentTools"
        Me.tbAgentTools.SelectedIndex = 0
        Me.tbAgentTools.Size = New System.Drawing.Size(776, 532)
        Me.tbAgentTools.TabIndex = 2
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.Label15)
        Me.tabNotes.Controls.Add(Me.cmbNewsDisplay)
        Me.tabNotes.Controls.Add(Me.dgvNews)
        Me.tabNotes.Location = New System.Drawing.Point(4, 25)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(768, 503)
        Me.tabNotes.TabIndex = 3
        Me.tabNotes.Text = "Notes"
        Me.tabNotes.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(164, 16)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Display the following news:"
        '
        'cmbNewsDisplay
        '
        Me.cmbNewsDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNewsDisplay.FormattingEnabled = True
        Me.cmbNewsDisplay.Location = New System.Drawing.Point(175, 8)
        Me.cmbNewsDisplay.Name = "cmbNewsDisplay"
        Me.cmbNewsDisplay.Size = New System.Drawing.Size(124, 24)
        Me.cmbNewsDisplay.TabIndex = 2
        '
        'dgvNews
        '
        Me.dgvNews.AllowUserToAddRows = False
        Me.dgvNews.AllowUserToDeleteRows = False
        Me.dgvNews.AllowUserToResizeColumns = False
        Me.dgvNews.AllowUserToResizeRows = False
        Me.dgvNews.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNews.ColumnHeadersVisible = False
        Me.dgvNews.Location = New System.Drawing.Point(7, 38)
        Me.dgvNews.MultiSelect = False
        Me.dgvNews.Name = "dgvNews"
        Me.dgvNews.RowHeadersVisible = False
        Me.dgvNews.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNews.Size = New System.Drawing.Size(756, 398)
        Me.dgvNews.TabIndex = 1
        '
        'tabPassword
        '
        Me.tabPassword.Controls.Add(Me.lblTestUserPassword)
        Me.tabPassword.Controls.Add(Me.pnlPasswordChange)
        Me.tabPassword.Location = New System.Drawing.Point(4, 25)
        Me.tabPassword.Name = "tabPassword"
        Me.tabPassword.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPassword.Size = New System.Drawing.Size(768, 503)
        Me.tabPassword.TabIndex = 0
        Me.tabPassword.Text = "Password"
        Me.tabPassword.UseVisualStyleBackColor = True
        '
        'lblTestUserPassword
        '
        Me.lblTestUserPassword.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestUserPassword.ForeColor = System.Drawing.Color.Red
        Me.lblTestUserPassword.Location = New System.Drawing.Point(82, 95)
        Me.lblTestUserPassword.Name = "lblTestUserPassword"
        Me.lblTestUserPassword.Size = New System.Drawing.Size(620, 32)
        Me.lblTestUserPassword.TabIndex = 1
        Me.lblTestUserPassword.Text = "It is not recommended to change the password for the test user."
        Me.lblTestUserPassword.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlPasswordChange
        '
        Me.pnlPasswordChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlPasswordChange.Controls.Add(Me.btnConfirm)
        Me.pnlPasswordChange.Controls.Add(Me.Label5)
        Me.pnlPasswordChange.Controls.Add(Me.Label4)
        Me.pnlPasswordChange.Controls.Add(Me.tbNewPasswordConfirm)
        Me.pnlPasswordChange.Controls.Add(Me.tbNewPassword)
        Me.pnlPasswordChange.Controls.Add(Me.tbOldPassword)
        Me.pnlPasswordChange.Controls.Add(Me.Label3)
        Me.pnlPasswordChange.Controls.Add(Me.Label1)
        Me.pnlPasswordChange.Location = New System.Drawing.Point(199, 178)
        Me.pnlPasswordChange.Name = "pnlPasswordChange"
        Me.pnlPasswordChange.Size = New System.Drawing.Size(371, 170)
        Me.pnlPasswordChange.TabIndex = 0
        '
        'btnConfirm
        '
        Me.btnConfirm.Location = New System.Drawing.Point(106, 122)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(158, 37)
        Me.btnConfirm.TabIndex = 7
        Me.btnConfirm.Text = "OK"
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(145, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Confirm new password:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(58, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "New password:"
        '
        'tbNewPasswordConfirm
        '
        Me.tbNewPasswordConfirm.Location = New System.Drawing.Point(161, 93)
        Me.tbNewPasswordConfirm.Name = "tbNewPasswordConfirm"
        Me.tbNewPasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbNewPasswordConfirm.Size = New System.Drawing.Size(201, 23)
        Me.tbNewPasswordConfirm.TabIndex = 4
        '
        'tbNewPassword
        '
        Me.tbNewPassword.Location = New System.Drawing.Point(161, 64)
        Me.tbNewPassword.Name = "tbNewPassword"
        Me.tbNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbNewPassword.Size = New System.Drawing.Size(201, 23)
        Me.tbNewPassword.TabIndex = 3
        '
        'tbOldPassword
        '
        Me.tbOldPassword.Location = New System.Drawing.Point(161, 35)
        Me.tbOldPassword.Name = "tbOldPassword"
        Me.tbOldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbOldPassword.Size = New System.Drawing.Size(201, 23)
        Me.tbOldPassword.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(64, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Old password:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Change password"
        '
        'tabPrimes
        '
        Me.tabPrimes.Controls.Add(Me.pnlAgentPrimes)
        Me.tabPrimes.Location = New System.Drawing.Point(4, 25)
        Me.tabPrimes.Name = "tabPrimes"
        Me.tabPrimes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPrimes.Size = New System.Drawing.Size(768, 503)
        Me.tabPrimes.TabIndex = 1
        Me.tabPrimes.Text = "Primes calculator"
        Me.tabPrimes.UseVisualStyleBackColor = True
        '
        'pnlAgentPrimes
        '
        Me.pnlAgentPrimes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlAgentPrimes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlAgentPrimes.Controls.Add(Me.btnPrimesHelp)
        Me.pnlAgentPrimes.Controls.Add(Me.Label14)
        Me.pnlAgentPrimes.Controls.Add(Me.Label13)
        Me.pnlAgentPrimes.Controls.Add(Me.tbDetailPrimes)
        Me.pnlAgentPrimes.Controls.Add(Me.pnlPrimes)
        Me.pnlAgentPrimes.Controls.Add(Me.btnCalculatePrimes)
        Me.pnlAgentPrimes.Controls.Add(Me.tbPrimesMonth)
        Me.pnlAgentPrimes.Controls.Add(Me.Label8)
        Me.pnlAgentPrimes.Controls.Add(Me.Label7)
        Me.pnlAgentPrimes.Controls.Add(Me.Label6)
        Me.pnlAgentPrimes.Location = New System.Drawing.Point(99, 25)
        Me.pnlAgentPrimes.Name = "pnlAgentPrimes"
        Me.pnlAgentPrimes.Size = New System.Drawing.Size(584, 419)
        Me.pnlAgentPrimes.TabIndex = 0
        '
        'btnPrimesHelp
        '
        Me.btnPrimesHelp.Location = New System.Drawing.Point(379, 38)
        Me.btnPrimesHelp.Name = "btnPrimesHelp"
        Me.btnPrimesHelp.Size = New System.Drawing.Size(134, 30)
        Me.btnPrimesHelp.TabIndex = 10
        Me.btnPrimesHelp.Text = "how is this done?"
        Me.btnPrimesHelp.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(137, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 18)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Detailed:"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(18, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(113, 18)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Overview:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbDetailPrimes
        '
        Me.tbDetailPrimes.Location = New System.Drawing.Point(140, 96)
        Me.tbDetailPrimes.Multiline = True
        Me.tbDetailPrimes.Name = "tbDetailPrimes"
        Me.tbDetailPrimes.ReadOnly = True
        Me.tbDetailPrimes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbDetailPrimes.Size = New System.Drawing.Size(408, 181)
        Me.tbDetailPrimes.TabIndex = 6
        '
        'pnlPrimes
        '
        Me.pnlPrimes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlPrimes.Controls.Add(Me.lbl_paf)
        Me.pnlPrimes.Controls.Add(Me.lbl_pad)
        Me.pnlPrimes.Controls.Add(Me.lbl_pan)
        Me.pnlPrimes.Controls.Add(Me.lbl_pas)
        Me.pnlPrimes.Controls.Add(Me.Label12)
        Me.pnlPrimes.Controls.Add(Me.Label11)
        Me.pnlPrimes.Controls.Add(Me.Label10)
        Me.pnlPrimes.Controls.Add(Me.Label9)
        Me.pnlPrimes.Location = New System.Drawing.Point(21, 96)
        Me.pnlPrimes.Name = "pnlPrimes"
        Me.pnlPrimes.Size = New System.Drawing.Size(110, 77)
        Me.pnlPrimes.TabIndex = 5
        '
        'lbl_paf
        '
        Me.lbl_paf.Location = New System.Drawing.Point(64, 20)
        Me.lbl_paf.Name = "lbl_paf"
        Me.lbl_paf.Size = New System.Drawing.Size(40, 21)
        Me.lbl_paf.TabIndex = 7
        Me.lbl_paf.Text = "-"
        '
        'lbl_pad
        '
        Me.lbl_pad.Location = New System.Drawing.Point(64, 3)
        Me.lbl_pad.Name = "lbl_pad"
        Me.lbl_pad.Size = New System.Drawing.Size(40, 21)
        Me.lbl_pad.TabIndex = 6
        Me.lbl_pad.Text = "-"
        '
        'lbl_pan
        '
        Me.lbl_pan.Location = New System.Drawing.Point(64, 37)
        Me.lbl_pan.Name = "lbl_pan"
        Me.lbl_pan.Size = New System.Drawing.Size(40, 21)
        Me.lbl_pan.TabIndex = 5
        Me.lbl_pan.Text = "-"
        '
        'lbl_pas
        '
        Me.lbl_pas.Location = New System.Drawing.Point(64, 54)
        Me.lbl_pas.Name = "lbl_pas"
        Me.lbl_pas.Size = New System.Drawing.Size(40, 21)
        Me.lbl_pas.TabIndex = 4
        Me.lbl_pas.Text = "-"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 21)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "1TSA:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 21)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "1TNU:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 17)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "1TFE:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 17)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "1TDI:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCalculatePrimes
        '
        Me.btnCalculatePrimes.Location = New System.Drawing.Point(183, 42)
        Me.btnCalculatePrimes.Name = "btnCalculatePrimes"
        Me.btnCalculatePrimes.Size = New System.Drawing.Size(138, 23)
        Me.btnCalculatePrimes.TabIndex = 4
        Me.btnCalculatePrimes.Text = "calculate primes"
        Me.btnCalculatePrimes.UseVisualStyleBackColor = True
        '
        'tbPrimesMonth
        '
        Me.tbPrimesMonth.Location = New System.Drawing.Point(116, 42)
        Me.tbPrimesMonth.MaxLength = 7
        Me.tbPrimesMonth.Name = "tbPrimesMonth"
        Me.tbPrimesMonth.Size = New System.Drawing.Size(61, 23)
        Me.tbPrimesMonth.TabIndex = 3
        Me.tbPrimesMonth.Text = "01.2019"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 20)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Select Month:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(18, 290)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(535, 105)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(195, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Primes calculation tool"
        '
        'tab_Conge
        '
        Me.tab_Conge.Controls.Add(Me.Panel3)
        Me.tab_Conge.Controls.Add(Me.btnHelp_CongeOverview)
        Me.tab_Conge.Controls.Add(Me.btnDrawConge)
        Me.tab_Conge.Controls.Add(Me.Label17)
        Me.tab_Conge.Controls.Add(Me.pbConge)
        Me.tab_Conge.Location = New System.Drawing.Point(4, 25)
        Me.tab_Conge.Name = "tab_Conge"
        Me.tab_Conge.Size = New System.Drawing.Size(768, 503)
        Me.tab_Conge.TabIndex = 4
        Me.tab_Conge.Text = "Congé Overview"
        Me.tab_Conge.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.Controls.Add(Me.tbCongeYear)
        Me.Panel3.Controls.Add(Me.Label40)
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Location = New System.Drawing.Point(19, 338)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(114, 55)
        Me.Panel3.TabIndex = 4
        '
        'tbCongeYear
        '
        Me.tbCongeYear.Location = New System.Drawing.Point(57, 22)
        Me.tbCongeYear.MaxLength = 4
        Me.tbCongeYear.Name = "tbCongeYear"
        Me.tbCongeYear.Size = New System.Drawing.Size(45, 23)
        Me.tbCongeYear.TabIndex = 2
        Me.tbCongeYear.Text = "2000"
        Me.tbCongeYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(12, 25)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(39, 16)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "Year:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(3, 3)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(62, 16)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Settings"
        '
        'btnHelp_CongeOverview
        '
        Me.btnHelp_CongeOverview.Location = New System.Drawing.Point(590, 347)
        Me.btnHelp_CongeOverview.Name = "btnHelp_CongeOverview"
        Me.btnHelp_CongeOverview.Size = New System.Drawing.Size(158, 26)
        Me.btnHelp_CongeOverview.TabIndex = 3
        Me.btnHelp_CongeOverview.Text = "What is this all about?"
        Me.btnHelp_CongeOverview.UseVisualStyleBackColor = True
        '
        'btnDrawConge
        '
        Me.btnDrawConge.Location = New System.Drawing.Point(19, 399)
        Me.btnDrawConge.Name = "btnDrawConge"
        Me.btnDrawConge.Size = New System.Drawing.Size(114, 28)
        Me.btnDrawConge.TabIndex = 2
        Me.btnDrawConge.Text = "draw Conge"
        Me.btnDrawConge.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(99, 16)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Congé overview"
        '
        'pbConge
        '
        Me.pbConge.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbConge.Location = New System.Drawing.Point(18, 30)
        Me.pbConge.Name = "pbConge"
        Me.pbConge.Size = New System.Drawing.Size(730, 300)
        Me.pbConge.TabIndex = 1
        Me.pbConge.TabStop = False
        '
        'tab_Mas_Tools
        '
        Me.tab_Mas_Tools.BackColor = System.Drawing.Color.Silver
        Me.tab_Mas_Tools.Controls.Add(Me.Label35)
        Me.tab_Mas_Tools.Controls.Add(Me.TabControl1)
        Me.tab_Mas_Tools.Location = New System.Drawing.Point(4, 25)
        Me.tab_Mas_Tools.Name = "tab_Mas_Tools"
        Me.tab_Mas_Tools.Size = New System.Drawing.Size(768, 503)
        Me.tab_Mas_Tools.TabIndex = 2
        Me.tab_Mas_Tools.Text = "Master: Tools"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(16, 10)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(133, 23)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "Master Tools"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabResetPassword)
        Me.TabControl1.Controls.Add(Me.tabModAgentSettings)
        Me.TabControl1.Controls.Add(Me.Encoding)
        Me.TabControl1.Controls.Add(Me.tabOperationalWorkloadCounter)
        Me.TabControl1.Controls.Add(Me.tabTWES)
        Me.TabControl1.Controls.Add(Me.tabTest)
        Me.TabControl1.Location = New System.Drawing.Point(5, 36)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(758, 456)
        Me.TabControl1.TabIndex = 4
        '
        'tabResetPassword
        '
        Me.tabResetPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabResetPassword.Controls.Add(Me.tbPasswordReset)
        Me.tabResetPassword.Controls.Add(Me.Label16)
        Me.tabResetPassword.Controls.Add(Me.Label2)
        Me.tabResetPassword.Controls.Add(Me.btnResetPassword)
        Me.tabResetPassword.Controls.Add(Me.cbResetPasswordAgent)
        Me.tabResetPassword.Location = New System.Drawing.Point(4, 25)
        Me.tabResetPassword.Name = "tabResetPassword"
        Me.tabResetPassword.Padding = New System.Windows.Forms.Padding(3)
        Me.tabResetPassword.Size = New System.Drawing.Size(750, 427)
        Me.tabResetPassword.TabIndex = 0
        Me.tabResetPassword.Text = "Reset Password"
        '
        'tbPasswordReset
        '
        Me.tbPasswordReset.Location = New System.Drawing.Point(147, 82)
        Me.tbPasswordReset.Name = "tbPasswordReset"
        Me.tbPasswordReset.Size = New System.Drawing.Size(221, 23)
        Me.tbPasswordReset.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(30, 85)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 16)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "reset password to:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(178, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Reset user password"
        '
        'btnResetPassword
        '
        Me.btnResetPassword.Location = New System.Drawing.Point(107, 111)
        Me.btnResetPassword.Name = "btnResetPassword"
        Me.btnResetPassword.Size = New System.Drawing.Size(170, 44)
        Me.btnResetPassword.TabIndex = 2
        Me.btnResetPassword.Text = "Reset Password"
        Me.btnResetPassword.UseVisualStyleBackColor = True
        '
        'cbResetPasswordAgent
        '
        Me.cbResetPasswordAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResetPasswordAgent.FormattingEnabled = True
        Me.cbResetPasswordAgent.Location = New System.Drawing.Point(21, 52)
        Me.cbResetPasswordAgent.Name = "cbResetPasswordAgent"
        Me.cbResetPasswordAgent.Size = New System.Drawing.Size(347, 24)
        Me.cbResetPasswordAgent.TabIndex = 1
        '
        'tabModAgentSettings
        '
        Me.tabModAgentSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabModAgentSettings.Controls.Add(Me.Panel2)
        Me.tabModAgentSettings.Controls.Add(Me.Label36)
        Me.tabModAgentSettings.Location = New System.Drawing.Point(4, 25)
        Me.tabModAgentSettings.Name = "tabModAgentSettings"
        Me.tabModAgentSettings.Size = New System.Drawing.Size(750, 427)
        Me.tabModAgentSettings.TabIndex = 4
        Me.tabModAgentSettings.Text = "Modify agent settings"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label38)
        Me.Panel2.Controls.Add(Me.cbSelectedAgent)
        Me.Panel2.Controls.Add(Me.Label37)
        Me.Panel2.Controls.Add(Me.btnApplySelectedColumns)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Location = New System.Drawing.Point(20, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(304, 166)
        Me.Panel2.TabIndex = 2
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(13, 30)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(289, 34)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "Apply the ""visible rows"" setting from seletected agent to all agents."
        '
        'cbSelectedAgent
        '
        Me.cbSelectedAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSelectedAgent.FormattingEnabled = True
        Me.cbSelectedAgent.Location = New System.Drawing.Point(117, 79)
        Me.cbSelectedAgent.Name = "cbSelectedAgent"
        Me.cbSelectedAgent.Size = New System.Drawing.Size(172, 24)
        Me.cbSelectedAgent.TabIndex = 5
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(13, 82)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(98, 16)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "Selected agent:"
        '
        'btnApplySelectedColumns
        '
        Me.btnApplySelectedColumns.Location = New System.Drawing.Point(16, 109)
        Me.btnApplySelectedColumns.Name = "btnApplySelectedColumns"
        Me.btnApplySelectedColumns.Size = New System.Drawing.Size(273, 46)
        Me.btnApplySelectedColumns.TabIndex = 3
        Me.btnApplySelectedColumns.Text = "Apply"
        Me.btnApplySelectedColumns.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(3, 3)
        Me.Label33.Margin = New System.Windows.Forms.Padding(3)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(107, 19)
        Me.Label33.TabIndex = 2
        Me.Label33.Text = "Visible rows"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(16, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(185, 19)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Modify agent settings"
        '
        'Encoding
        '
        Me.Encoding.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Encoding.Controls.Add(Me.btnSaveAll)
        Me.Encoding.Controls.Add(Me.cbEncodeData)
        Me.Encoding.Controls.Add(Me.Label18)
        Me.Encoding.Location = New System.Drawing.Point(4, 25)
        Me.Encoding.Name = "Encoding"
        Me.Encoding.Padding = New System.Windows.Forms.Padding(3)
        Me.Encoding.Size = New System.Drawing.Size(750, 427)
        Me.Encoding.TabIndex = 1
        Me.Encoding.Text = "Encoding"
        '
        'btnSaveAll
        '
        Me.btnSaveAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAll.Location = New System.Drawing.Point(205, 38)
        Me.btnSaveAll.Name = "btnSaveAll"
        Me.btnSaveAll.Size = New System.Drawing.Size(157, 27)
        Me.btnSaveAll.TabIndex = 3
        Me.btnSaveAll.Text = "Save all data"
        Me.btnSaveAll.UseVisualStyleBackColor = True
        '
        'cbEncodeData
        '
        Me.cbEncodeData.AutoSize = True
        Me.cbEncodeData.Location = New System.Drawing.Point(19, 46)
        Me.cbEncodeData.Name = "cbEncodeData"
        Me.cbEncodeData.Size = New System.Drawing.Size(172, 20)
        Me.cbEncodeData.TabIndex = 2
        Me.cbEncodeData.Text = "Encode data when saving"
        Me.cbEncodeData.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(16, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(154, 19)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Encoding Settings"
        '
        'tabOperationalWorkloadCounter
        '
        Me.tabOperationalWorkloadCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.tbWorkloadCounterOutput)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.btn_OWC_Calculate)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.Label29)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.dat_OWC_endDate)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.cb_OWC_Agent)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.dat_OWC_startDate)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.Label30)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.Label31)
        Me.tabOperationalWorkloadCounter.Controls.Add(Me.Label32)
        Me.tabOperationalWorkloadCounter.Location = New System.Drawing.Point(4, 25)
        Me.tabOperationalWorkloadCounter.Name = "tabOperationalWorkloadCounter"
        Me.tabOperationalWorkloadCounter.Size = New System.Drawing.Size(750, 427)
        Me.tabOperationalWorkloadCounter.TabIndex = 2
        Me.tabOperationalWorkloadCounter.Text = "Workload Counter"
        '
        'tbWorkloadCounterOutput
        '
        Me.tbWorkloadCounterOutput.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbWorkloadCounterOutput.Location = New System.Drawing.Point(378, 11)
        Me.tbWorkloadCounterOutput.Multiline = True
        Me.tbWorkloadCounterOutput.Name = "tbWorkloadCounterOutput"
        Me.tbWorkloadCounterOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbWorkloadCounterOutput.Size = New System.Drawing.Size(360, 403)
        Me.tbWorkloadCounterOutput.TabIndex = 18
        '
        'btn_OWC_Calculate
        '
        Me.btn_OWC_Calculate.Location = New System.Drawing.Point(94, 130)
        Me.btn_OWC_Calculate.Name = "btn_OWC_Calculate"
        Me.btn_OWC_Calculate.Size = New System.Drawing.Size(118, 34)
        Me.btn_OWC_Calculate.TabIndex = 16
        Me.btn_OWC_Calculate.Text = "Calculate"
        Me.btn_OWC_Calculate.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(16, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(281, 19)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Operational workload counter"
        '
        'dat_OWC_endDate
        '
        Me.dat_OWC_endDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dat_OWC_endDate.Location = New System.Drawing.Point(94, 101)
        Me.dat_OWC_endDate.Name = "dat_OWC_endDate"
        Me.dat_OWC_endDate.Size = New System.Drawing.Size(103, 23)
        Me.dat_OWC_endDate.TabIndex = 15
        Me.dat_OWC_endDate.Value = New Date(2012, 10, 31, 0, 0, 0, 0)
        '
        'cb_OWC_Agent
        '
        Me.cb_OWC_Agent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_OWC_Agent.FormattingEnabled = True
        Me.cb_OWC_Agent.Location = New System.Drawing.Point(94, 43)
        Me.cb_OWC_Agent.Name = "cb_OWC_Agent"
        Me.cb_OWC_Agent.Size = New System.Drawing.Size(228, 24)
        Me.cb_OWC_Agent.TabIndex = 10
        '
        'dat_OWC_startDate
        '
        Me.dat_OWC_startDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dat_OWC_startDate.Location = New System.Drawing.Point(94, 73)
        Me.dat_OWC_startDate.Name = "dat_OWC_startDate"
        Me.dat_OWC_startDate.Size = New System.Drawing.Size(103, 23)
        Me.dat_OWC_startDate.TabIndex = 14
        Me.dat_OWC_startDate.Value = New Date(2012, 10, 15, 0, 0, 0, 0)
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(42, 46)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(46, 16)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "Agent:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(24, 106)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 16)
        Me.Label31.TabIndex = 13
        Me.Label31.Text = "End Date:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(17, 78)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(71, 16)
        Me.Label32.TabIndex = 12
        Me.Label32.Text = "Start Date:"
        '
        'tabTWES
        '
        Me.tabTWES.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabTWES.Controls.Add(Me.cb_TWES_Agent)
        Me.tabTWES.Controls.Add(Me.Label28)
        Me.tabTWES.Controls.Add(Me.Label25)
        Me.tabTWES.Controls.Add(Me.tb_TWESOutput)
        Me.tabTWES.Controls.Add(Me.Label26)
        Me.tabTWES.Controls.Add(Me.btn_TWES_Caculate)
        Me.tabTWES.Controls.Add(Me.Label27)
        Me.tabTWES.Controls.Add(Me.dat_TWES_EndDate)
        Me.tabTWES.Controls.Add(Me.dat_TWES_StartDate)
        Me.tabTWES.Location = New System.Drawing.Point(4, 25)
        Me.tabTWES.Name = "tabTWES"
        Me.tabTWES.Size = New System.Drawing.Size(750, 427)
        Me.tabTWES.TabIndex = 3
        Me.tabTWES.Text = "TWES"
        '
        'cb_TWES_Agent
        '
        Me.cb_TWES_Agent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_TWES_Agent.FormattingEnabled = True
        Me.cb_TWES_Agent.Location = New System.Drawing.Point(97, 99)
        Me.cb_TWES_Agent.Name = "cb_TWES_Agent"
        Me.cb_TWES_Agent.Size = New System.Drawing.Size(228, 24)
        Me.cb_TWES_Agent.TabIndex = 9
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(45, 102)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(46, 16)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Agent:"
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(309, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "TWES (Triple Weekend Extra Solde)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tb_TWESOutput
        '
        Me.tb_TWESOutput.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_TWESOutput.Location = New System.Drawing.Point(378, 11)
        Me.tb_TWESOutput.Multiline = True
        Me.tb_TWESOutput.Name = "tb_TWESOutput"
        Me.tb_TWESOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb_TWESOutput.Size = New System.Drawing.Size(360, 403)
        Me.tb_TWESOutput.TabIndex = 7
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(20, 46)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(71, 16)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Start Date:"
        '
        'btn_TWES_Caculate
        '
        Me.btn_TWES_Caculate.Location = New System.Drawing.Point(97, 129)
        Me.btn_TWES_Caculate.Name = "btn_TWES_Caculate"
        Me.btn_TWES_Caculate.Size = New System.Drawing.Size(118, 34)
        Me.btn_TWES_Caculate.TabIndex = 6
        Me.btn_TWES_Caculate.Text = "Calculate"
        Me.btn_TWES_Caculate.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(27, 74)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 16)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "End Date:"
        '
        'dat_TWES_EndDate
        '
        Me.dat_TWES_EndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dat_TWES_EndDate.Location = New System.Drawing.Point(97, 69)
        Me.dat_TWES_EndDate.Name = "dat_TWES_EndDate"
        Me.dat_TWES_EndDate.Size = New System.Drawing.Size(103, 23)
        Me.dat_TWES_EndDate.TabIndex = 5
        '
        'dat_TWES_StartDate
        '
        Me.dat_TWES_StartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dat_TWES_StartDate.Location = New System.Drawing.Point(97, 41)
        Me.dat_TWES_StartDate.Name = "dat_TWES_StartDate"
        Me.dat_TWES_StartDate.Size = New System.Drawing.Size(103, 23)
        Me.dat_TWES_StartDate.TabIndex = 4
        Me.dat_TWES_StartDate.Value = New Date(2010, 1, 1, 0, 0, 0, 0)
        '
        'tabLikes
        '
        Me.tabLikes.Controls.Add(Me.pnlLikes)
        Me.tabLikes.Location = New System.Drawing.Point(4, 25)
        Me.tabLikes.Name = "tabLikes"
        Me.tabLikes.Size = New System.Drawing.Size(768, 503)
        Me.tabLikes.TabIndex = 5
        Me.tabLikes.Text = "Likes"
        Me.tabLikes.UseVisualStyleBackColor = True
        '
        'pnlLikes
        '
        Me.pnlLikes.BackColor = System.Drawing.SystemColors.Control
        Me.pnlLikes.Controls.Add(Me.Label34)
        Me.pnlLikes.Controls.Add(Me.Label20)
        Me.pnlLikes.Controls.Add(Me.Label19)
        Me.pnlLikes.Controls.Add(Me.btnSaveOpinions)
        Me.pnlLikes.Controls.Add(Me.Label24)
        Me.pnlLikes.Controls.Add(Me.Label23)
        Me.pnlLikes.Controls.Add(Me.Label22)
        Me.pnlLikes.Controls.Add(Me.Label21)
        Me.pnlLikes.Controls.Add(Me.flpAgentLikes)
        Me.pnlLikes.Controls.Add(Me.picSmiles)
        Me.pnlLikes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLikes.Location = New System.Drawing.Point(0, 0)
        Me.pnlLikes.Name = "pnlLikes"
        Me.pnlLikes.Size = New System.Drawing.Size(768, 503)
        Me.pnlLikes.TabIndex = 0
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Red
        Me.Label34.Location = New System.Drawing.Point(5, 41)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(409, 24)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "Not implemented ! Doesn't do s**t."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(643, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "dislike"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(490, 10)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(22, 13)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "like"
        '
        'btnSaveOpinions
        '
        Me.btnSaveOpinions.Location = New System.Drawing.Point(5, 463)
        Me.btnSaveOpinions.Name = "btnSaveOpinions"
        Me.btnSaveOpinions.Size = New System.Drawing.Size(159, 31)
        Me.btnSaveOpinions.TabIndex = 7
        Me.btnSaveOpinions.Text = "Save my preferences"
        Me.btnSaveOpinions.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(554, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(55, 13)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "don't care"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(711, 11)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(28, 13)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "f**k"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(424, 9)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(27, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "love"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(6, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(412, 57)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Here you can set your personal preferences, concerning different szenarios."
        '
        'flpAgentLikes
        '
        Me.flpAgentLikes.AutoScroll = True
        Me.flpAgentLikes.Location = New System.Drawing.Point(3, 69)
        Me.flpAgentLikes.Name = "flpAgentLikes"
        Me.flpAgentLikes.Size = New System.Drawing.Size(760, 388)
        Me.flpAgentLikes.TabIndex = 2
        '
        'picSmiles
        '
        Me.picSmiles.Image = CType(resources.GetObject("picSmiles.Image"), System.Drawing.Image)
        Me.picSmiles.Location = New System.Drawing.Point(420, 24)
        Me.picSmiles.Name = "picSmiles"
        Me.picSmiles.Size = New System.Drawing.Size(322, 32)
        Me.picSmiles.TabIndex = 0
        Me.picSmiles.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(3, 3)
        Me.lblName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(776, 41)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Personal settings for <Name> <ForeName>"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imaIcons
        '
        Me.imaIcons.ImageStream = CType(resources.GetObject("imaIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imaIcons.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imaIcons.Images.SetKeyName(0, "attention_big.bmp")
        Me.imaIcons.Images.SetKeyName(1, "error_big.bmp")
        Me.imaIcons.Images.SetKeyName(2, "info_big.bmp")
        Me.imaIcons.Images.SetKeyName(3, "question_big.bmp")
        '
        'imaSmilies
        '
        Me.imaSmilies.ImageStream = CType(resources.GetObject("imaSmilies.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imaSmilies.TransparentColor = System.Drawing.Color.Transparent
        Me.imaSmilies.Images.SetKeyName(0, "smiley_0.png")
        Me.imaSmilies.Images.SetKeyName(1, "smiley_1.png")
        Me.imaSmilies.Images.SetKeyName(2, "smiley_2.png")
        Me.imaSmilies.Images.SetKeyName(3, "smiley_3.png")
        Me.imaSmilies.Images.SetKeyName(4, "smiley_4.png")
        Me.imaSmilies.Images.SetKeyName(5, "smiley_5.png")
        Me.imaSmilies.Images.SetKeyName(6, "smiley_6.png")
        Me.imaSmilies.Images.SetKeyName(7, "smiley_7.png")
        Me.imaSmilies.Images.SetKeyName(8, "smiley_8.png")
        Me.imaSmilies.Images.SetKeyName(9, "smiley_9.png")
        '
        'tabTest
        '
        Me.tabTest.Controls.Add(Me.btnChange2LetterCodes)
        Me.tabTest.Location = New System.Drawing.Point(4, 25)
        Me.tabTest.Name = "tabTest"
        Me.tabTest.Size = New System.Drawing.Size(750, 427)
        Me.tabTest.TabIndex = 5
        Me.tabTest.Text = "test stuff"
        Me.tabTest.UseVisualStyleBackColor = True
        '
        'btnChange2LetterCodes
        '
        Me.btnChange2LetterCodes.Location = New System.Drawing.Point(25, 22)
        Me.btnChange2LetterCodes.Name = "btnChange2LetterCodes"
        Me.btnChange2LetterCodes.Size = New System.Drawing.Size(146, 42)
        Me.btnChange2LetterCodes.TabIndex = 0
        Me.btnChange2LetterCodes.Text = "Button1"
        Me.btnChange2LetterCodes.UseVisualStyleBackColor = True
        '
        'frmAgentSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None ' Mono shrank the form, but the congé chart is drawn at fixed sizes, so its lower part was cut off
        Me.ClientSize = New System.Drawing.Size(782, 587)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmAgentSettings"
        Me.Text = "Personal Settings"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tbAgentTools.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.tabNotes.PerformLayout()
        CType(Me.dgvNews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPassword.ResumeLayout(False)
        Me.pnlPasswordChange.ResumeLayout(False)
        Me.pnlPasswordChange.PerformLayout()
        Me.tabPrimes.ResumeLayout(False)
        Me.pnlAgentPrimes.ResumeLayout(False)
        Me.pnlAgentPrimes.PerformLayout()
        Me.pnlPrimes.ResumeLayout(False)
        Me.tab_Conge.ResumeLayout(False)
        Me.tab_Conge.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.pbConge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Mas_Tools.ResumeLayout(False)
        Me.tab_Mas_Tools.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabResetPassword.ResumeLayout(False)
        Me.tabResetPassword.PerformLayout()
        Me.tabModAgentSettings.ResumeLayout(False)
        Me.tabModAgentSettings.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Encoding.ResumeLayout(False)
        Me.Encoding.PerformLayout()
        Me.tabOperationalWorkloadCounter.ResumeLayout(False)
        Me.tabOperationalWorkloadCounter.PerformLayout()
        Me.tabTWES.ResumeLayout(False)
        Me.tabTWES.PerformLayout()
        Me.tabLikes.ResumeLayout(False)
        Me.pnlLikes.ResumeLayout(False)
        Me.pnlLikes.PerformLayout()
        CType(Me.picSmiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTest.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPasswordChange As System.Windows.Forms.Panel
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbNewPasswordConfirm As System.Windows.Forms.TextBox
    Friend WithEvents tbNewPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbOldPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents tbAgentTools As System.Windows.Forms.TabControl
    Friend WithEvents tabPassword As System.Windows.Forms.TabPage
    Friend WithEvents tabPrimes As System.Windows.Forms.TabPage
    Friend WithEvents pnlAgentPrimes As System.Windows.Forms.Panel
    Friend WithEvents btnCalculatePrimes As System.Windows.Forms.Button
    Friend WithEvents tbPrimesMonth As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tab_Mas_Tools As System.Windows.Forms.TabPage
    Friend WithEvents pnlPrimes As System.Windows.Forms.Panel
    Friend WithEvents lbl_paf As System.Windows.Forms.Label
    Friend WithEvents lbl_pad As System.Windows.Forms.Label
    Friend WithEvents lbl_pan As System.Windows.Forms.Label
    Friend WithEvents lbl_pas As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbDetailPrimes As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnPrimesHelp As System.Windows.Forms.Button
    Friend WithEvents tabNotes As System.Windows.Forms.TabPage
    Friend WithEvents lblTestUserPassword As System.Windows.Forms.Label
    Friend WithEvents cbResetPasswordAgent As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPasswordReset As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnResetPassword As System.Windows.Forms.Button
    Friend WithEvents tab_Conge As System.Windows.Forms.TabPage
    Friend WithEvents btnDrawConge As System.Windows.Forms.Button
    Friend WithEvents pbConge As System.Windows.Forms.PictureBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents dgvNews As System.Windows.Forms.DataGridView
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbNewsDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents btnHelp_CongeOverview As System.Windows.Forms.Button
    Friend WithEvents cbEncodeData As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents imaIcons As System.Windows.Forms.ImageList
    Friend WithEvents tabLikes As System.Windows.Forms.TabPage
    Friend WithEvents pnlLikes As System.Windows.Forms.Panel
    Friend WithEvents picSmiles As System.Windows.Forms.PictureBox
    Friend WithEvents flpAgentLikes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents imaSmilies As System.Windows.Forms.ImageList
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnSaveOpinions As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tb_TWESOutput As System.Windows.Forms.TextBox
    Friend WithEvents btn_TWES_Caculate As System.Windows.Forms.Button
    Friend WithEvents dat_TWES_EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dat_TWES_StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cb_TWES_Agent As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cb_OWC_Agent As System.Windows.Forms.ComboBox
    Friend WithEvents btn_OWC_Calculate As System.Windows.Forms.Button
    Friend WithEvents dat_OWC_endDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dat_OWC_startDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnSaveAll As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabResetPassword As System.Windows.Forms.TabPage
    Friend WithEvents tabModAgentSettings As System.Windows.Forms.TabPage
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Encoding As System.Windows.Forms.TabPage
    Friend WithEvents tabOperationalWorkloadCounter As System.Windows.Forms.TabPage
    Friend WithEvents tabTWES As System.Windows.Forms.TabPage
    Friend WithEvents tbWorkloadCounterOutput As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbSelectedAgent As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnApplySelectedColumns As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tbCongeYear As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents tabTest As System.Windows.Forms.TabPage
    Friend WithEvents btnChange2LetterCodes As System.Windows.Forms.Button
End Class
