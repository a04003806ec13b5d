<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompetenceAssessments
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
        Me.tlpCA = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpCA_Details = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCA_Agent = New System.Windows.Forms.Label()
        Me.lbCA_Assessments = New System.Windows.Forms.ListBox()
        Me.pnlCA_Details = New System.Windows.Forms.Panel()
        Me.datCA_Details_ValidDate = New System.Windows.Forms.DateTimePicker()
        Me.btnToday = New System.Windows.Forms.Button()
        Me.btnAddChange = New System.Windows.Forms.Button()
        Me.cbCA_Details_Offices = New System.Windows.Forms.ComboBox()
        Me.lblCA_Details_Expires = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNotFound = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbCA_Agents = New System.Windows.Forms.ListBox()
        Me.btnSaveAll = New System.Windows.Forms.Button()
        Me.tlpCA.SuspendLayout()
        Me.tlpCA_Details.SuspendLayout()
        Me.pnlCA_Details.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpCA
        '
        Me.tlpCA.ColumnCount = 2
        Me.tlpCA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 242.0!))
        Me.tlpCA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 352.0!))
        Me.tlpCA.Controls.Add(Me.tlpCA_Details, 1, 1)
        Me.tlpCA.Controls.Add(Me.Label3, 1, 0)
        Me.tlpCA.Controls.Add(Me.Label2, 0, 0)
        Me.tlpCA.Controls.Add(Me.lbCA_Agents, 0, 1)
        Me.tlpCA.Location = New System.Drawing.Point(0, 0)
        Me.tlpCA.Name = "tlpCA"
        Me.tlpCA.RowCount = 2
        Me.tlpCA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpCA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpCA.Size = New System.Drawing.Size(594, 522)
        Me.tlpCA.TabIndex = 2
        '
        'tlpCA_Details
        '
        Me.tlpCA_Details.ColumnCount = 1
        Me.tlpCA_Details.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCA_Details.Controls.Add(Me.lblCA_Agent, 0, 0)
        Me.tlpCA_Details.Controls.Add(Me.lbCA_Assessments, 0, 1)
        Me.tlpCA_Details.Controls.Add(Me.pnlCA_Details, 0, 3)
        Me.tlpCA_Details.Controls.Add(Me.lblNotFound, 0, 2)
        Me.tlpCA_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCA_Details.Location = New System.Drawing.Point(245, 31)
        Me.tlpCA_Details.Name = "tlpCA_Details"
        Me.tlpCA_Details.RowCount = 4
        Me.tlpCA_Details.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpCA_Details.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.tlpCA_Details.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tlpCA_Details.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 278.0!))
        Me.tlpCA_Details.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpCA_Details.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpCA_Details.Size = New System.Drawing.Size(346, 488)
        Me.tlpCA_Details.TabIndex = 3
        '
        'lblCA_Agent
        '
        Me.lblCA_Agent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCA_Agent.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCA_Agent.Location = New System.Drawing.Point(3, 3)
        Me.lblCA_Agent.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCA_Agent.Name = "lblCA_Agent"
        Me.lblCA_Agent.Size = New System.Drawing.Size(340, 19)
        Me.lblCA_Agent.TabIndex = 3
        Me.lblCA_Agent.Text = "Label1"
        Me.lblCA_Agent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbCA_Assessments
        '
        Me.lbCA_Assessments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbCA_Assessments.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCA_Assessments.FormattingEnabled = True
        Me.lbCA_Assessments.ItemHeight = 16
        Me.lbCA_Assessments.Location = New System.Drawing.Point(3, 28)
        Me.lbCA_Assessments.Name = "lbCA_Assessments"
        Me.lbCA_Assessments.Size = New System.Drawing.Size(340, 66)
        Me.lbCA_Assessments.TabIndex = 4
        '
        'pnlCA_Details
        '
        Me.pnlCA_Details.Controls.Add(Me.datCA_Details_ValidDate)
        Me.pnlCA_Details.Controls.Add(Me.btnToday)
        Me.pnlCA_Details.Controls.Add(Me.btnAddChange)
        Me.pnlCA_Details.Controls.Add(Me.cbCA_Details_Offices)
        Me.pnlCA_Details.Controls.Add(Me.lblCA_Details_Expires)
        Me.pnlCA_Details.Controls.Add(Me.Label4)
        Me.pnlCA_Details.Controls.Add(Me.Label1)
        Me.pnlCA_Details.Location = New System.Drawing.Point(3, 123)
        Me.pnlCA_Details.Name = "pnlCA_Details"
        Me.pnlCA_Details.Size = New System.Drawing.Size(334, 120)
        Me.pnlCA_Details.TabIndex = 5
        '
        'datCA_Details_ValidDate
        '
        Me.datCA_Details_ValidDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datCA_Details_ValidDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datCA_Details_ValidDate.Location = New System.Drawing.Point(118, 33)
        Me.datCA_Details_ValidDate.Name = "datCA_Details_ValidDate"
        Me.datCA_Details_ValidDate.Size = New System.Drawing.Size(110, 23)
        Me.datCA_Details_ValidDate.TabIndex = 8
        '
        'btnToday
        '
        Me.btnToday.Location = New System.Drawing.Point(234, 33)
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(77, 23)
        Me.btnToday.TabIndex = 7
        Me.btnToday.Text = "today"
        Me.btnToday.UseVisualStyleBackColor = True
        '
        'btnAddChange
        '
        Me.btnAddChange.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddChange.Location = New System.Drawing.Point(4, 79)
        Me.btnAddChange.Name = "btnAddChange"
        Me.btnAddChange.Size = New System.Drawing.Size(326, 36)
        Me.btnAddChange.TabIndex = 6
        Me.btnAddChange.Text = "Add / Change Competence Assessment information"
        Me.btnAddChange.UseVisualStyleBackColor = True
        '
        'cbCA_Details_Offices
        '
        Me.cbCA_Details_Offices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCA_Details_Offices.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCA_Details_Offices.FormattingEnabled = True
        Me.cbCA_Details_Offices.Location = New System.Drawing.Point(118, 3)
        Me.cbCA_Details_Offices.Name = "cbCA_Details_Offices"
        Me.cbCA_Details_Offices.Size = New System.Drawing.Size(193, 24)
        Me.cbCA_Details_Offices.TabIndex = 5
        '
        'lblCA_Details_Expires
        '
        Me.lblCA_Details_Expires.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCA_Details_Expires.Location = New System.Drawing.Point(116, 59)
        Me.lblCA_Details_Expires.Name = "lblCA_Details_Expires"
        Me.lblCA_Details_Expires.Size = New System.Drawing.Size(215, 17)
        Me.lblCA_Details_Expires.TabIndex = 4
        Me.lblCA_Details_Expires.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Last Assessment:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Office:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNotFound
        '
        Me.lblNotFound.AutoSize = True
        Me.lblNotFound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNotFound.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotFound.ForeColor = System.Drawing.Color.Red
        Me.lblNotFound.Location = New System.Drawing.Point(3, 100)
        Me.lblNotFound.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNotFound.Name = "lblNotFound"
        Me.lblNotFound.Size = New System.Drawing.Size(340, 17)
        Me.lblNotFound.TabIndex = 6
        Me.lblNotFound.Text = "No comptetence assessment information found"
        Me.lblNotFound.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(245, 3)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(346, 22)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Competence Assessment details for"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 22)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Select agent"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbCA_Agents
        '
        Me.lbCA_Agents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbCA_Agents.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lbCA_Agents.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCA_Agents.FormattingEnabled = True
        Me.lbCA_Agents.ItemHeight = 16
        Me.lbCA_Agents.Location = New System.Drawing.Point(3, 31)
        Me.lbCA_Agents.Name = "lbCA_Agents"
        Me.lbCA_Agents.Size = New System.Drawing.Size(236, 488)
        Me.lbCA_Agents.TabIndex = 2
        '
        'btnSaveAll
        '
        Me.btnSaveAll.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAll.Location = New System.Drawing.Point(192, 528)
        Me.btnSaveAll.Name = "btnSaveAll"
        Me.btnSaveAll.Size = New System.Drawing.Size(205, 39)
        Me.btnSaveAll.TabIndex = 3
        Me.btnSaveAll.Text = "Save Changes"
        Me.btnSaveAll.UseVisualStyleBackColor = True
        '
        'frmCompetenceAssessments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 571)
        Me.Controls.Add(Me.btnSaveAll)
        Me.Controls.Add(Me.tlpCA)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximumSize = New System.Drawing.Size(600, 600)
        Me.MinimumSize = New System.Drawing.Size(600, 600)
        Me.Name = "frmCompetenceAssessments"
        Me.Text = "Competence Assessment"
        Me.tlpCA.ResumeLayout(False)
        Me.tlpCA.PerformLayout()
        Me.tlpCA_Details.ResumeLayout(False)
        Me.tlpCA_Details.PerformLayout()
        Me.pnlCA_Details.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpCA As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpCA_Details As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCA_Agent As System.Windows.Forms.Label
    Friend WithEvents lbCA_Assessments As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbCA_Agents As System.Windows.Forms.ListBox
    Friend WithEvents pnlCA_Details As System.Windows.Forms.Panel
    Friend WithEvents lblCA_Details_Expires As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbCA_Details_Offices As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddChange As System.Windows.Forms.Button
    Friend WithEvents btnToday As System.Windows.Forms.Button
    Friend WithEvents datCA_Details_ValidDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblNotFound As System.Windows.Forms.Label
    Friend WithEvents btnSaveAll As System.Windows.Forms.Button
End Class
