<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtraSoldes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtraSoldes))
        Me.tlpExtraSoldesMain = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvExtraSoldes = New System.Windows.Forms.DataGridView()
        Me.tlpExtraSoldexTop = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExcelExport = New System.Windows.Forms.Button()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.cbExtraSoldeFilterDecision = New System.Windows.Forms.ComboBox()
        Me.btnFilterExtend = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbFilter = New System.Windows.Forms.TextBox()
        Me.btnFilterOK = New System.Windows.Forms.Button()
        Me.btnExtraSoldeFilterNoAgent = New System.Windows.Forms.Button()
        Me.btnFilterHelp = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbExtraSoldeFilterAgent = New System.Windows.Forms.ComboBox()
        Me.btnSaveAll = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tlpLegend = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLegendTitle = New System.Windows.Forms.Label()
        Me.lblDeclined = New System.Windows.Forms.Label()
        Me.lblAccepted = New System.Windows.Forms.Label()
        Me.lblPending = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlExtraSoldeBottomLeft = New System.Windows.Forms.Panel()
        Me.btnHelp_esPrimes = New System.Windows.Forms.Button()
        Me.datExtraSolde = New System.Windows.Forms.DateTimePicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tb1TSA = New System.Windows.Forms.TextBox()
        Me.tb1TNU = New System.Windows.Forms.TextBox()
        Me.tb1TFE = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tb1TDI = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbExtraSoldeShowInProject = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnExtraSoldeDelete = New System.Windows.Forms.Button()
        Me.btnExtraSoldeClear = New System.Windows.Forms.Button()
        Me.btnExtraSoldeAdd = New System.Windows.Forms.Button()
        Me.btnExtraSoldeChange = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbExtraSoldeAgentComment = New System.Windows.Forms.TextBox()
        Me.lblExtrsSoldeUnit = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbExtraSoldeAmount = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbExtraSoldeType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbExtraSoldeAgent = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlExtraSoldeHod = New System.Windows.Forms.Panel()
        Me.lblExtrsSoldeHodUnit = New System.Windows.Forms.Label()
        Me.tbExtraSoldeHodAmount = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnExtraSoldeUpdate = New System.Windows.Forms.Button()
        Me.tbExtraSoldeHoDComment = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbExtraSoldeDecision = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.sstExtraSoldes = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLogin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLoggedUsers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlpExtraSoldesMain.SuspendLayout()
        CType(Me.dgvExtraSoldes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpExtraSoldexTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.tlpLegend.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlExtraSoldeBottomLeft.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlExtraSoldeHod.SuspendLayout()
        Me.sstExtraSoldes.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpExtraSoldesMain
        '
        Me.tlpExtraSoldesMain.ColumnCount = 1
        Me.tlpExtraSoldesMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpExtraSoldesMain.Controls.Add(Me.dgvExtraSoldes, 0, 1)
        Me.tlpExtraSoldesMain.Controls.Add(Me.tlpExtraSoldexTop, 0, 0)
        Me.tlpExtraSoldesMain.Controls.Add(Me.TableLayoutPanel1, 0, 2)
        Me.tlpExtraSoldesMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpExtraSoldesMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpExtraSoldesMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tlpExtraSoldesMain.Name = "tlpExtraSoldesMain"
        Me.tlpExtraSoldesMain.RowCount = 3
        Me.tlpExtraSoldesMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 132.0!))
        Me.tlpExtraSoldesMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpExtraSoldesMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpExtraSoldesMain.Size = New System.Drawing.Size(1384, 663)
        Me.tlpExtraSoldesMain.TabIndex = 0
        '
        'dgvExtraSoldes
        '
        Me.dgvExtraSoldes.AllowUserToAddRows = False
        Me.dgvExtraSoldes.AllowUserToDeleteRows = False
        Me.dgvExtraSoldes.AllowUserToResizeColumns = False
        Me.dgvExtraSoldes.AllowUserToResizeRows = False
        Me.dgvExtraSoldes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExtraSoldes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvExtraSoldes.Location = New System.Drawing.Point(3, 135)
        Me.dgvExtraSoldes.MultiSelect = False
        Me.dgvExtraSoldes.Name = "dgvExtraSoldes"
        Me.dgvExtraSoldes.RowHeadersVisible = False
        Me.dgvExtraSoldes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExtraSoldes.Size = New System.Drawing.Size(1378, 325)
        Me.dgvExtraSoldes.TabIndex = 1
        '
        'tlpExtraSoldexTop
        '
        Me.tlpExtraSoldexTop.ColumnCount = 2
        Me.tlpExtraSoldexTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpExtraSoldexTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 142.0!))
        Me.tlpExtraSoldexTop.Controls.Add(Me.Panel1, 0, 0)
        Me.tlpExtraSoldexTop.Controls.Add(Me.tlpLegend, 1, 0)
        Me.tlpExtraSoldexTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpExtraSoldexTop.Location = New System.Drawing.Point(3, 3)
        Me.tlpExtraSoldexTop.Name = "tlpExtraSoldexTop"
        Me.tlpExtraSoldexTop.RowCount = 1
        Me.tlpExtraSoldexTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpExtraSoldexTop.Size = New System.Drawing.Size(1378, 126)
        Me.tlpExtraSoldexTop.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExcelExport)
        Me.Panel1.Controls.Add(Me.pnlFilter)
        Me.Panel1.Controls.Add(Me.btnSaveAll)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(1230, 120)
        Me.Panel1.TabIndex = 0
        '
        'btnExcelExport
        '
        Me.btnExcelExport.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcelExport.Image = CType(resources.GetObject("btnExcelExport.Image"), System.Drawing.Image)
        Me.btnExcelExport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExcelExport.Location = New System.Drawing.Point(942, 26)
        Me.btnExcelExport.Name = "btnExcelExport"
        Me.btnExcelExport.Size = New System.Drawing.Size(82, 79)
        Me.btnExcelExport.TabIndex = 10
        Me.btnExcelExport.Text = "export"
        Me.btnExcelExport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExcelExport.UseVisualStyleBackColor = True
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlFilter.Controls.Add(Me.cbExtraSoldeFilterDecision)
        Me.pnlFilter.Controls.Add(Me.btnFilterExtend)
        Me.pnlFilter.Controls.Add(Me.Label14)
        Me.pnlFilter.Controls.Add(Me.Label13)
        Me.pnlFilter.Controls.Add(Me.tbFilter)
        Me.pnlFilter.Controls.Add(Me.btnFilterOK)
        Me.pnlFilter.Controls.Add(Me.btnExtraSoldeFilterNoAgent)
        Me.pnlFilter.Controls.Add(Me.btnFilterHelp)
        Me.pnlFilter.Controls.Add(Me.Label1)
        Me.pnlFilter.Controls.Add(Me.cbExtraSoldeFilterAgent)
        Me.pnlFilter.Location = New System.Drawing.Point(10, 26)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(704, 79)
        Me.pnlFilter.TabIndex = 9
        '
        'cbExtraSoldeFilterDecision
        '
        Me.cbExtraSoldeFilterDecision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExtraSoldeFilterDecision.FormattingEnabled = True
        Me.cbExtraSoldeFilterDecision.Location = New System.Drawing.Point(491, 12)
        Me.cbExtraSoldeFilterDecision.Name = "cbExtraSoldeFilterDecision"
        Me.cbExtraSoldeFilterDecision.Size = New System.Drawing.Size(198, 24)
        Me.cbExtraSoldeFilterDecision.TabIndex = 12
        '
        'btnFilterExtend
        '
        Me.btnFilterExtend.Location = New System.Drawing.Point(10, 41)
        Me.btnFilterExtend.Name = "btnFilterExtend"
        Me.btnFilterExtend.Size = New System.Drawing.Size(79, 27)
        Me.btnFilterExtend.TabIndex = 11
        Me.btnFilterExtend.Text = "show -->"
        Me.btnFilterExtend.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(103, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 16)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "agent filter"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(110, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 16)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "date filter"
        '
        'tbFilter
        '
        Me.tbFilter.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbFilter.Location = New System.Drawing.Point(179, 9)
        Me.tbFilter.MaxLength = 23
        Me.tbFilter.Name = "tbFilter"
        Me.tbFilter.Size = New System.Drawing.Size(196, 27)
        Me.tbFilter.TabIndex = 4
        '
        'btnFilterOK
        '
        Me.btnFilterOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilterOK.Location = New System.Drawing.Point(490, 42)
        Me.btnFilterOK.Name = "btnFilterOK"
        Me.btnFilterOK.Size = New System.Drawing.Size(200, 27)
        Me.btnFilterOK.TabIndex = 6
        Me.btnFilterOK.Text = "apply filter(s)"
        Me.btnFilterOK.UseVisualStyleBackColor = True
        '
        'btnExtraSoldeFilterNoAgent
        '
        Me.btnExtraSoldeFilterNoAgent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExtraSoldeFilterNoAgent.Location = New System.Drawing.Point(381, 42)
        Me.btnExtraSoldeFilterNoAgent.Name = "btnExtraSoldeFilterNoAgent"
        Me.btnExtraSoldeFilterNoAgent.Size = New System.Drawing.Size(100, 27)
        Me.btnExtraSoldeFilterNoAgent.TabIndex = 8
        Me.btnExtraSoldeFilterNoAgent.Text = "no agent filter"
        Me.btnExtraSoldeFilterNoAgent.UseVisualStyleBackColor = True
        '
        'btnFilterHelp
        '
        Me.btnFilterHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilterHelp.Location = New System.Drawing.Point(381, 9)
        Me.btnFilterHelp.Name = "btnFilterHelp"
        Me.btnFilterHelp.Size = New System.Drawing.Size(100, 27)
        Me.btnFilterHelp.TabIndex = 5
        Me.btnFilterHelp.Text = "date filter help"
        Me.btnFilterHelp.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 19)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Filter:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbExtraSoldeFilterAgent
        '
        Me.cbExtraSoldeFilterAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExtraSoldeFilterAgent.Enabled = False
        Me.cbExtraSoldeFilterAgent.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExtraSoldeFilterAgent.FormattingEnabled = True
        Me.cbExtraSoldeFilterAgent.Location = New System.Drawing.Point(179, 42)
        Me.cbExtraSoldeFilterAgent.Name = "cbExtraSoldeFilterAgent"
        Me.cbExtraSoldeFilterAgent.Size = New System.Drawing.Size(196, 27)
        Me.cbExtraSoldeFilterAgent.TabIndex = 7
        '
        'btnSaveAll
        '
        Me.btnSaveAll.Enabled = False
        Me.btnSaveAll.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAll.Location = New System.Drawing.Point(720, 25)
        Me.btnSaveAll.Name = "btnSaveAll"
        Me.btnSaveAll.Size = New System.Drawing.Size(216, 80)
        Me.btnSaveAll.TabIndex = 2
        Me.btnSaveAll.Text = "Save changes"
        Me.btnSaveAll.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(510, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "All extra soldes overview:"
        '
        'tlpLegend
        '
        Me.tlpLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpLegend.ColumnCount = 1
        Me.tlpLegend.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLegend.Controls.Add(Me.lblLegendTitle, 0, 0)
        Me.tlpLegend.Controls.Add(Me.lblDeclined, 0, 3)
        Me.tlpLegend.Controls.Add(Me.lblAccepted, 0, 2)
        Me.tlpLegend.Controls.Add(Me.lblPending, 0, 1)
        Me.tlpLegend.Location = New System.Drawing.Point(1239, 6)
        Me.tlpLegend.Name = "tlpLegend"
        Me.tlpLegend.RowCount = 4
        Me.tlpLegend.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLegend.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLegend.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLegend.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLegend.Size = New System.Drawing.Size(136, 117)
        Me.tlpLegend.TabIndex = 1
        '
        'lblLegendTitle
        '
        Me.lblLegendTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblLegendTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLegendTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegendTitle.Location = New System.Drawing.Point(2, 2)
        Me.lblLegendTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.lblLegendTitle.Name = "lblLegendTitle"
        Me.lblLegendTitle.Size = New System.Drawing.Size(132, 25)
        Me.lblLegendTitle.TabIndex = 3
        Me.lblLegendTitle.Text = "Colour Legend"
        Me.lblLegendTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeclined
        '
        Me.lblDeclined.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDeclined.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDeclined.Location = New System.Drawing.Point(2, 89)
        Me.lblDeclined.Margin = New System.Windows.Forms.Padding(2)
        Me.lblDeclined.Name = "lblDeclined"
        Me.lblDeclined.Size = New System.Drawing.Size(132, 26)
        Me.lblDeclined.TabIndex = 0
        Me.lblDeclined.Text = "declined"
        Me.lblDeclined.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAccepted
        '
        Me.lblAccepted.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAccepted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAccepted.Location = New System.Drawing.Point(2, 60)
        Me.lblAccepted.Margin = New System.Windows.Forms.Padding(2)
        Me.lblAccepted.Name = "lblAccepted"
        Me.lblAccepted.Size = New System.Drawing.Size(132, 25)
        Me.lblAccepted.TabIndex = 1
        Me.lblAccepted.Text = "accepted"
        Me.lblAccepted.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPending
        '
        Me.lblPending.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPending.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPending.Location = New System.Drawing.Point(2, 31)
        Me.lblPending.Margin = New System.Windows.Forms.Padding(2)
        Me.lblPending.Name = "lblPending"
        Me.lblPending.Size = New System.Drawing.Size(132, 25)
        Me.lblPending.TabIndex = 2
        Me.lblPending.Text = "pending"
        Me.lblPending.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 730.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlExtraSoldeBottomLeft, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlExtraSoldeHod, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 466)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1378, 194)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'pnlExtraSoldeBottomLeft
        '
        Me.pnlExtraSoldeBottomLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.btnHelp_esPrimes)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.datExtraSolde)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Panel2)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.cbExtraSoldeShowInProject)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label12)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.btnExtraSoldeDelete)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.btnExtraSoldeClear)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.btnExtraSoldeAdd)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.btnExtraSoldeChange)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label9)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.tbExtraSoldeAgentComment)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.lblExtrsSoldeUnit)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label7)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.tbExtraSoldeAmount)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label6)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.cbExtraSoldeType)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label5)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.cbExtraSoldeAgent)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label3)
        Me.pnlExtraSoldeBottomLeft.Controls.Add(Me.Label4)
        Me.pnlExtraSoldeBottomLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraSoldeBottomLeft.Location = New System.Drawing.Point(3, 3)
        Me.pnlExtraSoldeBottomLeft.Name = "pnlExtraSoldeBottomLeft"
        Me.pnlExtraSoldeBottomLeft.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlExtraSoldeBottomLeft.Size = New System.Drawing.Size(724, 188)
        Me.pnlExtraSoldeBottomLeft.TabIndex = 3
        '
        'btnHelp_esPrimes
        '
        Me.btnHelp_esPrimes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp_esPrimes.Location = New System.Drawing.Point(690, 111)
        Me.btnHelp_esPrimes.Name = "btnHelp_esPrimes"
        Me.btnHelp_esPrimes.Size = New System.Drawing.Size(28, 23)
        Me.btnHelp_esPrimes.TabIndex = 8
        Me.btnHelp_esPrimes.Text = "q"
        Me.btnHelp_esPrimes.UseVisualStyleBackColor = True
        '
        'datExtraSolde
        '
        Me.datExtraSolde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datExtraSolde.Location = New System.Drawing.Point(71, 31)
        Me.datExtraSolde.Name = "datExtraSolde"
        Me.datExtraSolde.Size = New System.Drawing.Size(101, 23)
        Me.datExtraSolde.TabIndex = 21
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.tb1TSA)
        Me.Panel2.Controls.Add(Me.tb1TNU)
        Me.Panel2.Controls.Add(Me.tb1TFE)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.tb1TDI)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Location = New System.Drawing.Point(309, 104)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(375, 36)
        Me.Panel2.TabIndex = 20
        '
        'tb1TSA
        '
        Me.tb1TSA.Location = New System.Drawing.Point(327, 7)
        Me.tb1TSA.Name = "tb1TSA"
        Me.tb1TSA.Size = New System.Drawing.Size(39, 23)
        Me.tb1TSA.TabIndex = 7
        Me.tb1TSA.Text = "0"
        Me.tb1TSA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb1TNU
        '
        Me.tb1TNU.Location = New System.Drawing.Point(235, 7)
        Me.tb1TNU.Name = "tb1TNU"
        Me.tb1TNU.Size = New System.Drawing.Size(39, 23)
        Me.tb1TNU.TabIndex = 6
        Me.tb1TNU.Text = "0"
        Me.tb1TNU.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb1TFE
        '
        Me.tb1TFE.Location = New System.Drawing.Point(143, 7)
        Me.tb1TFE.Name = "tb1TFE"
        Me.tb1TFE.Size = New System.Drawing.Size(39, 23)
        Me.tb1TFE.TabIndex = 5
        Me.tb1TFE.Text = "0"
        Me.tb1TFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(280, 10)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(44, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "1TSA:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(188, 10)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 16)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "1TNU:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(98, 10)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 16)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "1TFE:"
        '
        'tb1TDI
        '
        Me.tb1TDI.Location = New System.Drawing.Point(53, 7)
        Me.tb1TDI.Name = "tb1TDI"
        Me.tb1TDI.Size = New System.Drawing.Size(39, 23)
        Me.tb1TDI.TabIndex = 1
        Me.tb1TDI.Text = "0"
        Me.tb1TDI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 10)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "1TDI:"
        '
        'cbExtraSoldeShowInProject
        '
        Me.cbExtraSoldeShowInProject.AutoSize = True
        Me.cbExtraSoldeShowInProject.Location = New System.Drawing.Point(168, 121)
        Me.cbExtraSoldeShowInProject.Name = "cbExtraSoldeShowInProject"
        Me.cbExtraSoldeShowInProject.Size = New System.Drawing.Size(145, 20)
        Me.cbExtraSoldeShowInProject.TabIndex = 19
        Me.cbExtraSoldeShowInProject.Text = "show in release plan"
        Me.cbExtraSoldeShowInProject.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(410, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(215, 31)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "* changing and deleting is only possible for pending extra solde requiries"
        '
        'btnExtraSoldeDelete
        '
        Me.btnExtraSoldeDelete.Location = New System.Drawing.Point(210, 147)
        Me.btnExtraSoldeDelete.Name = "btnExtraSoldeDelete"
        Me.btnExtraSoldeDelete.Size = New System.Drawing.Size(94, 31)
        Me.btnExtraSoldeDelete.TabIndex = 16
        Me.btnExtraSoldeDelete.Text = "Delete *"
        Me.btnExtraSoldeDelete.UseVisualStyleBackColor = True
        '
        'btnExtraSoldeClear
        '
        Me.btnExtraSoldeClear.Location = New System.Drawing.Point(310, 147)
        Me.btnExtraSoldeClear.Name = "btnExtraSoldeClear"
        Me.btnExtraSoldeClear.Size = New System.Drawing.Size(94, 31)
        Me.btnExtraSoldeClear.TabIndex = 15
        Me.btnExtraSoldeClear.Text = "Clear fields"
        Me.btnExtraSoldeClear.UseVisualStyleBackColor = True
        '
        'btnExtraSoldeAdd
        '
        Me.btnExtraSoldeAdd.Location = New System.Drawing.Point(110, 147)
        Me.btnExtraSoldeAdd.Name = "btnExtraSoldeAdd"
        Me.btnExtraSoldeAdd.Size = New System.Drawing.Size(94, 31)
        Me.btnExtraSoldeAdd.TabIndex = 14
        Me.btnExtraSoldeAdd.Text = "Add"
        Me.btnExtraSoldeAdd.UseVisualStyleBackColor = True
        '
        'btnExtraSoldeChange
        '
        Me.btnExtraSoldeChange.Location = New System.Drawing.Point(10, 147)
        Me.btnExtraSoldeChange.Name = "btnExtraSoldeChange"
        Me.btnExtraSoldeChange.Size = New System.Drawing.Size(94, 31)
        Me.btnExtraSoldeChange.TabIndex = 13
        Me.btnExtraSoldeChange.Text = "Change *"
        Me.btnExtraSoldeChange.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(189, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Comment:"
        '
        'tbExtraSoldeAgentComment
        '
        Me.tbExtraSoldeAgentComment.Location = New System.Drawing.Point(263, 6)
        Me.tbExtraSoldeAgentComment.Multiline = True
        Me.tbExtraSoldeAgentComment.Name = "tbExtraSoldeAgentComment"
        Me.tbExtraSoldeAgentComment.Size = New System.Drawing.Size(451, 92)
        Me.tbExtraSoldeAgentComment.TabIndex = 10
        '
        'lblExtrsSoldeUnit
        '
        Me.lblExtrsSoldeUnit.AutoSize = True
        Me.lblExtrsSoldeUnit.Location = New System.Drawing.Point(119, 121)
        Me.lblExtrsSoldeUnit.Name = "lblExtrsSoldeUnit"
        Me.lblExtrsSoldeUnit.Size = New System.Drawing.Size(47, 16)
        Me.lblExtrsSoldeUnit.TabIndex = 9
        Me.lblExtrsSoldeUnit.Text = "<unit>"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 121)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 16)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Amount:"
        '
        'tbExtraSoldeAmount
        '
        Me.tbExtraSoldeAmount.Location = New System.Drawing.Point(69, 118)
        Me.tbExtraSoldeAmount.Name = "tbExtraSoldeAmount"
        Me.tbExtraSoldeAmount.Size = New System.Drawing.Size(44, 23)
        Me.tbExtraSoldeAmount.TabIndex = 7
        Me.tbExtraSoldeAmount.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Type:"
        '
        'cbExtraSoldeType
        '
        Me.cbExtraSoldeType.BackColor = System.Drawing.Color.White
        Me.cbExtraSoldeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExtraSoldeType.FormattingEnabled = True
        Me.cbExtraSoldeType.Location = New System.Drawing.Point(69, 88)
        Me.cbExtraSoldeType.Name = "cbExtraSoldeType"
        Me.cbExtraSoldeType.Size = New System.Drawing.Size(158, 24)
        Me.cbExtraSoldeType.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Date:"
        '
        'cbExtraSoldeAgent
        '
        Me.cbExtraSoldeAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExtraSoldeAgent.FormattingEnabled = True
        Me.cbExtraSoldeAgent.Location = New System.Drawing.Point(69, 58)
        Me.cbExtraSoldeAgent.Name = "cbExtraSoldeAgent"
        Me.cbExtraSoldeAgent.Size = New System.Drawing.Size(188, 24)
        Me.cbExtraSoldeAgent.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(166, 23)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Extra solde detail:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Agent:"
        '
        'pnlExtraSoldeHod
        '
        Me.pnlExtraSoldeHod.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlExtraSoldeHod.Controls.Add(Me.lblExtrsSoldeHodUnit)
        Me.pnlExtraSoldeHod.Controls.Add(Me.tbExtraSoldeHodAmount)
        Me.pnlExtraSoldeHod.Controls.Add(Me.Label15)
        Me.pnlExtraSoldeHod.Controls.Add(Me.btnExtraSoldeUpdate)
        Me.pnlExtraSoldeHod.Controls.Add(Me.tbExtraSoldeHoDComment)
        Me.pnlExtraSoldeHod.Controls.Add(Me.Label11)
        Me.pnlExtraSoldeHod.Controls.Add(Me.Label10)
        Me.pnlExtraSoldeHod.Controls.Add(Me.cbExtraSoldeDecision)
        Me.pnlExtraSoldeHod.Controls.Add(Me.Label8)
        Me.pnlExtraSoldeHod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraSoldeHod.Location = New System.Drawing.Point(733, 3)
        Me.pnlExtraSoldeHod.Name = "pnlExtraSoldeHod"
        Me.pnlExtraSoldeHod.Size = New System.Drawing.Size(642, 188)
        Me.pnlExtraSoldeHod.TabIndex = 11
        '
        'lblExtrsSoldeHodUnit
        '
        Me.lblExtrsSoldeHodUnit.AutoSize = True
        Me.lblExtrsSoldeHodUnit.Location = New System.Drawing.Point(377, 33)
        Me.lblExtrsSoldeHodUnit.Name = "lblExtrsSoldeHodUnit"
        Me.lblExtrsSoldeHodUnit.Size = New System.Drawing.Size(47, 16)
        Me.lblExtrsSoldeHodUnit.TabIndex = 17
        Me.lblExtrsSoldeHodUnit.Text = "<unit>"
        '
        'tbExtraSoldeHodAmount
        '
        Me.tbExtraSoldeHodAmount.Location = New System.Drawing.Point(327, 30)
        Me.tbExtraSoldeHodAmount.Name = "tbExtraSoldeHodAmount"
        Me.tbExtraSoldeHodAmount.Size = New System.Drawing.Size(44, 23)
        Me.tbExtraSoldeHodAmount.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(237, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 16)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "new amount:"
        '
        'btnExtraSoldeUpdate
        '
        Me.btnExtraSoldeUpdate.Location = New System.Drawing.Point(82, 147)
        Me.btnExtraSoldeUpdate.Name = "btnExtraSoldeUpdate"
        Me.btnExtraSoldeUpdate.Size = New System.Drawing.Size(94, 31)
        Me.btnExtraSoldeUpdate.TabIndex = 14
        Me.btnExtraSoldeUpdate.Text = "Update"
        Me.btnExtraSoldeUpdate.UseVisualStyleBackColor = True
        '
        'tbExtraSoldeHoDComment
        '
        Me.tbExtraSoldeHoDComment.Location = New System.Drawing.Point(82, 60)
        Me.tbExtraSoldeHoDComment.Multiline = True
        Me.tbExtraSoldeHoDComment.Name = "tbExtraSoldeHoDComment"
        Me.tbExtraSoldeHoDComment.Size = New System.Drawing.Size(354, 77)
        Me.tbExtraSoldeHoDComment.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Comment:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Decision:"
        '
        'cbExtraSoldeDecision
        '
        Me.cbExtraSoldeDecision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExtraSoldeDecision.FormattingEnabled = True
        Me.cbExtraSoldeDecision.Location = New System.Drawing.Point(82, 30)
        Me.cbExtraSoldeDecision.Name = "cbExtraSoldeDecision"
        Me.cbExtraSoldeDecision.Size = New System.Drawing.Size(140, 24)
        Me.cbExtraSoldeDecision.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(301, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Reserved for extra soldes manager:"
        '
        'sstExtraSoldes
        '
        Me.sstExtraSoldes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tslLogin, Me.tslChangeUser, Me.tslLoggedUsers})
        Me.sstExtraSoldes.Location = New System.Drawing.Point(0, 663)
        Me.sstExtraSoldes.Name = "sstExtraSoldes"
        Me.sstExtraSoldes.Size = New System.Drawing.Size(1384, 24)
        Me.sstExtraSoldes.TabIndex = 1
        Me.sstExtraSoldes.Text = "StatusStrip1"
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
        Me.tslLoggedUsers.Text = "ToolStripStatusLabel2"
        '
        'frmExtraSoldes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1384, 687)
        Me.Controls.Add(Me.tlpExtraSoldesMain)
        Me.Controls.Add(Me.sstExtraSoldes)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximumSize = New System.Drawing.Size(1400, 726)
        Me.MinimumSize = New System.Drawing.Size(1400, 726)
        Me.Name = "frmExtraSoldes"
        Me.Text = "Shift Plan: Extra Soldes tool"
        Me.tlpExtraSoldesMain.ResumeLayout(False)
        CType(Me.dgvExtraSoldes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpExtraSoldexTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        Me.tlpLegend.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlExtraSoldeBottomLeft.ResumeLayout(False)
        Me.pnlExtraSoldeBottomLeft.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlExtraSoldeHod.ResumeLayout(False)
        Me.pnlExtraSoldeHod.PerformLayout()
        Me.sstExtraSoldes.ResumeLayout(False)
        Me.sstExtraSoldes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpExtraSoldesMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgvExtraSoldes As System.Windows.Forms.DataGridView
    Friend WithEvents tlpExtraSoldexTop As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlExtraSoldeHod As System.Windows.Forms.Panel
    Friend WithEvents tbExtraSoldeHoDComment As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbExtraSoldeDecision As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnExtraSoldeUpdate As System.Windows.Forms.Button
    Friend WithEvents btnSaveAll As System.Windows.Forms.Button
    Friend WithEvents tlpLegend As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblLegendTitle As System.Windows.Forms.Label
    Friend WithEvents lblDeclined As System.Windows.Forms.Label
    Friend WithEvents lblAccepted As System.Windows.Forms.Label
    Friend WithEvents lblPending As System.Windows.Forms.Label
    Friend WithEvents sstExtraSoldes As System.Windows.Forms.StatusStrip
    Friend WithEvents tslLogin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tbFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFilterHelp As System.Windows.Forms.Button
    Friend WithEvents btnFilterOK As System.Windows.Forms.Button
    Friend WithEvents cbExtraSoldeFilterAgent As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents btnExtraSoldeFilterNoAgent As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblExtrsSoldeHodUnit As System.Windows.Forms.Label
    Friend WithEvents tbExtraSoldeHodAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnFilterExtend As System.Windows.Forms.Button
    Friend WithEvents pnlExtraSoldeBottomLeft As System.Windows.Forms.Panel
    Friend WithEvents cbExtraSoldeShowInProject As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnExtraSoldeDelete As System.Windows.Forms.Button
    Friend WithEvents btnExtraSoldeClear As System.Windows.Forms.Button
    Friend WithEvents btnExtraSoldeAdd As System.Windows.Forms.Button
    Friend WithEvents btnExtraSoldeChange As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbExtraSoldeAgentComment As System.Windows.Forms.TextBox
    Friend WithEvents lblExtrsSoldeUnit As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbExtraSoldeAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbExtraSoldeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbExtraSoldeAgent As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tb1TDI As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tb1TSA As System.Windows.Forms.TextBox
    Friend WithEvents tb1TNU As System.Windows.Forms.TextBox
    Friend WithEvents tb1TFE As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents datExtraSolde As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbExtraSoldeFilterDecision As System.Windows.Forms.ComboBox
    Friend WithEvents btnHelp_esPrimes As System.Windows.Forms.Button
    Friend WithEvents tslLoggedUsers As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnExcelExport As System.Windows.Forms.Button
End Class
