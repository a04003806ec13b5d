<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectManagerActionPoint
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.btnSaveProject = New System.Windows.Forms.Button()
        Me.tbName = New System.Windows.Forms.TextBox()
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.pnlDates = New System.Windows.Forms.Panel()
        Me.tbStateComment = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbState = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbAgents = New System.Windows.Forms.TextBox()
        Me.lblAgents = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDeadLine = New System.Windows.Forms.TextBox()
        Me.tbCreated = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tlpMain.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlDates.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.pnlButtons, 0, 4)
        Me.tlpMain.Controls.Add(Me.tbName, 0, 0)
        Me.tlpMain.Controls.Add(Me.tbDescription, 0, 1)
        Me.tlpMain.Controls.Add(Me.pnlDates, 0, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 5
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 145.0!))
        Me.tlpMain.Size = New System.Drawing.Size(635, 387)
        Me.tlpMain.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnReturn)
        Me.pnlButtons.Controls.Add(Me.btnSaveProject)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlButtons.Location = New System.Drawing.Point(3, 335)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(629, 139)
        Me.pnlButtons.TabIndex = 6
        '
        'btnReturn
        '
        Me.btnReturn.Location = New System.Drawing.Point(506, 3)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(120, 46)
        Me.btnReturn.TabIndex = 2
        Me.btnReturn.Text = "Cancel"
        Me.btnReturn.UseVisualStyleBackColor = True
        '
        'btnSaveProject
        '
        Me.btnSaveProject.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveProject.Location = New System.Drawing.Point(3, 3)
        Me.btnSaveProject.Name = "btnSaveProject"
        Me.btnSaveProject.Size = New System.Drawing.Size(498, 46)
        Me.btnSaveProject.TabIndex = 1
        Me.btnSaveProject.Text = "Save Action Point and return to project"
        Me.btnSaveProject.UseVisualStyleBackColor = True
        '
        'tbName
        '
        Me.tbName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tbName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbName.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbName.Location = New System.Drawing.Point(3, 4)
        Me.tbName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbName.Multiline = True
        Me.tbName.Name = "tbName"
        Me.tbName.Size = New System.Drawing.Size(629, 33)
        Me.tbName.TabIndex = 0
        '
        'tbDescription
        '
        Me.tbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tbDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbDescription.Location = New System.Drawing.Point(3, 45)
        Me.tbDescription.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbDescription.Multiline = True
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(629, 95)
        Me.tbDescription.TabIndex = 1
        '
        'pnlDates
        '
        Me.pnlDates.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnlDates.Controls.Add(Me.tbStateComment)
        Me.pnlDates.Controls.Add(Me.Label5)
        Me.pnlDates.Controls.Add(Me.cbState)
        Me.pnlDates.Controls.Add(Me.Label3)
        Me.pnlDates.Controls.Add(Me.Label4)
        Me.pnlDates.Controls.Add(Me.tbAgents)
        Me.pnlDates.Controls.Add(Me.lblAgents)
        Me.pnlDates.Controls.Add(Me.Label2)
        Me.pnlDates.Controls.Add(Me.tbDeadLine)
        Me.pnlDates.Controls.Add(Me.tbCreated)
        Me.pnlDates.Controls.Add(Me.Label1)
        Me.pnlDates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDates.Location = New System.Drawing.Point(3, 147)
        Me.pnlDates.Name = "pnlDates"
        Me.pnlDates.Size = New System.Drawing.Size(629, 174)
        Me.pnlDates.TabIndex = 5
        '
        'tbStateComment
        '
        Me.tbStateComment.Location = New System.Drawing.Point(9, 106)
        Me.tbStateComment.Multiline = True
        Me.tbStateComment.Name = "tbStateComment"
        Me.tbStateComment.Size = New System.Drawing.Size(617, 59)
        Me.tbStateComment.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(298, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "If ""not started"" or ""overdue"" please comment why:"
        '
        'cbState
        '
        Me.cbState.FormattingEnabled = True
        Me.cbState.Location = New System.Drawing.Point(343, 55)
        Me.cbState.Name = "cbState"
        Me.cbState.Size = New System.Drawing.Size(169, 24)
        Me.cbState.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(294, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "State:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(71, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(243, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Insert agens abbreviations, separated by comma"
        '
        'tbAgents
        '
        Me.tbAgents.Location = New System.Drawing.Point(68, 3)
        Me.tbAgents.MaxLength = 120
        Me.tbAgents.Name = "tbAgents"
        Me.tbAgents.Size = New System.Drawing.Size(552, 23)
        Me.tbAgents.TabIndex = 5
        '
        'lblAgents
        '
        Me.lblAgents.AutoSize = True
        Me.lblAgents.Location = New System.Drawing.Point(10, 6)
        Me.lblAgents.Name = "lblAgents"
        Me.lblAgents.Size = New System.Drawing.Size(52, 16)
        Me.lblAgents.TabIndex = 4
        Me.lblAgents.Text = "Agents:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(147, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Deadline:"
        '
        'tbDeadLine
        '
        Me.tbDeadLine.Location = New System.Drawing.Point(215, 55)
        Me.tbDeadLine.MaxLength = 10
        Me.tbDeadLine.Name = "tbDeadLine"
        Me.tbDeadLine.Size = New System.Drawing.Size(73, 23)
        Me.tbDeadLine.TabIndex = 2
        '
        'tbCreated
        '
        Me.tbCreated.Location = New System.Drawing.Point(68, 55)
        Me.tbCreated.MaxLength = 10
        Me.tbCreated.Name = "tbCreated"
        Me.tbCreated.Size = New System.Drawing.Size(73, 23)
        Me.tbCreated.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Created:"
        '
        'frmProjectManagerActionPoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None ' Mono shrank the form but not its table rows, so the Save buttons fell outside
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(635, 387)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmProjectManagerActionPoint"
        Me.Text = "Action Point Details"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlDates.ResumeLayout(False)
        Me.pnlDates.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents pnlDates As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbAgents As System.Windows.Forms.TextBox
    Friend WithEvents lblAgents As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDeadLine As System.Windows.Forms.TextBox
    Friend WithEvents tbCreated As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents btnSaveProject As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbState As System.Windows.Forms.ComboBox
    Friend WithEvents tbStateComment As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
