<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCongeWishTools
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCongeWishTools))
        Me.pnlMasterAction = New System.Windows.Forms.Panel()
        Me.radShow = New System.Windows.Forms.RadioButton()
        Me.radBackup = New System.Windows.Forms.RadioButton()
        Me.radKill = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlSelect = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbLenEnd = New System.Windows.Forms.TextBox()
        Me.tbLenStart = New System.Windows.Forms.TextBox()
        Me.cbLenght = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkWishes = New System.Windows.Forms.CheckBox()
        Me.tbPeriodEnd = New System.Windows.Forms.TextBox()
        Me.chkConge = New System.Windows.Forms.CheckBox()
        Me.tbPeriodStart = New System.Windows.Forms.TextBox()
        Me.cmbCongeToolsAgents = New System.Windows.Forms.ComboBox()
        Me.cbPeriod = New System.Windows.Forms.CheckBox()
        Me.cbUser = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rtbQueryResults = New System.Windows.Forms.RichTextBox()
        Me.lblEntries = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabRules = New System.Windows.Forms.TabPage()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tabSearch = New System.Windows.Forms.TabPage()
        Me.tabPrint = New System.Windows.Forms.TabPage()
        Me.pnlStartMonth = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbFirstMonth = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlPrintOptions = New System.Windows.Forms.Panel()
        Me.rad3 = New System.Windows.Forms.RadioButton()
        Me.rad1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.pnlMasterAction.SuspendLayout()
        Me.pnlSelect.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabRules.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tabPrint.SuspendLayout()
        Me.pnlStartMonth.SuspendLayout()
        Me.pnlPrintOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMasterAction
        '
        Me.pnlMasterAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlMasterAction.Controls.Add(Me.radShow)
        Me.pnlMasterAction.Controls.Add(Me.radBackup)
        Me.pnlMasterAction.Controls.Add(Me.radKill)
        Me.pnlMasterAction.Controls.Add(Me.Label2)
        Me.pnlMasterAction.Location = New System.Drawing.Point(357, 44)
        Me.pnlMasterAction.Name = "pnlMasterAction"
        Me.pnlMasterAction.Size = New System.Drawing.Size(299, 171)
        Me.pnlMasterAction.TabIndex = 1
        '
        'radShow
        '
        Me.radShow.AutoSize = True
        Me.radShow.Checked = True
        Me.radShow.Location = New System.Drawing.Point(17, 31)
        Me.radShow.Name = "radShow"
        Me.radShow.Size = New System.Drawing.Size(255, 20)
        Me.radShow.TabIndex = 3
        Me.radShow.TabStop = True
        Me.radShow.Text = "Nothing. Just show me the query results"
        Me.radShow.UseVisualStyleBackColor = True
        '
        'radBackup
        '
        Me.radBackup.AutoSize = True
        Me.radBackup.Location = New System.Drawing.Point(17, 83)
        Me.radBackup.Name = "radBackup"
        Me.radBackup.Size = New System.Drawing.Size(152, 20)
        Me.radBackup.TabIndex = 2
        Me.radBackup.Text = "Copy into new archive" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radBackup.UseVisualStyleBackColor = True
        '
        'radKill
        '
        Me.radKill.AutoSize = True
        Me.radKill.Location = New System.Drawing.Point(17, 57)
        Me.radKill.Name = "radKill"
        Me.radKill.Size = New System.Drawing.Size(170, 20)
        Me.radKill.TabIndex = 1
        Me.radKill.Text = "delete it. CAREFUL HERE!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radKill.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(193, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Then do the following:"
        '
        'pnlSelect
        '
        Me.pnlSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSelect.Controls.Add(Me.Label6)
        Me.pnlSelect.Controls.Add(Me.Label5)
        Me.pnlSelect.Controls.Add(Me.tbLenEnd)
        Me.pnlSelect.Controls.Add(Me.tbLenStart)
        Me.pnlSelect.Controls.Add(Me.cbLenght)
        Me.pnlSelect.Controls.Add(Me.Label3)
        Me.pnlSelect.Controls.Add(Me.chkWishes)
        Me.pnlSelect.Controls.Add(Me.tbPeriodEnd)
        Me.pnlSelect.Controls.Add(Me.chkConge)
        Me.pnlSelect.Controls.Add(Me.tbPeriodStart)
        Me.pnlSelect.Controls.Add(Me.cmbCongeToolsAgents)
        Me.pnlSelect.Controls.Add(Me.cbPeriod)
        Me.pnlSelect.Controls.Add(Me.cbUser)
        Me.pnlSelect.Controls.Add(Me.Label1)
        Me.pnlSelect.Location = New System.Drawing.Point(48, 44)
        Me.pnlSelect.Name = "pnlSelect"
        Me.pnlSelect.Size = New System.Drawing.Size(299, 171)
        Me.pnlSelect.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(196, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 16)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "days"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(141, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "to"
        '
        'tbLenEnd
        '
        Me.tbLenEnd.Location = New System.Drawing.Point(166, 137)
        Me.tbLenEnd.MaxLength = 10
        Me.tbLenEnd.Name = "tbLenEnd"
        Me.tbLenEnd.Size = New System.Drawing.Size(24, 23)
        Me.tbLenEnd.TabIndex = 14
        Me.tbLenEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbLenStart
        '
        Me.tbLenStart.Location = New System.Drawing.Point(108, 137)
        Me.tbLenStart.MaxLength = 10
        Me.tbLenStart.Name = "tbLenStart"
        Me.tbLenStart.Size = New System.Drawing.Size(24, 23)
        Me.tbLenStart.TabIndex = 13
        Me.tbLenStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbLenght
        '
        Me.cbLenght.AutoSize = True
        Me.cbLenght.Location = New System.Drawing.Point(16, 140)
        Me.cbLenght.Name = "cbLenght"
        Me.cbLenght.Size = New System.Drawing.Size(93, 20)
        Me.cbLenght.TabIndex = 12
        Me.cbLenght.Text = "lenght from"
        Me.cbLenght.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(185, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "to"
        '
        'chkWishes
        '
        Me.chkWishes.AutoSize = True
        Me.chkWishes.Checked = True
        Me.chkWishes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWishes.Location = New System.Drawing.Point(92, 31)
        Me.chkWishes.Name = "chkWishes"
        Me.chkWishes.Size = New System.Drawing.Size(68, 20)
        Me.chkWishes.TabIndex = 2
        Me.chkWishes.Text = "Wishes"
        Me.chkWishes.UseVisualStyleBackColor = True
        '
        'tbPeriodEnd
        '
        Me.tbPeriodEnd.Location = New System.Drawing.Point(210, 111)
        Me.tbPeriodEnd.MaxLength = 10
        Me.tbPeriodEnd.Name = "tbPeriodEnd"
        Me.tbPeriodEnd.Size = New System.Drawing.Size(71, 23)
        Me.tbPeriodEnd.TabIndex = 10
        Me.tbPeriodEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkConge
        '
        Me.chkConge.AutoSize = True
        Me.chkConge.Checked = True
        Me.chkConge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConge.Location = New System.Drawing.Point(17, 31)
        Me.chkConge.Name = "chkConge"
        Me.chkConge.Size = New System.Drawing.Size(69, 20)
        Me.chkConge.TabIndex = 1
        Me.chkConge.Text = "Congés"
        Me.chkConge.UseVisualStyleBackColor = True
        '
        'tbPeriodStart
        '
        Me.tbPeriodStart.Location = New System.Drawing.Point(108, 112)
        Me.tbPeriodStart.MaxLength = 10
        Me.tbPeriodStart.Name = "tbPeriodStart"
        Me.tbPeriodStart.Size = New System.Drawing.Size(71, 23)
        Me.tbPeriodStart.TabIndex = 9
        Me.tbPeriodStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbCongeToolsAgents
        '
        Me.cmbCongeToolsAgents.BackColor = System.Drawing.Color.White
        Me.cmbCongeToolsAgents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCongeToolsAgents.FormattingEnabled = True
        Me.cmbCongeToolsAgents.Location = New System.Drawing.Point(35, 82)
        Me.cmbCongeToolsAgents.Name = "cmbCongeToolsAgents"
        Me.cmbCongeToolsAgents.Size = New System.Drawing.Size(251, 24)
        Me.cmbCongeToolsAgents.TabIndex = 8
        '
        'cbPeriod
        '
        Me.cbPeriod.AutoSize = True
        Me.cbPeriod.Location = New System.Drawing.Point(17, 114)
        Me.cbPeriod.Name = "cbPeriod"
        Me.cbPeriod.Size = New System.Drawing.Size(81, 20)
        Me.cbPeriod.TabIndex = 7
        Me.cbPeriod.Text = "only from"
        Me.cbPeriod.UseVisualStyleBackColor = True
        '
        'cbUser
        '
        Me.cbUser.AutoSize = True
        Me.cbUser.Location = New System.Drawing.Point(17, 59)
        Me.cbUser.Name = "cbUser"
        Me.cbUser.Size = New System.Drawing.Size(115, 20)
        Me.cbUser.TabIndex = 6
        Me.cbUser.Text = "only from user:"
        Me.cbUser.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select the following:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(269, 221)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(166, 44)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(48, 249)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Query results:"
        '
        'rtbQueryResults
        '
        Me.rtbQueryResults.Location = New System.Drawing.Point(48, 271)
        Me.rtbQueryResults.Name = "rtbQueryResults"
        Me.rtbQueryResults.Size = New System.Drawing.Size(610, 265)
        Me.rtbQueryResults.TabIndex = 5
        Me.rtbQueryResults.Text = ""
        '
        'lblEntries
        '
        Me.lblEntries.AutoSize = True
        Me.lblEntries.Location = New System.Drawing.Point(153, 249)
        Me.lblEntries.Name = "lblEntries"
        Me.lblEntries.Size = New System.Drawing.Size(74, 16)
        Me.lblEntries.TabIndex = 6
        Me.lblEntries.Text = "(23 results)"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabRules)
        Me.tabMain.Controls.Add(Me.tabSearch)
        Me.tabMain.Controls.Add(Me.tabPrint)
        Me.tabMain.Location = New System.Drawing.Point(12, 12)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(723, 587)
        Me.tabMain.TabIndex = 7
        '
        'tabRules
        '
        Me.tabRules.Controls.Add(Me.Label35)
        Me.tabRules.Controls.Add(Me.Label34)
        Me.tabRules.Controls.Add(Me.Label33)
        Me.tabRules.Controls.Add(Me.Panel1)
        Me.tabRules.Controls.Add(Me.Label26)
        Me.tabRules.Controls.Add(Me.Label25)
        Me.tabRules.Controls.Add(Me.Label24)
        Me.tabRules.Controls.Add(Me.Label23)
        Me.tabRules.Controls.Add(Me.Label22)
        Me.tabRules.Controls.Add(Me.Label21)
        Me.tabRules.Controls.Add(Me.Label20)
        Me.tabRules.Controls.Add(Me.Label19)
        Me.tabRules.Controls.Add(Me.Label18)
        Me.tabRules.Controls.Add(Me.Label17)
        Me.tabRules.Controls.Add(Me.Label16)
        Me.tabRules.Controls.Add(Me.Label15)
        Me.tabRules.Controls.Add(Me.Label14)
        Me.tabRules.Controls.Add(Me.Label13)
        Me.tabRules.Controls.Add(Me.Label12)
        Me.tabRules.Controls.Add(Me.Label11)
        Me.tabRules.Controls.Add(Me.Label10)
        Me.tabRules.Location = New System.Drawing.Point(4, 25)
        Me.tabRules.Name = "tabRules"
        Me.tabRules.Size = New System.Drawing.Size(715, 558)
        Me.tabRules.TabIndex = 2
        Me.tabRules.Text = "Congé Rules"
        Me.tabRules.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(44, 505)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(345, 39)
        Me.Label35.TabIndex = 21
        Me.Label35.Text = "This rules may, at any time, and at our sole discretion, be modified or deleted, " & _
    "with or without notice." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(15, 413)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(19, 23)
        Me.Label34.TabIndex = 20
        Me.Label34.Text = "I"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(44, 419)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(658, 17)
        Me.Label33.TabIndex = 19
        Me.Label33.Text = "6. Any congé that has no workdays within its limits is given a low priority statu" & _
    "s."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Location = New System.Drawing.Point(413, 450)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(286, 89)
        Me.Panel1.TabIndex = 18
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(33, 61)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(163, 16)
        Me.Label32.TabIndex = 23
        Me.Label32.Text = "This is only an information."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(3, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(19, 23)
        Me.Label31.TabIndex = 22
        Me.Label31.Text = "I"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(33, 38)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(246, 16)
        Me.Label30.TabIndex = 21
        Me.Label30.Text = "This rule is NOT checked by the program."
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(33, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(213, 16)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "This rule is checked by the program"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(3, 31)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(24, 23)
        Me.Label28.TabIndex = 19
        Me.Label28.Text = "U"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(3, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(23, 23)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "C"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(13, 450)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(23, 23)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "C"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(13, 374)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 23)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "U"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(15, 297)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 23)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "U"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(15, 241)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 23)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "U"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(15, 177)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 23)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "U"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(15, 79)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(23, 23)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "C"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(14, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(23, 23)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "C"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(82, 132)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(625, 34)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Example: on the 08.03.2019, the earliest new conge start is 01.05.2019, whereas o" & _
    "n the 21st, the earliest possible conge start is 01.06.2019." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(46, 79)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(661, 53)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(45, 297)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(654, 68)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = resources.GetString("Label17.Text")
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(44, 450)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(261, 41)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "7. Congé parental has to be entered as Special Occurrence, NOT as congé."
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(42, 374)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(658, 35)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "5. In order to profit from any priority given by the law or intern rules concerni" & _
    "ng congé conflicts, the congé has to be entered at least 6 months before the sta" & _
    "rt date of the congé." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(404, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(291, 16)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Code administratif, Congés, Chapitre 2, Article 11" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(44, 241)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(651, 23)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "3. The yearly congé of an agent has to have at least one period going over 2 week" & _
    "s, without any interruption. "
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(45, 177)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(661, 52)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = resources.GetString("Label12.Text")
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(45, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(665, 17)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "1.1 Congé can NOT be inserted when the first day of this congé is further away th" & _
    "an 365 days of the present day."
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(703, 42)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Congé Rules"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSearch
        '
        Me.tabSearch.Controls.Add(Me.pnlSelect)
        Me.tabSearch.Controls.Add(Me.lblEntries)
        Me.tabSearch.Controls.Add(Me.pnlMasterAction)
        Me.tabSearch.Controls.Add(Me.btnOK)
        Me.tabSearch.Controls.Add(Me.Label4)
        Me.tabSearch.Controls.Add(Me.rtbQueryResults)
        Me.tabSearch.Location = New System.Drawing.Point(4, 25)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSearch.Size = New System.Drawing.Size(715, 558)
        Me.tabSearch.TabIndex = 0
        Me.tabSearch.Text = "Search && more"
        Me.tabSearch.UseVisualStyleBackColor = True
        '
        'tabPrint
        '
        Me.tabPrint.Controls.Add(Me.pnlStartMonth)
        Me.tabPrint.Controls.Add(Me.pnlPrintOptions)
        Me.tabPrint.Controls.Add(Me.btnPrint)
        Me.tabPrint.Location = New System.Drawing.Point(4, 25)
        Me.tabPrint.Name = "tabPrint"
        Me.tabPrint.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPrint.Size = New System.Drawing.Size(715, 558)
        Me.tabPrint.TabIndex = 1
        Me.tabPrint.Text = "Print"
        Me.tabPrint.UseVisualStyleBackColor = True
        '
        'pnlStartMonth
        '
        Me.pnlStartMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlStartMonth.Controls.Add(Me.Label9)
        Me.pnlStartMonth.Controls.Add(Me.tbFirstMonth)
        Me.pnlStartMonth.Controls.Add(Me.Label8)
        Me.pnlStartMonth.Location = New System.Drawing.Point(341, 15)
        Me.pnlStartMonth.Name = "pnlStartMonth"
        Me.pnlStartMonth.Size = New System.Drawing.Size(119, 84)
        Me.pnlStartMonth.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 16)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Format: MM.yyyy"
        '
        'tbFirstMonth
        '
        Me.tbFirstMonth.Location = New System.Drawing.Point(23, 25)
        Me.tbFirstMonth.Name = "tbFirstMonth"
        Me.tbFirstMonth.Size = New System.Drawing.Size(73, 23)
        Me.tbFirstMonth.TabIndex = 2
        Me.tbFirstMonth.Text = "12.2018"
        Me.tbFirstMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 3)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "First Month"
        '
        'pnlPrintOptions
        '
        Me.pnlPrintOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlPrintOptions.Controls.Add(Me.rad3)
        Me.pnlPrintOptions.Controls.Add(Me.rad1)
        Me.pnlPrintOptions.Controls.Add(Me.Label7)
        Me.pnlPrintOptions.Location = New System.Drawing.Point(155, 15)
        Me.pnlPrintOptions.Name = "pnlPrintOptions"
        Me.pnlPrintOptions.Size = New System.Drawing.Size(180, 84)
        Me.pnlPrintOptions.TabIndex = 1
        '
        'rad3
        '
        Me.rad3.AutoSize = True
        Me.rad3.Location = New System.Drawing.Point(10, 51)
        Me.rad3.Name = "rad3"
        Me.rad3.Size = New System.Drawing.Size(156, 20)
        Me.rad3.TabIndex = 2
        Me.rad3.Text = "Landscape, 3 per page"
        Me.rad3.UseVisualStyleBackColor = True
        '
        'rad1
        '
        Me.rad1.AutoSize = True
        Me.rad1.Checked = True
        Me.rad1.Location = New System.Drawing.Point(10, 25)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(152, 20)
        Me.rad1.TabIndex = 1
        Me.rad1.TabStop = True
        Me.rad1.Text = "Portrait, one per page"
        Me.rad1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 3)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "ShiftPlans per Page"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(155, 105)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(305, 50)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'frmCongeWishTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 606)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCongeWishTools"
        Me.Text = "Congé Manager Tools"
        Me.pnlMasterAction.ResumeLayout(False)
        Me.pnlMasterAction.PerformLayout()
        Me.pnlSelect.ResumeLayout(False)
        Me.pnlSelect.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabRules.ResumeLayout(False)
        Me.tabRules.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabSearch.ResumeLayout(False)
        Me.tabSearch.PerformLayout()
        Me.tabPrint.ResumeLayout(False)
        Me.pnlStartMonth.ResumeLayout(False)
        Me.pnlStartMonth.PerformLayout()
        Me.pnlPrintOptions.ResumeLayout(False)
        Me.pnlPrintOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMasterAction As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlSelect As System.Windows.Forms.Panel
    Friend WithEvents chkWishes As System.Windows.Forms.CheckBox
    Friend WithEvents chkConge As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbCongeToolsAgents As System.Windows.Forms.ComboBox
    Friend WithEvents cbPeriod As System.Windows.Forms.CheckBox
    Friend WithEvents cbUser As System.Windows.Forms.CheckBox
    Friend WithEvents tbPeriodEnd As System.Windows.Forms.TextBox
    Friend WithEvents tbPeriodStart As System.Windows.Forms.TextBox
    Friend WithEvents rtbQueryResults As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents radShow As System.Windows.Forms.RadioButton
    Friend WithEvents radBackup As System.Windows.Forms.RadioButton
    Friend WithEvents radKill As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbLenEnd As System.Windows.Forms.TextBox
    Friend WithEvents tbLenStart As System.Windows.Forms.TextBox
    Friend WithEvents cbLenght As System.Windows.Forms.CheckBox
    Friend WithEvents lblEntries As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabSearch As System.Windows.Forms.TabPage
    Friend WithEvents tabPrint As System.Windows.Forms.TabPage
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents pnlPrintOptions As System.Windows.Forms.Panel
    Friend WithEvents rad3 As System.Windows.Forms.RadioButton
    Friend WithEvents rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlStartMonth As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbFirstMonth As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tabRules As System.Windows.Forms.TabPage
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
End Class
