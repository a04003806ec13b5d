<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMyDinClock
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
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.btnCreatePrimesSheetMaster = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnEntervaluesMaster = New System.Windows.Forms.Button()
        Me.btnEntervalues = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblColorDinCapped = New System.Windows.Forms.Label()
        Me.lblColorError = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblColorCapped = New System.Windows.Forms.Label()
        Me.lblColorStandard = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.btnFilterHelp = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnApplyFilters = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDateFilter = New System.Windows.Forms.TextBox()
        Me.cbDinClockAgent = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvDinQuery = New System.Windows.Forms.DataGridView()
        Me.clmDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmOfficeShift = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmShiftDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmMinutesCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmdelta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCumulMois = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm1TDI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm1TFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm1TNU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm1TSA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmDinClockEntries = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        CType(Me.dgvDinQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.btnCreatePrimesSheetMaster)
        Me.pnlTop.Controls.Add(Me.btnSave)
        Me.pnlTop.Controls.Add(Me.btnEntervaluesMaster)
        Me.pnlTop.Controls.Add(Me.btnEntervalues)
        Me.pnlTop.Controls.Add(Me.Panel1)
        Me.pnlTop.Controls.Add(Me.pnlFilter)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1144, 110)
        Me.pnlTop.TabIndex = 0
        '
        'btnCreatePrimesSheetMaster
        '
        Me.btnCreatePrimesSheetMaster.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreatePrimesSheetMaster.Location = New System.Drawing.Point(728, 57)
        Me.btnCreatePrimesSheetMaster.Name = "btnCreatePrimesSheetMaster"
        Me.btnCreatePrimesSheetMaster.Size = New System.Drawing.Size(200, 50)
        Me.btnCreatePrimesSheetMaster.TabIndex = 10
        Me.btnCreatePrimesSheetMaster.Text = "Master: Monthly primes"
        Me.btnCreatePrimesSheetMaster.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(934, 58)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(207, 48)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Data was changed. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Save Din Data"
        Me.btnSave.UseVisualStyleBackColor = False
        Me.btnSave.Visible = False
        '
        'btnEntervaluesMaster
        '
        Me.btnEntervaluesMaster.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntervaluesMaster.Location = New System.Drawing.Point(728, 3)
        Me.btnEntervaluesMaster.Name = "btnEntervaluesMaster"
        Me.btnEntervaluesMaster.Size = New System.Drawing.Size(200, 48)
        Me.btnEntervaluesMaster.TabIndex = 9
        Me.btnEntervaluesMaster.Text = "Master: Din Clock Entry"
        Me.btnEntervaluesMaster.UseVisualStyleBackColor = True
        '
        'btnEntervalues
        '
        Me.btnEntervalues.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntervalues.Location = New System.Drawing.Point(934, 3)
        Me.btnEntervalues.Name = "btnEntervalues"
        Me.btnEntervalues.Size = New System.Drawing.Size(207, 48)
        Me.btnEntervalues.TabIndex = 8
        Me.btnEntervalues.Text = "Ajouter données"
        Me.btnEntervalues.UseVisualStyleBackColor = True
        Me.btnEntervalues.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblColorDinCapped)
        Me.Panel1.Controls.Add(Me.lblColorError)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.lblColorCapped)
        Me.Panel1.Controls.Add(Me.lblColorStandard)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(440, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(282, 104)
        Me.Panel1.TabIndex = 7
        '
        'lblColorDinCapped
        '
        Me.lblColorDinCapped.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColorDinCapped.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorDinCapped.Location = New System.Drawing.Point(70, 54)
        Me.lblColorDinCapped.Name = "lblColorDinCapped"
        Me.lblColorDinCapped.Size = New System.Drawing.Size(124, 21)
        Me.lblColorDinCapped.TabIndex = 9
        Me.lblColorDinCapped.Text = "Durée standard Din"
        Me.lblColorDinCapped.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColorError
        '
        Me.lblColorError.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblColorError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorError.Location = New System.Drawing.Point(54, 78)
        Me.lblColorError.Name = "lblColorError"
        Me.lblColorError.Size = New System.Drawing.Size(140, 21)
        Me.lblColorError.TabIndex = 8
        Me.lblColorError.Text = "Données incohérentes"
        Me.lblColorError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(200, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "(no Din)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(199, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "(max = 10h)"
        '
        'lblColorCapped
        '
        Me.lblColorCapped.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColorCapped.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorCapped.Location = New System.Drawing.Point(102, 30)
        Me.lblColorCapped.Name = "lblColorCapped"
        Me.lblColorCapped.Size = New System.Drawing.Size(92, 21)
        Me.lblColorCapped.TabIndex = 3
        Me.lblColorCapped.Text = "durée réduite"
        Me.lblColorCapped.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColorStandard
        '
        Me.lblColorStandard.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblColorStandard.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorStandard.Location = New System.Drawing.Point(87, 6)
        Me.lblColorStandard.Name = "lblColorStandard"
        Me.lblColorStandard.Size = New System.Drawing.Size(107, 21)
        Me.lblColorStandard.TabIndex = 2
        Me.lblColorStandard.Text = "durée standard"
        Me.lblColorStandard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 4)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 19)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Légende"
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlFilter.Controls.Add(Me.btnFilterHelp)
        Me.pnlFilter.Controls.Add(Me.Label1)
        Me.pnlFilter.Controls.Add(Me.btnApplyFilters)
        Me.pnlFilter.Controls.Add(Me.Label2)
        Me.pnlFilter.Controls.Add(Me.tbDateFilter)
        Me.pnlFilter.Controls.Add(Me.cbDinClockAgent)
        Me.pnlFilter.Controls.Add(Me.Label3)
        Me.pnlFilter.Location = New System.Drawing.Point(3, 3)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(431, 104)
        Me.pnlFilter.TabIndex = 6
        '
        'btnFilterHelp
        '
        Me.btnFilterHelp.Location = New System.Drawing.Point(373, 55)
        Me.btnFilterHelp.Name = "btnFilterHelp"
        Me.btnFilterHelp.Size = New System.Drawing.Size(50, 24)
        Me.btnFilterHelp.TabIndex = 6
        Me.btnFilterHelp.Text = "?"
        Me.btnFilterHelp.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Filter"
        '
        'btnApplyFilters
        '
        Me.btnApplyFilters.Location = New System.Drawing.Point(265, 54)
        Me.btnApplyFilters.Name = "btnApplyFilters"
        Me.btnApplyFilters.Size = New System.Drawing.Size(102, 25)
        Me.btnApplyFilters.TabIndex = 5
        Me.btnApplyFilters.Text = "apply filter"
        Me.btnApplyFilters.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Agent Name:"
        '
        'tbDateFilter
        '
        Me.tbDateFilter.Location = New System.Drawing.Point(106, 54)
        Me.tbDateFilter.Name = "tbDateFilter"
        Me.tbDateFilter.Size = New System.Drawing.Size(153, 23)
        Me.tbDateFilter.TabIndex = 4
        Me.tbDateFilter.Text = "07.2023"
        Me.tbDateFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbDinClockAgent
        '
        Me.cbDinClockAgent.BackColor = System.Drawing.Color.White
        Me.cbDinClockAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDinClockAgent.FormattingEnabled = True
        Me.cbDinClockAgent.Location = New System.Drawing.Point(106, 24)
        Me.cbDinClockAgent.Name = "cbDinClockAgent"
        Me.cbDinClockAgent.Size = New System.Drawing.Size(317, 24)
        Me.cbDinClockAgent.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(61, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Date:"
        '
        'dgvDinQuery
        '
        Me.dgvDinQuery.AllowUserToAddRows = False
        Me.dgvDinQuery.AllowUserToDeleteRows = False
        Me.dgvDinQuery.AllowUserToResizeColumns = False
        Me.dgvDinQuery.AllowUserToResizeRows = False
        Me.dgvDinQuery.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDinQuery.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmDate, Me.clmOfficeShift, Me.clmTT, Me.clmShiftDuration, Me.clmMinutesCount, Me.clmdelta, Me.clmCumulMois, Me.clm1TDI, Me.clm1TFE, Me.clm1TNU, Me.clm1TSA, Me.clmDinClockEntries, Me.clmComment})
        Me.dgvDinQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDinQuery.Location = New System.Drawing.Point(3, 113)
        Me.dgvDinQuery.MultiSelect = False
        Me.dgvDinQuery.Name = "dgvDinQuery"
        Me.dgvDinQuery.ReadOnly = True
        Me.dgvDinQuery.RowHeadersVisible = False
        Me.dgvDinQuery.Size = New System.Drawing.Size(1138, 732)
        Me.dgvDinQuery.TabIndex = 2
        '
        'clmDate
        '
        Me.clmDate.FillWeight = 90.0!
        Me.clmDate.HeaderText = "Date"
        Me.clmDate.Name = "clmDate"
        Me.clmDate.ReadOnly = True
        Me.clmDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmDate.Width = 95
        '
        'clmOfficeShift
        '
        Me.clmOfficeShift.HeaderText = "Office & Shift"
        Me.clmOfficeShift.Name = "clmOfficeShift"
        Me.clmOfficeShift.ReadOnly = True
        Me.clmOfficeShift.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmOfficeShift.Width = 96
        '
        'clmTT
        '
        Me.clmTT.FillWeight = 32.0!
        Me.clmTT.HeaderText = "TT"
        Me.clmTT.Name = "clmTT"
        Me.clmTT.ReadOnly = True
        Me.clmTT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmTT.Width = 20
        '
        'clmShiftDuration
        '
        Me.clmShiftDuration.HeaderText = "durée"
        Me.clmShiftDuration.Name = "clmShiftDuration"
        Me.clmShiftDuration.ReadOnly = True
        Me.clmShiftDuration.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmShiftDuration.Width = 60
        '
        'clmMinutesCount
        '
        Me.clmMinutesCount.FillWeight = 76.0!
        Me.clmMinutesCount.HeaderText = "presté"
        Me.clmMinutesCount.Name = "clmMinutesCount"
        Me.clmMinutesCount.ReadOnly = True
        Me.clmMinutesCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmMinutesCount.Width = 60
        '
        'clmdelta
        '
        Me.clmdelta.HeaderText = "Δ"
        Me.clmdelta.Name = "clmdelta"
        Me.clmdelta.ReadOnly = True
        Me.clmdelta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmdelta.Width = 60
        '
        'clmCumulMois
        '
        Me.clmCumulMois.FillWeight = 72.0!
        Me.clmCumulMois.HeaderText = "Σ presté"
        Me.clmCumulMois.Name = "clmCumulMois"
        Me.clmCumulMois.ReadOnly = True
        Me.clmCumulMois.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmCumulMois.Width = 65
        '
        'clm1TDI
        '
        Me.clm1TDI.HeaderText = "1TDI"
        Me.clm1TDI.Name = "clm1TDI"
        Me.clm1TDI.ReadOnly = True
        Me.clm1TDI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm1TDI.Width = 60
        '
        'clm1TFE
        '
        Me.clm1TFE.HeaderText = "1TFE"
        Me.clm1TFE.Name = "clm1TFE"
        Me.clm1TFE.ReadOnly = True
        Me.clm1TFE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm1TFE.Width = 60
        '
        'clm1TNU
        '
        Me.clm1TNU.HeaderText = "1TNU"
        Me.clm1TNU.Name = "clm1TNU"
        Me.clm1TNU.ReadOnly = True
        Me.clm1TNU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm1TNU.Width = 60
        '
        'clm1TSA
        '
        Me.clm1TSA.HeaderText = "1TSA"
        Me.clm1TSA.Name = "clm1TSA"
        Me.clm1TSA.ReadOnly = True
        Me.clm1TSA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clm1TSA.Width = 60
        '
        'clmDinClockEntries
        '
        Me.clmDinClockEntries.HeaderText = "Din Clock Entries"
        Me.clmDinClockEntries.Name = "clmDinClockEntries"
        Me.clmDinClockEntries.ReadOnly = True
        Me.clmDinClockEntries.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmDinClockEntries.Width = 184
        '
        'clmComment
        '
        Me.clmComment.HeaderText = "Comment(s) (mouse hover for details)"
        Me.clmComment.Name = "clmComment"
        Me.clmComment.ReadOnly = True
        Me.clmComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmComment.Width = 255
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpMain.Controls.Add(Me.dgvDinQuery, 0, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1144, 848)
        Me.tlpMain.TabIndex = 3
        '
        'frmMyDinClock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1144, 848)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMyDinClock"
        Me.Text = "frmMyDinClock"
        Me.pnlTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        CType(Me.dgvDinQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnApplyFilters As System.Windows.Forms.Button
    Friend WithEvents tbDateFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbDinClockAgent As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvDinQuery As System.Windows.Forms.DataGridView
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblColorCapped As System.Windows.Forms.Label
    Friend WithEvents lblColorStandard As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnEntervalues As System.Windows.Forms.Button
    Friend WithEvents btnFilterHelp As System.Windows.Forms.Button
    Friend WithEvents btnEntervaluesMaster As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCreatePrimesSheetMaster As System.Windows.Forms.Button
    Friend WithEvents lblColorError As System.Windows.Forms.Label
    Friend WithEvents clmDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmOfficeShift As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmTT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmShiftDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmMinutesCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmdelta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmCumulMois As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm1TDI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm1TFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm1TNU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm1TSA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmDinClockEntries As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblColorDinCapped As System.Windows.Forms.Label
End Class
