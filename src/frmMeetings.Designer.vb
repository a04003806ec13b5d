<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeetings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMeetings))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tlpMeetings = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlMeetingDetails = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnInviteAll = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblMeetingTime = New System.Windows.Forms.Label()
        Me.chbIsClosed = New System.Windows.Forms.CheckBox()
        Me.btnMeetingsDelete = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbMeetingsLocation = New System.Windows.Forms.ComboBox()
        Me.btnMeetingsAdd = New System.Windows.Forms.Button()
        Me.btnMeetingsChange = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvMeetings = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbMeetingMinutes = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbMeetingType = New System.Windows.Forms.ComboBox()
        Me.btnMeetingsSaveAll = New System.Windows.Forms.Button()
        Me.tvMeetings = New System.Windows.Forms.TreeView()
        Me.pnlMeetingTitle = New System.Windows.Forms.Panel()
        Me.lblMeetingDetails = New System.Windows.Forms.Label()
        Me.datMeeting = New System.Windows.Forms.DateTimePicker()
        Me.btnCreateNewMeeting = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tlpMain.SuspendLayout()
        Me.tlpMeetings.SuspendLayout()
        Me.pnlMeetingDetails.SuspendLayout()
        CType(Me.dgvMeetings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMeetingTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.Label2, 0, 1)
        Me.tlpMain.Controls.Add(Me.Label1, 0, 0)
        Me.tlpMain.Controls.Add(Me.tlpMeetings, 0, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.tlpMain.Size = New System.Drawing.Size(989, 734)
        Me.tlpMain.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(3, 34)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(983, 35)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(983, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Meetings"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpMeetings
        '
        Me.tlpMeetings.ColumnCount = 2
        Me.tlpMeetings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.3052!))
        Me.tlpMeetings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.6948!))
        Me.tlpMeetings.Controls.Add(Me.Label3, 0, 0)
        Me.tlpMeetings.Controls.Add(Me.pnlMeetingDetails, 1, 1)
        Me.tlpMeetings.Controls.Add(Me.btnMeetingsSaveAll, 0, 2)
        Me.tlpMeetings.Controls.Add(Me.tvMeetings, 0, 1)
        Me.tlpMeetings.Controls.Add(Me.pnlMeetingTitle, 1, 0)
        Me.tlpMeetings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMeetings.Location = New System.Drawing.Point(3, 75)
        Me.tlpMeetings.Name = "tlpMeetings"
        Me.tlpMeetings.RowCount = 3
        Me.tlpMeetings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.tlpMeetings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 559.0!))
        Me.tlpMeetings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpMeetings.Size = New System.Drawing.Size(983, 656)
        Me.tlpMeetings.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(301, 37)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "List of meetings:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMeetingDetails
        '
        Me.pnlMeetingDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlMeetingDetails.Controls.Add(Me.Button1)
        Me.pnlMeetingDetails.Controls.Add(Me.btnInviteAll)
        Me.pnlMeetingDetails.Controls.Add(Me.Label11)
        Me.pnlMeetingDetails.Controls.Add(Me.lblMeetingTime)
        Me.pnlMeetingDetails.Controls.Add(Me.chbIsClosed)
        Me.pnlMeetingDetails.Controls.Add(Me.btnMeetingsDelete)
        Me.pnlMeetingDetails.Controls.Add(Me.Label10)
        Me.pnlMeetingDetails.Controls.Add(Me.cbMeetingsLocation)
        Me.pnlMeetingDetails.Controls.Add(Me.btnMeetingsAdd)
        Me.pnlMeetingDetails.Controls.Add(Me.btnMeetingsChange)
        Me.pnlMeetingDetails.Controls.Add(Me.Label9)
        Me.pnlMeetingDetails.Controls.Add(Me.dgvMeetings)
        Me.pnlMeetingDetails.Controls.Add(Me.Label8)
        Me.pnlMeetingDetails.Controls.Add(Me.tbMeetingMinutes)
        Me.pnlMeetingDetails.Controls.Add(Me.Label7)
        Me.pnlMeetingDetails.Controls.Add(Me.Label6)
        Me.pnlMeetingDetails.Controls.Add(Me.cbMeetingType)
        Me.pnlMeetingDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMeetingDetails.Location = New System.Drawing.Point(310, 46)
        Me.pnlMeetingDetails.Name = "pnlMeetingDetails"
        Me.pnlMeetingDetails.Size = New System.Drawing.Size(670, 553)
        Me.pnlMeetingDetails.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(196, 520)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 24)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "invite no agents -->"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnInviteAll
        '
        Me.btnInviteAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInviteAll.Location = New System.Drawing.Point(196, 488)
        Me.btnInviteAll.Name = "btnInviteAll"
        Me.btnInviteAll.Size = New System.Drawing.Size(118, 26)
        Me.btnInviteAll.TabIndex = 25
        Me.btnInviteAll.Text = "invite all agents -->"
        Me.btnInviteAll.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(450, 5)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 21)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "<--- free text"
        '
        'lblMeetingTime
        '
        Me.lblMeetingTime.AutoSize = True
        Me.lblMeetingTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeetingTime.Location = New System.Drawing.Point(68, 86)
        Me.lblMeetingTime.Name = "lblMeetingTime"
        Me.lblMeetingTime.Size = New System.Drawing.Size(25, 13)
        Me.lblMeetingTime.TabIndex = 23
        Me.lblMeetingTime.Text = "=  -"
        '
        'chbIsClosed
        '
        Me.chbIsClosed.AutoSize = True
        Me.chbIsClosed.Location = New System.Drawing.Point(201, 64)
        Me.chbIsClosed.Name = "chbIsClosed"
        Me.chbIsClosed.Size = New System.Drawing.Size(76, 20)
        Me.chbIsClosed.TabIndex = 22
        Me.chbIsClosed.Text = "is closed"
        Me.chbIsClosed.UseVisualStyleBackColor = True
        '
        'btnMeetingsDelete
        '
        Me.btnMeetingsDelete.Enabled = False
        Me.btnMeetingsDelete.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeetingsDelete.Location = New System.Drawing.Point(62, 252)
        Me.btnMeetingsDelete.Name = "btnMeetingsDelete"
        Me.btnMeetingsDelete.Size = New System.Drawing.Size(204, 48)
        Me.btnMeetingsDelete.TabIndex = 21
        Me.btnMeetingsDelete.Text = "Delete this Meeting"
        Me.btnMeetingsDelete.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 35)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Location:"
        '
        'cbMeetingsLocation
        '
        Me.cbMeetingsLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMeetingsLocation.FormattingEnabled = True
        Me.cbMeetingsLocation.Location = New System.Drawing.Point(86, 32)
        Me.cbMeetingsLocation.Name = "cbMeetingsLocation"
        Me.cbMeetingsLocation.Size = New System.Drawing.Size(157, 24)
        Me.cbMeetingsLocation.TabIndex = 17
        '
        'btnMeetingsAdd
        '
        Me.btnMeetingsAdd.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeetingsAdd.Location = New System.Drawing.Point(62, 144)
        Me.btnMeetingsAdd.Name = "btnMeetingsAdd"
        Me.btnMeetingsAdd.Size = New System.Drawing.Size(204, 48)
        Me.btnMeetingsAdd.TabIndex = 15
        Me.btnMeetingsAdd.Text = "Add as new meeting"
        Me.btnMeetingsAdd.UseVisualStyleBackColor = True
        '
        'btnMeetingsChange
        '
        Me.btnMeetingsChange.Enabled = False
        Me.btnMeetingsChange.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeetingsChange.Location = New System.Drawing.Point(62, 198)
        Me.btnMeetingsChange.Name = "btnMeetingsChange"
        Me.btnMeetingsChange.Size = New System.Drawing.Size(204, 48)
        Me.btnMeetingsChange.TabIndex = 14
        Me.btnMeetingsChange.Text = "Change existing meeting data"
        Me.btnMeetingsChange.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 16)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Agent settings:"
        '
        'dgvMeetings
        '
        Me.dgvMeetings.AllowUserToAddRows = False
        Me.dgvMeetings.AllowUserToDeleteRows = False
        Me.dgvMeetings.AllowUserToResizeColumns = False
        Me.dgvMeetings.AllowUserToResizeRows = False
        Me.dgvMeetings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMeetings.Location = New System.Drawing.Point(320, 35)
        Me.dgvMeetings.Name = "dgvMeetings"
        Me.dgvMeetings.RowHeadersVisible = False
        Me.dgvMeetings.Size = New System.Drawing.Size(344, 509)
        Me.dgvMeetings.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(143, 65)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "minutes."&Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tbMeetingMinutes
        '
        Me.tbMeetingMinutes.Location = New System.Drawing.Point(86, 61)
        Me.tbMeetingMinutes.Name = "tbMeetingMinutes"
        Me.tbMeetingMinutes.Size = New System.Drawing.Size(51, 23)
        Me.tbMeetingMinutes.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 64)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Duration:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 5)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 16)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Description:"
        '
        'cbMeetingType
        '
        Me.cbMeetingType.FormattingEnabled = True
        Me.cbMeetingType.Location = New System.Drawing.Point(86, 2)
        Me.cbMeetingType.Name = "cbMeetingType"
        Me.cbMeetingType.Size = New System.Drawing.Size(358, 24)
        Me.cbMeetingType.TabIndex = 7
        '
        'btnMeetingsSaveAll
        '
        Me.btnMeetingsSaveAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMeetingsSaveAll.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeetingsSaveAll.Location = New System.Drawing.Point(3, 605)
        Me.btnMeetingsSaveAll.Name = "btnMeetingsSaveAll"
        Me.btnMeetingsSaveAll.Size = New System.Drawing.Size(301, 48)
        Me.btnMeetingsSaveAll.TabIndex = 7
        Me.btnMeetingsSaveAll.Text = "Save complete list"
        Me.btnMeetingsSaveAll.UseVisualStyleBackColor = True
        '
        'tvMeetings
        '
        Me.tvMeetings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMeetings.HideSelection = False
        Me.tvMeetings.Indent = 12
        Me.tvMeetings.Location = New System.Drawing.Point(3, 46)
        Me.tvMeetings.Name = "tvMeetings"
        Me.tvMeetings.Size = New System.Drawing.Size(301, 553)
        Me.tvMeetings.TabIndex = 8
        '
        'pnlMeetingTitle
        '
        Me.pnlMeetingTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlMeetingTitle.Controls.Add(Me.lblMeetingDetails)
        Me.pnlMeetingTitle.Controls.Add(Me.datMeeting)
        Me.pnlMeetingTitle.Controls.Add(Me.btnCreateNewMeeting)
        Me.pnlMeetingTitle.Controls.Add(Me.Label5)
        Me.pnlMeetingTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMeetingTitle.Location = New System.Drawing.Point(310, 3)
        Me.pnlMeetingTitle.Name = "pnlMeetingTitle"
        Me.pnlMeetingTitle.Size = New System.Drawing.Size(670, 37)
        Me.pnlMeetingTitle.TabIndex = 9
        '
        'lblMeetingDetails
        '
        Me.lblMeetingDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMeetingDetails.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeetingDetails.Location = New System.Drawing.Point(3, 3)
        Me.lblMeetingDetails.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMeetingDetails.Name = "lblMeetingDetails"
        Me.lblMeetingDetails.Size = New System.Drawing.Size(181, 31)
        Me.lblMeetingDetails.TabIndex = 3
        Me.lblMeetingDetails.Text = "Meeting Details:"
        Me.lblMeetingDetails.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'datMeeting
        '
        Me.datMeeting.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datMeeting.Location = New System.Drawing.Point(256, 8)
        Me.datMeeting.Name = "datMeeting"
        Me.datMeeting.Size = New System.Drawing.Size(104, 23)
        Me.datMeeting.TabIndex = 19
        '
        'btnCreateNewMeeting
        '
        Me.btnCreateNewMeeting.Location = New System.Drawing.Point(366, 3)
        Me.btnCreateNewMeeting.Name = "btnCreateNewMeeting"
        Me.btnCreateNewMeeting.Size = New System.Drawing.Size(184, 31)
        Me.btnCreateNewMeeting.TabIndex = 20
        Me.btnCreateNewMeeting.Text = "Prepare new meeting"
        Me.btnCreateNewMeeting.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(211, 10)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Date:"
        '
        'frmMeetings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None ' Mono shrank the form but not its table rows, so the Save buttons fell outside
        Me.ClientSize = New System.Drawing.Size(989, 734)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMeetings"
        Me.Text = "frmMeetings"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMeetings.ResumeLayout(False)
        Me.pnlMeetingDetails.ResumeLayout(False)
        Me.pnlMeetingDetails.PerformLayout()
        CType(Me.dgvMeetings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMeetingTitle.ResumeLayout(False)
        Me.pnlMeetingTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tlpMeetings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMeetingDetails As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlMeetingDetails As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgvMeetings As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbMeetingMinutes As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbMeetingType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnMeetingsChange As System.Windows.Forms.Button
    Friend WithEvents btnMeetingsAdd As System.Windows.Forms.Button
    Friend WithEvents btnMeetingsSaveAll As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbMeetingsLocation As System.Windows.Forms.ComboBox
    Friend WithEvents datMeeting As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnCreateNewMeeting As System.Windows.Forms.Button
    Friend WithEvents btnMeetingsDelete As System.Windows.Forms.Button
    Friend WithEvents chbIsClosed As System.Windows.Forms.CheckBox
    Friend WithEvents lblMeetingTime As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tvMeetings As System.Windows.Forms.TreeView
    Friend WithEvents pnlMeetingTitle As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnInviteAll As System.Windows.Forms.Button
End Class
