<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExcelImport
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlWarning = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbFileName = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnLoadExcelFIle = New System.Windows.Forms.Button()
        Me.lbSheets = New System.Windows.Forms.ListBox()
        Me.gbWorkSheets = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblAgents = New System.Windows.Forms.Label()
        Me.tbAgentEndCol = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnNameTest = New System.Windows.Forms.Button()
        Me.tbAgentStartCol = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbAgentRow = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnDateTest = New System.Windows.Forms.Button()
        Me.lbDates = New System.Windows.Forms.ListBox()
        Me.tbDateRow = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbDateCol = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblDateWarning = New System.Windows.Forms.Label()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.cbReadOldSoldes = New System.Windows.Forms.CheckBox()
        Me.gbImportSoldes = New System.Windows.Forms.GroupBox()
        Me.cbCongeThis = New System.Windows.Forms.CheckBox()
        Me.cbCongeLast = New System.Windows.Forms.CheckBox()
        Me.cbancienSolde = New System.Windows.Forms.CheckBox()
        Me.lbl_test_conge_this = New System.Windows.Forms.Label()
        Me.lbl_test_conge_last = New System.Windows.Forms.Label()
        Me.lbl_test_anciensolde = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnTestSoldes = New System.Windows.Forms.Button()
        Me.tbCongeThis = New System.Windows.Forms.TextBox()
        Me.tbCongeLast = New System.Windows.Forms.TextBox()
        Me.tbancienSolde = New System.Windows.Forms.TextBox()
        Me.btnExcelImport = New System.Windows.Forms.Button()
        Me.tabExcelImport = New System.Windows.Forms.TabControl()
        Me.tabImport = New System.Windows.Forms.TabPage()
        Me.TabImportLog = New System.Windows.Forms.TabPage()
        Me.tbExcelImportLog = New System.Windows.Forms.TextBox()
        Me.pnlWarning.SuspendLayout()
        Me.gbWorkSheets.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbImportSoldes.SuspendLayout()
        Me.tabExcelImport.SuspendLayout()
        Me.tabImport.SuspendLayout()
        Me.TabImportLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(696, 47)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Warning: Importing a shift plan from Excel deletes the complete shifts from the c" & _
    "urrently displayed shift plan"
        '
        'pnlWarning
        '
        Me.pnlWarning.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlWarning.Controls.Add(Me.Label1)
        Me.pnlWarning.Location = New System.Drawing.Point(12, 12)
        Me.pnlWarning.Name = "pnlWarning"
        Me.pnlWarning.Size = New System.Drawing.Size(706, 55)
        Me.pnlWarning.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Excel file:"
        '
        'tbFileName
        '
        Me.tbFileName.Location = New System.Drawing.Point(82, 76)
        Me.tbFileName.Name = "tbFileName"
        Me.tbFileName.Size = New System.Drawing.Size(510, 23)
        Me.tbFileName.TabIndex = 3
        Me.tbFileName.Text = "D:\My Stuff\VB.net\Shift Plan\Shift Plan\bin\Debug\Plan 2019.xlsx"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(598, 73)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(120, 28)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnLoadExcelFIle
        '
        Me.btnLoadExcelFIle.Location = New System.Drawing.Point(12, 105)
        Me.btnLoadExcelFIle.Name = "btnLoadExcelFIle"
        Me.btnLoadExcelFIle.Size = New System.Drawing.Size(124, 29)
        Me.btnLoadExcelFIle.TabIndex = 5
        Me.btnLoadExcelFIle.Text = "Load Excel file"
        Me.btnLoadExcelFIle.UseVisualStyleBackColor = True
        '
        'lbSheets
        '
        Me.lbSheets.FormattingEnabled = True
        Me.lbSheets.ItemHeight = 16
        Me.lbSheets.Location = New System.Drawing.Point(6, 22)
        Me.lbSheets.Name = "lbSheets"
        Me.lbSheets.Size = New System.Drawing.Size(136, 404)
        Me.lbSheets.TabIndex = 7
        '
        'gbWorkSheets
        '
        Me.gbWorkSheets.Controls.Add(Me.lbSheets)
        Me.gbWorkSheets.Location = New System.Drawing.Point(6, 6)
        Me.gbWorkSheets.Name = "gbWorkSheets"
        Me.gbWorkSheets.Size = New System.Drawing.Size(155, 447)
        Me.gbWorkSheets.TabIndex = 8
        Me.gbWorkSheets.TabStop = False
        Me.gbWorkSheets.Text = "Worksheets"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblAgents)
        Me.GroupBox1.Controls.Add(Me.tbAgentEndCol)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnNameTest)
        Me.GroupBox1.Controls.Add(Me.tbAgentStartCol)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbAgentRow)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(167, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(513, 101)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agent Name reading"
        '
        'lblAgents
        '
        Me.lblAgents.AutoSize = True
        Me.lblAgents.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgents.Location = New System.Drawing.Point(6, 76)
        Me.lblAgents.Name = "lblAgents"
        Me.lblAgents.Size = New System.Drawing.Size(45, 13)
        Me.lblAgents.TabIndex = 7
        Me.lblAgents.Text = "Agents:"
        '
        'tbAgentEndCol
        '
        Me.tbAgentEndCol.Location = New System.Drawing.Point(205, 47)
        Me.tbAgentEndCol.Name = "tbAgentEndCol"
        Me.tbAgentEndCol.Size = New System.Drawing.Size(53, 23)
        Me.tbAgentEndCol.TabIndex = 6
        Me.tbAgentEndCol.Text = "26"
        Me.tbAgentEndCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(119, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "last column:"
        '
        'btnNameTest
        '
        Me.btnNameTest.Location = New System.Drawing.Point(273, 21)
        Me.btnNameTest.Name = "btnNameTest"
        Me.btnNameTest.Size = New System.Drawing.Size(221, 24)
        Me.btnNameTest.TabIndex = 4
        Me.btnNameTest.Text = "Test read agent names"
        Me.btnNameTest.UseVisualStyleBackColor = True
        '
        'tbAgentStartCol
        '
        Me.tbAgentStartCol.Location = New System.Drawing.Point(205, 20)
        Me.tbAgentStartCol.Name = "tbAgentStartCol"
        Me.tbAgentStartCol.Size = New System.Drawing.Size(53, 23)
        Me.tbAgentStartCol.TabIndex = 3
        Me.tbAgentStartCol.Text = "3"
        Me.tbAgentStartCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(119, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "first column:"
        '
        'tbAgentRow
        '
        Me.tbAgentRow.Location = New System.Drawing.Point(60, 22)
        Me.tbAgentRow.Name = "tbAgentRow"
        Me.tbAgentRow.Size = New System.Drawing.Size(53, 23)
        Me.tbAgentRow.TabIndex = 1
        Me.tbAgentRow.Text = "1"
        Me.tbAgentRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "row:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btnDateTest)
        Me.GroupBox2.Controls.Add(Me.lbDates)
        Me.GroupBox2.Controls.Add(Me.tbDateRow)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.tbDateCol)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblDateWarning)
        Me.GroupBox2.Location = New System.Drawing.Point(167, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(513, 187)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Date reading"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Dates found:"
        '
        'btnDateTest
        '
        Me.btnDateTest.Location = New System.Drawing.Point(273, 19)
        Me.btnDateTest.Name = "btnDateTest"
        Me.btnDateTest.Size = New System.Drawing.Size(221, 24)
        Me.btnDateTest.TabIndex = 11
        Me.btnDateTest.Text = "Test read dates"
        Me.btnDateTest.UseVisualStyleBackColor = True
        '
        'lbDates
        '
        Me.lbDates.FormattingEnabled = True
        Me.lbDates.ItemHeight = 16
        Me.lbDates.Location = New System.Drawing.Point(12, 76)
        Me.lbDates.Name = "lbDates"
        Me.lbDates.Size = New System.Drawing.Size(139, 100)
        Me.lbDates.TabIndex = 11
        '
        'tbDateRow
        '
        Me.tbDateRow.Location = New System.Drawing.Point(205, 20)
        Me.tbDateRow.Name = "tbDateRow"
        Me.tbDateRow.Size = New System.Drawing.Size(53, 23)
        Me.tbDateRow.TabIndex = 10
        Me.tbDateRow.Text = "2"
        Me.tbDateRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(138, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "first row:"
        '
        'tbDateCol
        '
        Me.tbDateCol.Location = New System.Drawing.Point(79, 22)
        Me.tbDateCol.Name = "tbDateCol"
        Me.tbDateCol.Size = New System.Drawing.Size(53, 23)
        Me.tbDateCol.TabIndex = 8
        Me.tbDateCol.Text = "1"
        Me.tbDateCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "column:"
        '
        'lblDateWarning
        '
        Me.lblDateWarning.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateWarning.ForeColor = System.Drawing.Color.Red
        Me.lblDateWarning.Location = New System.Drawing.Point(167, 60)
        Me.lblDateWarning.Name = "lblDateWarning"
        Me.lblDateWarning.Size = New System.Drawing.Size(327, 116)
        Me.lblDateWarning.TabIndex = 19
        Me.lblDateWarning.Text = "One or more dates from this worksheet are out of the bound of the shiptplan to im" & _
    "port into." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "--> Importing is possible, but not recommended"
        Me.lblDateWarning.Visible = False
        '
        'pbProgress
        '
        Me.pbProgress.Location = New System.Drawing.Point(356, 459)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(324, 36)
        Me.pbProgress.TabIndex = 16
        '
        'cbReadOldSoldes
        '
        Me.cbReadOldSoldes.AutoSize = True
        Me.cbReadOldSoldes.Location = New System.Drawing.Point(179, 306)
        Me.cbReadOldSoldes.Name = "cbReadOldSoldes"
        Me.cbReadOldSoldes.Size = New System.Drawing.Size(137, 20)
        Me.cbReadOldSoldes.TabIndex = 13
        Me.cbReadOldSoldes.Text = "Read ancien soldes"
        Me.cbReadOldSoldes.UseVisualStyleBackColor = True
        '
        'gbImportSoldes
        '
        Me.gbImportSoldes.Controls.Add(Me.cbCongeThis)
        Me.gbImportSoldes.Controls.Add(Me.cbCongeLast)
        Me.gbImportSoldes.Controls.Add(Me.cbancienSolde)
        Me.gbImportSoldes.Controls.Add(Me.lbl_test_conge_this)
        Me.gbImportSoldes.Controls.Add(Me.lbl_test_conge_last)
        Me.gbImportSoldes.Controls.Add(Me.lbl_test_anciensolde)
        Me.gbImportSoldes.Controls.Add(Me.Label14)
        Me.gbImportSoldes.Controls.Add(Me.Label13)
        Me.gbImportSoldes.Controls.Add(Me.Label12)
        Me.gbImportSoldes.Controls.Add(Me.btnTestSoldes)
        Me.gbImportSoldes.Controls.Add(Me.tbCongeThis)
        Me.gbImportSoldes.Controls.Add(Me.tbCongeLast)
        Me.gbImportSoldes.Controls.Add(Me.tbancienSolde)
        Me.gbImportSoldes.Enabled = False
        Me.gbImportSoldes.Location = New System.Drawing.Point(167, 332)
        Me.gbImportSoldes.Name = "gbImportSoldes"
        Me.gbImportSoldes.Size = New System.Drawing.Size(513, 121)
        Me.gbImportSoldes.TabIndex = 15
        Me.gbImportSoldes.TabStop = False
        Me.gbImportSoldes.Text = "ancien soldes"
        '
        'cbCongeThis
        '
        Me.cbCongeThis.AutoSize = True
        Me.cbCongeThis.Checked = True
        Me.cbCongeThis.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCongeThis.Location = New System.Drawing.Point(6, 82)
        Me.cbCongeThis.Name = "cbCongeThis"
        Me.cbCongeThis.Size = New System.Drawing.Size(147, 20)
        Me.cbCongeThis.TabIndex = 29
        Me.cbCongeThis.Text = "Conge this year row:"
        Me.cbCongeThis.UseVisualStyleBackColor = True
        '
        'cbCongeLast
        '
        Me.cbCongeLast.AutoSize = True
        Me.cbCongeLast.Checked = True
        Me.cbCongeLast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCongeLast.Location = New System.Drawing.Point(6, 53)
        Me.cbCongeLast.Name = "cbCongeLast"
        Me.cbCongeLast.Size = New System.Drawing.Size(147, 20)
        Me.cbCongeLast.TabIndex = 28
        Me.cbCongeLast.Text = "Conge last year row:"
        Me.cbCongeLast.UseVisualStyleBackColor = True
        '
        'cbancienSolde
        '
        Me.cbancienSolde.AutoSize = True
        Me.cbancienSolde.Checked = True
        Me.cbancienSolde.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbancienSolde.Location = New System.Drawing.Point(6, 22)
        Me.cbancienSolde.Name = "cbancienSolde"
        Me.cbancienSolde.Size = New System.Drawing.Size(130, 20)
        Me.cbancienSolde.TabIndex = 27
        Me.cbancienSolde.Text = "Anicen solde row:"
        Me.cbancienSolde.UseVisualStyleBackColor = True
        '
        'lbl_test_conge_this
        '
        Me.lbl_test_conge_this.Location = New System.Drawing.Point(344, 83)
        Me.lbl_test_conge_this.Name = "lbl_test_conge_this"
        Me.lbl_test_conge_this.Size = New System.Drawing.Size(150, 19)
        Me.lbl_test_conge_this.TabIndex = 26
        Me.lbl_test_conge_this.Text = "-"
        '
        'lbl_test_conge_last
        '
        Me.lbl_test_conge_last.Location = New System.Drawing.Point(344, 55)
        Me.lbl_test_conge_last.Name = "lbl_test_conge_last"
        Me.lbl_test_conge_last.Size = New System.Drawing.Size(150, 19)
        Me.lbl_test_conge_last.TabIndex = 25
        Me.lbl_test_conge_last.Text = "-"
        '
        'lbl_test_anciensolde
        '
        Me.lbl_test_anciensolde.Location = New System.Drawing.Point(344, 24)
        Me.lbl_test_anciensolde.Name = "lbl_test_anciensolde"
        Me.lbl_test_anciensolde.Size = New System.Drawing.Size(150, 19)
        Me.lbl_test_anciensolde.TabIndex = 24
        Me.lbl_test_anciensolde.Text = "-"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(297, 83)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 19)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Data:"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(297, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 19)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Data:"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(297, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 19)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Data:"
        '
        'btnTestSoldes
        '
        Me.btnTestSoldes.Location = New System.Drawing.Point(214, 20)
        Me.btnTestSoldes.Name = "btnTestSoldes"
        Me.btnTestSoldes.Size = New System.Drawing.Size(77, 85)
        Me.btnTestSoldes.TabIndex = 20
        Me.btnTestSoldes.Text = "Test data"
        Me.btnTestSoldes.UseVisualStyleBackColor = True
        '
        'tbCongeThis
        '
        Me.tbCongeThis.Location = New System.Drawing.Point(157, 80)
        Me.tbCongeThis.MaxLength = 3
        Me.tbCongeThis.Name = "tbCongeThis"
        Me.tbCongeThis.Size = New System.Drawing.Size(42, 23)
        Me.tbCongeThis.TabIndex = 17
        Me.tbCongeThis.Text = "43"
        Me.tbCongeThis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCongeLast
        '
        Me.tbCongeLast.Location = New System.Drawing.Point(157, 51)
        Me.tbCongeLast.MaxLength = 3
        Me.tbCongeLast.Name = "tbCongeLast"
        Me.tbCongeLast.Size = New System.Drawing.Size(42, 23)
        Me.tbCongeLast.TabIndex = 16
        Me.tbCongeLast.Text = "42"
        Me.tbCongeLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbancienSolde
        '
        Me.tbancienSolde.Location = New System.Drawing.Point(157, 20)
        Me.tbancienSolde.MaxLength = 3
        Me.tbancienSolde.Name = "tbancienSolde"
        Me.tbancienSolde.Size = New System.Drawing.Size(42, 23)
        Me.tbancienSolde.TabIndex = 15
        Me.tbancienSolde.Text = "38"
        Me.tbancienSolde.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnExcelImport
        '
        Me.btnExcelImport.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcelImport.Location = New System.Drawing.Point(12, 459)
        Me.btnExcelImport.Name = "btnExcelImport"
        Me.btnExcelImport.Size = New System.Drawing.Size(338, 36)
        Me.btnExcelImport.TabIndex = 11
        Me.btnExcelImport.Text = "Do Excel import"
        Me.btnExcelImport.UseVisualStyleBackColor = True
        '
        'tabExcelImport
        '
        Me.tabExcelImport.Controls.Add(Me.tabImport)
        Me.tabExcelImport.Controls.Add(Me.TabImportLog)
        Me.tabExcelImport.Location = New System.Drawing.Point(12, 140)
        Me.tabExcelImport.Name = "tabExcelImport"
        Me.tabExcelImport.SelectedIndex = 0
        Me.tabExcelImport.Size = New System.Drawing.Size(706, 533)
        Me.tabExcelImport.TabIndex = 13
        Me.tabExcelImport.Visible = False
        '
        'tabImport
        '
        Me.tabImport.Controls.Add(Me.pbProgress)
        Me.tabImport.Controls.Add(Me.gbWorkSheets)
        Me.tabImport.Controls.Add(Me.cbReadOldSoldes)
        Me.tabImport.Controls.Add(Me.GroupBox1)
        Me.tabImport.Controls.Add(Me.gbImportSoldes)
        Me.tabImport.Controls.Add(Me.GroupBox2)
        Me.tabImport.Controls.Add(Me.btnExcelImport)
        Me.tabImport.Location = New System.Drawing.Point(4, 25)
        Me.tabImport.Name = "tabImport"
        Me.tabImport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImport.Size = New System.Drawing.Size(698, 504)
        Me.tabImport.TabIndex = 0
        Me.tabImport.Text = "Import Values"
        Me.tabImport.UseVisualStyleBackColor = True
        '
        'TabImportLog
        '
        Me.TabImportLog.Controls.Add(Me.tbExcelImportLog)
        Me.TabImportLog.Location = New System.Drawing.Point(4, 25)
        Me.TabImportLog.Name = "TabImportLog"
        Me.TabImportLog.Padding = New System.Windows.Forms.Padding(3)
        Me.TabImportLog.Size = New System.Drawing.Size(698, 504)
        Me.TabImportLog.TabIndex = 1
        Me.TabImportLog.Text = "Import Log"
        Me.TabImportLog.UseVisualStyleBackColor = True
        '
        'tbExcelImportLog
        '
        Me.tbExcelImportLog.Location = New System.Drawing.Point(6, 6)
        Me.tbExcelImportLog.Multiline = True
        Me.tbExcelImportLog.Name = "tbExcelImportLog"
        Me.tbExcelImportLog.ReadOnly = True
        Me.tbExcelImportLog.Size = New System.Drawing.Size(686, 492)
        Me.tbExcelImportLog.TabIndex = 0
        '
        'frmExcelImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 686)
        Me.Controls.Add(Me.tabExcelImport)
        Me.Controls.Add(Me.btnLoadExcelFIle)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.tbFileName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlWarning)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmExcelImport"
        Me.Text = "frmExcelImport"
        Me.pnlWarning.ResumeLayout(False)
        Me.gbWorkSheets.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbImportSoldes.ResumeLayout(False)
        Me.gbImportSoldes.PerformLayout()
        Me.tabExcelImport.ResumeLayout(False)
        Me.tabImport.ResumeLayout(False)
        Me.tabImport.PerformLayout()
        Me.TabImportLog.ResumeLayout(False)
        Me.TabImportLog.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlWarning As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnLoadExcelFIle As System.Windows.Forms.Button
    Friend WithEvents lbSheets As System.Windows.Forms.ListBox
    Friend WithEvents gbWorkSheets As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNameTest As System.Windows.Forms.Button
    Friend WithEvents tbAgentStartCol As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbAgentRow As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbAgentEndCol As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblAgents As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDateTest As System.Windows.Forms.Button
    Friend WithEvents tbDateRow As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbDateCol As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbDates As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnExcelImport As System.Windows.Forms.Button
    Friend WithEvents cbReadOldSoldes As System.Windows.Forms.CheckBox
    Friend WithEvents gbImportSoldes As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_test_conge_this As System.Windows.Forms.Label
    Friend WithEvents lbl_test_conge_last As System.Windows.Forms.Label
    Friend WithEvents lbl_test_anciensolde As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnTestSoldes As System.Windows.Forms.Button
    Friend WithEvents lblDateWarning As System.Windows.Forms.Label
    Friend WithEvents tbCongeThis As System.Windows.Forms.TextBox
    Friend WithEvents tbCongeLast As System.Windows.Forms.TextBox
    Friend WithEvents tbancienSolde As System.Windows.Forms.TextBox
    Friend WithEvents cbCongeThis As System.Windows.Forms.CheckBox
    Friend WithEvents cbCongeLast As System.Windows.Forms.CheckBox
    Friend WithEvents cbancienSolde As System.Windows.Forms.CheckBox
    Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents tabExcelImport As System.Windows.Forms.TabControl
    Friend WithEvents tabImport As System.Windows.Forms.TabPage
    Friend WithEvents TabImportLog As System.Windows.Forms.TabPage
    Friend WithEvents tbExcelImportLog As System.Windows.Forms.TextBox
End Class
