<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpecialOccurrences
    Inherits System.Windows.Forms.Form

    'Form-Programm überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpecialOccurrences))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tlpPlanMarkings = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSOSave = New System.Windows.Forms.Button()
        Me.pnlSODetails = New System.Windows.Forms.Panel()
        Me.lblMeetingInfo = New System.Windows.Forms.Label()
        Me.datEndDate = New System.Windows.Forms.DateTimePicker()
        Me.datStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbSoType = New System.Windows.Forms.ComboBox()
        Me.btnSODelete = New System.Windows.Forms.Button()
        Me.btnSOAdd = New System.Windows.Forms.Button()
        Me.btnSOChange = New System.Windows.Forms.Button()
        Me.cbSOshownInCongePlan = New System.Windows.Forms.CheckBox()
        Me.cbSOActive = New System.Windows.Forms.CheckBox()
        Me.pnlShiftOverride = New System.Windows.Forms.Panel()
        Me.tbSOColor = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbSOShift = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbSOOffice = New System.Windows.Forms.ComboBox()
        Me.clbSOAgents = New System.Windows.Forms.CheckedListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbSOName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tvSO = New System.Windows.Forms.TreeView()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlSpecialOccurrenceTitle = New System.Windows.Forms.Panel()
        Me.btnCreateNewSO = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.imgSPecialOccurrences = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpMain.SuspendLayout()
        Me.tlpPlanMarkings.SuspendLayout()
        Me.pnlSODetails.SuspendLayout()
        Me.pnlShiftOverride.SuspendLayout()
        Me.pnlSpecialOccurrenceTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.Label1, 0, 0)
        Me.tlpMain.Controls.Add(Me.Label2, 0, 1)
        Me.tlpMain.Controls.Add(Me.tlpPlanMarkings, 0, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1039, 627)
        Me.tlpMain.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1033, 34)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Special Occurrences"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(3, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1033, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Special Occurrences include: Congé parental, Agent planned maladie, Audits, Works" & _
    "hops, Travel, Courses (interior or exterior)."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpPlanMarkings
        '
        Me.tlpPlanMarkings.ColumnCount = 2
        Me.tlpPlanMarkings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.07841!))
        Me.tlpPlanMarkings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 56.92159!))
        Me.tlpPlanMarkings.Controls.Add(Me.btnSOSave, 0, 2)
        Me.tlpPlanMarkings.Controls.Add(Me.pnlSODetails, 1, 1)
        Me.tlpPlanMarkings.Controls.Add(Me.tvSO, 0, 1)
        Me.tlpPlanMarkings.Controls.Add(Me.Label12, 0, 0)
        Me.tlpPlanMarkings.Controls.Add(Me.pnlSpecialOccurrenceTitle, 1, 0)
        Me.tlpPlanMarkings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPlanMarkings.Location = New System.Drawing.Point(3, 66)
        Me.tlpPlanMarkings.Name = "tlpPlanMarkings"
        Me.tlpPlanMarkings.RowCount = 3
        Me.tlpPlanMarkings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tlpPlanMarkings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPlanMarkings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpPlanMarkings.Size = New System.Drawing.Size(1033, 558)
        Me.tlpPlanMarkings.TabIndex = 2
        '
        'btnSOSave
        '
        Me.btnSOSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSOSave.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSOSave.Location = New System.Drawing.Point(3, 516)
        Me.btnSOSave.Name = "btnSOSave"
        Me.btnSOSave.Size = New System.Drawing.Size(438, 39)
        Me.btnSOSave.TabIndex = 2
        Me.btnSOSave.Text = "Save complete list"
        Me.btnSOSave.UseVisualStyleBackColor = True
        '
        'pnlSODetails
        '
        Me.pnlSODetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSODetails.Controls.Add(Me.lblMeetingInfo)
        Me.pnlSODetails.Controls.Add(Me.datEndDate)
        Me.pnlSODetails.Controls.Add(Me.datStartDate)
        Me.pnlSODetails.Controls.Add(Me.Label9)
        Me.pnlSODetails.Controls.Add(Me.cmbSoType)
        Me.pnlSODetails.Controls.Add(Me.btnSODelete)
        Me.pnlSODetails.Controls.Add(Me.btnSOAdd)
        Me.pnlSODetails.Controls.Add(Me.btnSOChange)
        Me.pnlSODetails.Controls.Add(Me.cbSOshownInCongePlan)
        Me.pnlSODetails.Controls.Add(Me.cbSOActive)
        Me.pnlSODetails.Controls.Add(Me.pnlShiftOverride)
        Me.pnlSODetails.Controls.Add(Me.clbSOAgents)
        Me.pnlSODetails.Controls.Add(Me.Label6)
        Me.pnlSODetails.Controls.Add(Me.Label5)
        Me.pnlSODetails.Controls.Add(Me.Label4)
        Me.pnlSODetails.Controls.Add(Me.tbSOName)
        Me.pnlSODetails.Controls.Add(Me.Label3)
        Me.pnlSODetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSODetails.Location = New System.Drawing.Point(447, 45)
        Me.pnlSODetails.Name = "pnlSODetails"
        Me.pnlSODetails.Size = New System.Drawing.Size(583, 465)
        Me.pnlSODetails.TabIndex = 3
        '
        'lblMeetingInfo
        '
        Me.lblMeetingInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeetingInfo.ForeColor = System.Drawing.Color.Red
        Me.lblMeetingInfo.Location = New System.Drawing.Point(8, 119)
        Me.lblMeetingInfo.Name = "lblMeetingInfo"
        Me.lblMeetingInfo.Size = New System.Drawing.Size(364, 34)
        Me.lblMeetingInfo.TabIndex = 31
        Me.lblMeetingInfo.Text = "This is NOT for normal QMS/SMS/EMS or MET meetings. Please use the Meetings tool f" & _
    "or such meetings" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblMeetingInfo.Visible = False
        '
        'datEndDate
        '
        Me.datEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datEndDate.Location = New System.Drawing.Point(80, 88)
        Me.datEndDate.Name = "datEndDate"
        Me.datEndDate.Size = New System.Drawing.Size(84, 23)
        Me.datEndDate.TabIndex = 30
        '
        'datStartDate
        '
        Me.datStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datStartDate.Location = New System.Drawing.Point(80, 60)
        Me.datStartDate.Name = "datStartDate"
        Me.datStartDate.Size = New System.Drawing.Size(84, 23)
        Me.datStartDate.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(186, 65)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 16)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Type:"
        '
        'cmbSoType
        '
        Me.cmbSoType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoType.FormattingEnabled = True
        Me.cmbSoType.Location = New System.Drawing.Point(187, 88)
        Me.cmbSoType.Name = "cmbSoType"
        Me.cmbSoType.Size = New System.Drawing.Size(181, 24)
        Me.cmbSoType.TabIndex = 27
        '
        'btnSODelete
        '
        Me.btnSODelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnSODelete.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSODelete.Location = New System.Drawing.Point(176, 355)
        Me.btnSODelete.Name = "btnSODelete"
        Me.btnSODelete.Size = New System.Drawing.Size(204, 48)
        Me.btnSODelete.TabIndex = 26
        Me.btnSODelete.Text = "Delete occurrence"
        Me.btnSODelete.UseVisualStyleBackColor = False
        '
        'btnSOAdd
        '
        Me.btnSOAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnSOAdd.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSOAdd.Location = New System.Drawing.Point(176, 301)
        Me.btnSOAdd.Name = "btnSOAdd"
        Me.btnSOAdd.Size = New System.Drawing.Size(204, 48)
        Me.btnSOAdd.TabIndex = 24
        Me.btnSOAdd.Text = "Add as new occurrence"
        Me.btnSOAdd.UseVisualStyleBackColor = False
        '
        'btnSOChange
        '
        Me.btnSOChange.BackColor = System.Drawing.SystemColors.Control
        Me.btnSOChange.Enabled = False
        Me.btnSOChange.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSOChange.Location = New System.Drawing.Point(176, 409)
        Me.btnSOChange.Name = "btnSOChange"
        Me.btnSOChange.Size = New System.Drawing.Size(204, 48)
        Me.btnSOChange.TabIndex = 23
        Me.btnSOChange.Text = "Change occurrence data"
        Me.btnSOChange.UseVisualStyleBackColor = False
        '
        'cbSOshownInCongePlan
        '
        Me.cbSOshownInCongePlan.AutoSize = True
        Me.cbSOshownInCongePlan.Location = New System.Drawing.Point(172, 36)
        Me.cbSOshownInCongePlan.Name = "cbSOshownInCongePlan"
        Me.cbSOshownInCongePlan.Size = New System.Drawing.Size(157, 20)
        Me.cbSOshownInCongePlan.TabIndex = 14
        Me.cbSOshownInCongePlan.Text = "is shown in congé plan"
        Me.cbSOshownInCongePlan.UseVisualStyleBackColor = True
        '
        'cbSOActive
        '
        Me.cbSOActive.AutoSize = True
        Me.cbSOActive.Location = New System.Drawing.Point(93, 36)
        Me.cbSOActive.Name = "cbSOActive"
        Me.cbSOActive.Size = New System.Drawing.Size(73, 20)
        Me.cbSOActive.TabIndex = 11
        Me.cbSOActive.Text = "is active"
        Me.cbSOActive.UseVisualStyleBackColor = True
        '
        'pnlShiftOverride
        '
        Me.pnlShiftOverride.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnlShiftOverride.Controls.Add(Me.tbSOColor)
        Me.pnlShiftOverride.Controls.Add(Me.Label11)
        Me.pnlShiftOverride.Controls.Add(Me.Label10)
        Me.pnlShiftOverride.Controls.Add(Me.cbSOShift)
        Me.pnlShiftOverride.Controls.Add(Me.Label8)
        Me.pnlShiftOverride.Controls.Add(Me.Label7)
        Me.pnlShiftOverride.Controls.Add(Me.cbSOOffice)
        Me.pnlShiftOverride.Location = New System.Drawing.Point(66, 156)
        Me.pnlShiftOverride.Name = "pnlShiftOverride"
        Me.pnlShiftOverride.Size = New System.Drawing.Size(254, 133)
        Me.pnlShiftOverride.TabIndex = 9
        '
        'tbSOColor
        '
        Me.tbSOColor.Location = New System.Drawing.Point(63, 102)
        Me.tbSOColor.Name = "tbSOColor"
        Me.tbSOColor.ReadOnly = True
        Me.tbSOColor.Size = New System.Drawing.Size(72, 23)
        Me.tbSOColor.TabIndex = 10
        Me.tbSOColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 105)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 16)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Display:"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(248, 39)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "All concerned agents will get the following shifts during the given period:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbSOShift
        '
        Me.cbSOShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSOShift.FormattingEnabled = True
        Me.cbSOShift.Location = New System.Drawing.Point(63, 72)
        Me.cbSOShift.Name = "cbSOShift"
        Me.cbSOShift.Size = New System.Drawing.Size(160, 24)
        Me.cbSOShift.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Shift:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Office:"
        '
        'cbSOOffice
        '
        Me.cbSOOffice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSOOffice.FormattingEnabled = True
        Me.cbSOOffice.Location = New System.Drawing.Point(63, 42)
        Me.cbSOOffice.Name = "cbSOOffice"
        Me.cbSOOffice.Size = New System.Drawing.Size(160, 24)
        Me.cbSOOffice.TabIndex = 9
        '
        'clbSOAgents
        '
        Me.clbSOAgents.CheckOnClick = True
        Me.clbSOAgents.FormattingEnabled = True
        Me.clbSOAgents.Location = New System.Drawing.Point(386, 57)
        Me.clbSOAgents.Name = "clbSOAgents"
        Me.clbSOAgents.Size = New System.Drawing.Size(188, 400)
        Me.clbSOAgents.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(402, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(172, 18)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Concerned agents:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "End date:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Start date:"
        '
        'tbSOName
        '
        Me.tbSOName.Location = New System.Drawing.Point(93, 7)
        Me.tbSOName.Name = "tbSOName"
        Me.tbSOName.Size = New System.Drawing.Size(481, 23)
        Me.tbSOName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Description:"
        '
        'tvSO
        '
        Me.tvSO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSO.Indent = 12
        Me.tvSO.Location = New System.Drawing.Point(3, 45)
        Me.tvSO.Name = "tvSO"
        Me.tvSO.Size = New System.Drawing.Size(438, 465)
        Me.tvSO.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(438, 36)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "List of special ocurrences"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSpecialOccurrenceTitle
        '
        Me.pnlSpecialOccurrenceTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSpecialOccurrenceTitle.Controls.Add(Me.btnCreateNewSO)
        Me.pnlSpecialOccurrenceTitle.Controls.Add(Me.Label13)
        Me.pnlSpecialOccurrenceTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSpecialOccurrenceTitle.Location = New System.Drawing.Point(447, 3)
        Me.pnlSpecialOccurrenceTitle.Name = "pnlSpecialOccurrenceTitle"
        Me.pnlSpecialOccurrenceTitle.Size = New System.Drawing.Size(583, 36)
        Me.pnlSpecialOccurrenceTitle.TabIndex = 6
        '
        'btnCreateNewSO
        '
        Me.btnCreateNewSO.Location = New System.Drawing.Point(336, 3)
        Me.btnCreateNewSO.Name = "btnCreateNewSO"
        Me.btnCreateNewSO.Size = New System.Drawing.Size(208, 30)
        Me.btnCreateNewSO.TabIndex = 1
        Me.btnCreateNewSO.Text = "Prepare new Special Occurrence"
        Me.btnCreateNewSO.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(7, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(270, 23)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Special Occurrence Details:"
        '
        'imgSPecialOccurrences
        '
        Me.imgSPecialOccurrences.ImageStream = CType(resources.GetObject("imgSPecialOccurrences.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSPecialOccurrences.TransparentColor = System.Drawing.Color.White
        Me.imgSPecialOccurrences.Images.SetKeyName(0, "left001.bmp")
        Me.imgSPecialOccurrences.Images.SetKeyName(1, "right001.bmp")
        '
        'frmSpecialOccurrences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1039, 627)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSpecialOccurrences"
        Me.Text = "Special Occurrences"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpPlanMarkings.ResumeLayout(False)
        Me.tlpPlanMarkings.PerformLayout()
        Me.pnlSODetails.ResumeLayout(False)
        Me.pnlSODetails.PerformLayout()
        Me.pnlShiftOverride.ResumeLayout(False)
        Me.pnlShiftOverride.PerformLayout()
        Me.pnlSpecialOccurrenceTitle.ResumeLayout(False)
        Me.pnlSpecialOccurrenceTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tlpPlanMarkings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSOSave As System.Windows.Forms.Button
    Friend WithEvents pnlSODetails As System.Windows.Forms.Panel
    Friend WithEvents tbSOColor As System.Windows.Forms.TextBox
    Friend WithEvents pnlShiftOverride As System.Windows.Forms.Panel
    Friend WithEvents cbSOShift As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbSOOffice As System.Windows.Forms.ComboBox
    Friend WithEvents clbSOAgents As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbSOName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbSOActive As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbSOshownInCongePlan As System.Windows.Forms.CheckBox
    Friend WithEvents btnSOAdd As System.Windows.Forms.Button
    Friend WithEvents btnSOChange As System.Windows.Forms.Button
    Friend WithEvents btnSODelete As System.Windows.Forms.Button
    Friend WithEvents imgSPecialOccurrences As System.Windows.Forms.ImageList
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbSoType As System.Windows.Forms.ComboBox
    Friend WithEvents datEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents datStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblMeetingInfo As System.Windows.Forms.Label
    Friend WithEvents tvSO As System.Windows.Forms.TreeView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnlSpecialOccurrenceTitle As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnCreateNewSO As System.Windows.Forms.Button
End Class
