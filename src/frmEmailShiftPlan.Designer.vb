<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailShiftPlan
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
        Me.dgvEMail = New System.Windows.Forms.DataGridView()
        Me.tlpEmail = New System.Windows.Forms.TableLayoutPanel()
        Me.flpSelectionButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPDFAll = New System.Windows.Forms.Button()
        Me.btnPDFNone = New System.Windows.Forms.Button()
        Me.btnPDFInvert = New System.Windows.Forms.Button()
        Me.btnXLSXAll = New System.Windows.Forms.Button()
        Me.btnXLSXNone = New System.Windows.Forms.Button()
        Me.btnXLSXInvert = New System.Windows.Forms.Button()
        Me.btnSendAll = New System.Windows.Forms.Button()
        Me.btnSendNone = New System.Windows.Forms.Button()
        Me.btnSendInvert = New System.Windows.Forms.Button()
        Me.flpAdditionalText = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbSelAgentName = New System.Windows.Forms.Label()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCreatePDF = New System.Windows.Forms.Button()
        Me.btnCreateXLSX = New System.Windows.Forms.Button()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.btnRecreate = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tbAdditionalText = New System.Windows.Forms.TextBox()
        Me.timFileCheck = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgvEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpEmail.SuspendLayout()
        Me.flpSelectionButtons.SuspendLayout()
        Me.flpAdditionalText.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvEMail
        '
        Me.dgvEMail.AllowUserToAddRows = False
        Me.dgvEMail.AllowUserToDeleteRows = False
        Me.dgvEMail.AllowUserToResizeColumns = False
        Me.dgvEMail.AllowUserToResizeRows = False
        Me.dgvEMail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEMail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEMail.Location = New System.Drawing.Point(3, 4)
        Me.dgvEMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvEMail.MultiSelect = False
        Me.dgvEMail.Name = "dgvEMail"
        Me.dgvEMail.RowHeadersVisible = False
        Me.dgvEMail.Size = New System.Drawing.Size(1200, 430)
        Me.dgvEMail.TabIndex = 0
        '
        'tlpEmail
        '
        Me.tlpEmail.ColumnCount = 1
        Me.tlpEmail.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpEmail.Controls.Add(Me.flpSelectionButtons, 0, 1)
        Me.tlpEmail.Controls.Add(Me.flpAdditionalText, 0, 2)
        Me.tlpEmail.Controls.Add(Me.flpButtons, 0, 4)
        Me.tlpEmail.Controls.Add(Me.tbAdditionalText, 0, 3)
        Me.tlpEmail.Controls.Add(Me.dgvEMail, 0, 0)
        Me.tlpEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpEmail.Location = New System.Drawing.Point(0, 0)
        Me.tlpEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tlpEmail.Name = "tlpEmail"
        Me.tlpEmail.RowCount = 5
        Me.tlpEmail.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpEmail.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.tlpEmail.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpEmail.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpEmail.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.tlpEmail.Size = New System.Drawing.Size(1206, 620)
        Me.tlpEmail.TabIndex = 1
        '
        'flpSelectionButtons
        '
        Me.flpSelectionButtons.Controls.Add(Me.btnPDFAll)
        Me.flpSelectionButtons.Controls.Add(Me.btnPDFNone)
        Me.flpSelectionButtons.Controls.Add(Me.btnPDFInvert)
        Me.flpSelectionButtons.Controls.Add(Me.btnXLSXAll)
        Me.flpSelectionButtons.Controls.Add(Me.btnXLSXNone)
        Me.flpSelectionButtons.Controls.Add(Me.btnXLSXInvert)
        Me.flpSelectionButtons.Controls.Add(Me.btnSendAll)
        Me.flpSelectionButtons.Controls.Add(Me.btnSendNone)
        Me.flpSelectionButtons.Controls.Add(Me.btnSendInvert)
        Me.flpSelectionButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpSelectionButtons.Location = New System.Drawing.Point(3, 442)
        Me.flpSelectionButtons.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.flpSelectionButtons.Name = "flpSelectionButtons"
        Me.flpSelectionButtons.Size = New System.Drawing.Size(1200, 30)
        Me.flpSelectionButtons.TabIndex = 3
        '
        'btnPDFAll
        '
        Me.btnPDFAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPDFAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPDFAll.Location = New System.Drawing.Point(3, 3)
        Me.btnPDFAll.Name = "btnPDFAll"
        Me.btnPDFAll.Size = New System.Drawing.Size(123, 24)
        Me.btnPDFAll.TabIndex = 0
        Me.btnPDFAll.Text = "Create PDF: Select All"
        Me.btnPDFAll.UseVisualStyleBackColor = False
        '
        'btnPDFNone
        '
        Me.btnPDFNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPDFNone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPDFNone.Location = New System.Drawing.Point(132, 3)
        Me.btnPDFNone.Name = "btnPDFNone"
        Me.btnPDFNone.Size = New System.Drawing.Size(136, 24)
        Me.btnPDFNone.TabIndex = 1
        Me.btnPDFNone.Text = "Create PDF: Select None"
        Me.btnPDFNone.UseVisualStyleBackColor = False
        '
        'btnPDFInvert
        '
        Me.btnPDFInvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPDFInvert.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPDFInvert.Location = New System.Drawing.Point(274, 3)
        Me.btnPDFInvert.Name = "btnPDFInvert"
        Me.btnPDFInvert.Size = New System.Drawing.Size(136, 24)
        Me.btnPDFInvert.TabIndex = 2
        Me.btnPDFInvert.Text = "Create PDF: Invert sel."
        Me.btnPDFInvert.UseVisualStyleBackColor = False
        '
        'btnXLSXAll
        '
        Me.btnXLSXAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnXLSXAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXLSXAll.Location = New System.Drawing.Point(416, 3)
        Me.btnXLSXAll.Name = "btnXLSXAll"
        Me.btnXLSXAll.Size = New System.Drawing.Size(123, 24)
        Me.btnXLSXAll.TabIndex = 6
        Me.btnXLSXAll.Text = "CreateXLSX: Select All"
        Me.btnXLSXAll.UseVisualStyleBackColor = False
        '
        'btnXLSXNone
        '
        Me.btnXLSXNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnXLSXNone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXLSXNone.Location = New System.Drawing.Point(545, 3)
        Me.btnXLSXNone.Name = "btnXLSXNone"
        Me.btnXLSXNone.Size = New System.Drawing.Size(146, 24)
        Me.btnXLSXNone.TabIndex = 7
        Me.btnXLSXNone.Text = "Create XLSX: Select None"
        Me.btnXLSXNone.UseVisualStyleBackColor = False
        '
        'btnXLSXInvert
        '
        Me.btnXLSXInvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnXLSXInvert.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXLSXInvert.Location = New System.Drawing.Point(697, 3)
        Me.btnXLSXInvert.Name = "btnXLSXInvert"
        Me.btnXLSXInvert.Size = New System.Drawing.Size(136, 24)
        Me.btnXLSXInvert.TabIndex = 8
        Me.btnXLSXInvert.Text = "Create XLSX: Invert sel."
        Me.btnXLSXInvert.UseVisualStyleBackColor = False
        '
        'btnSendAll
        '
        Me.btnSendAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSendAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSendAll.Location = New System.Drawing.Point(839, 3)
        Me.btnSendAll.Name = "btnSendAll"
        Me.btnSendAll.Size = New System.Drawing.Size(92, 24)
        Me.btnSendAll.TabIndex = 3
        Me.btnSendAll.Text = "Send: Select All"
        Me.btnSendAll.UseVisualStyleBackColor = False
        '
        'btnSendNone
        '
        Me.btnSendNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSendNone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSendNone.Location = New System.Drawing.Point(937, 3)
        Me.btnSendNone.Name = "btnSendNone"
        Me.btnSendNone.Size = New System.Drawing.Size(106, 24)
        Me.btnSendNone.TabIndex = 4
        Me.btnSendNone.Text = "Send: Select None"
        Me.btnSendNone.UseVisualStyleBackColor = False
        '
        'btnSendInvert
        '
        Me.btnSendInvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSendInvert.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSendInvert.Location = New System.Drawing.Point(1049, 3)
        Me.btnSendInvert.Name = "btnSendInvert"
        Me.btnSendInvert.Size = New System.Drawing.Size(99, 24)
        Me.btnSendInvert.TabIndex = 5
        Me.btnSendInvert.Text = "Send: Invert sel."
        Me.btnSendInvert.UseVisualStyleBackColor = False
        '
        'flpAdditionalText
        '
        Me.flpAdditionalText.Controls.Add(Me.Label1)
        Me.flpAdditionalText.Controls.Add(Me.lbSelAgentName)
        Me.flpAdditionalText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpAdditionalText.Location = New System.Drawing.Point(3, 479)
        Me.flpAdditionalText.Name = "flpAdditionalText"
        Me.flpAdditionalText.Size = New System.Drawing.Size(1200, 20)
        Me.flpAdditionalText.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Additional text for:"
        '
        'lbSelAgentName
        '
        Me.lbSelAgentName.AutoSize = True
        Me.lbSelAgentName.Location = New System.Drawing.Point(123, 3)
        Me.lbSelAgentName.Margin = New System.Windows.Forms.Padding(3)
        Me.lbSelAgentName.Name = "lbSelAgentName"
        Me.lbSelAgentName.Size = New System.Drawing.Size(13, 16)
        Me.lbSelAgentName.TabIndex = 1
        Me.lbSelAgentName.Text = "-"
        '
        'flpButtons
        '
        Me.flpButtons.Controls.Add(Me.btnCreatePDF)
        Me.flpButtons.Controls.Add(Me.btnCreateXLSX)
        Me.flpButtons.Controls.Add(Me.btnEmail)
        Me.flpButtons.Controls.Add(Me.btnRecreate)
        Me.flpButtons.Controls.Add(Me.btnSave)
        Me.flpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpButtons.Location = New System.Drawing.Point(3, 566)
        Me.flpButtons.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(1200, 50)
        Me.flpButtons.TabIndex = 1
        '
        'btnCreatePDF
        '
        Me.btnCreatePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCreatePDF.Location = New System.Drawing.Point(3, 3)
        Me.btnCreatePDF.Name = "btnCreatePDF"
        Me.btnCreatePDF.Size = New System.Drawing.Size(123, 45)
        Me.btnCreatePDF.TabIndex = 0
        Me.btnCreatePDF.Text = "Create selected PDF files"
        Me.btnCreatePDF.UseVisualStyleBackColor = False
        '
        'btnCreateXLSX
        '
        Me.btnCreateXLSX.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCreateXLSX.Location = New System.Drawing.Point(132, 3)
        Me.btnCreateXLSX.Name = "btnCreateXLSX"
        Me.btnCreateXLSX.Size = New System.Drawing.Size(123, 45)
        Me.btnCreateXLSX.TabIndex = 4
        Me.btnCreateXLSX.Text = "Create selected XLSX files"
        Me.btnCreateXLSX.UseVisualStyleBackColor = False
        '
        'btnEmail
        '
        Me.btnEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEmail.Location = New System.Drawing.Point(261, 3)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(123, 45)
        Me.btnEmail.TabIndex = 3
        Me.btnEmail.Text = "Email selected"
        Me.btnEmail.UseVisualStyleBackColor = False
        '
        'btnRecreate
        '
        Me.btnRecreate.Location = New System.Drawing.Point(390, 3)
        Me.btnRecreate.Name = "btnRecreate"
        Me.btnRecreate.Size = New System.Drawing.Size(99, 45)
        Me.btnRecreate.TabIndex = 1
        Me.btnRecreate.Text = "Recreate complete list"
        Me.btnRecreate.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(495, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(99, 45)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save Data"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'tbAdditionalText
        '
        Me.tbAdditionalText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbAdditionalText.Location = New System.Drawing.Point(3, 505)
        Me.tbAdditionalText.Multiline = True
        Me.tbAdditionalText.Name = "tbAdditionalText"
        Me.tbAdditionalText.Size = New System.Drawing.Size(1200, 54)
        Me.tbAdditionalText.TabIndex = 1
        '
        'timFileCheck
        '
        Me.timFileCheck.Enabled = True
        Me.timFileCheck.Interval = 5000
        '
        'frmEmailShiftPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1206, 620)
        Me.Controls.Add(Me.tlpEmail)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmEmailShiftPlan"
        Me.Text = "Create PDF files and send emails to the agents."
        CType(Me.dgvEMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpEmail.ResumeLayout(False)
        Me.tlpEmail.PerformLayout()
        Me.flpSelectionButtons.ResumeLayout(False)
        Me.flpAdditionalText.ResumeLayout(False)
        Me.flpAdditionalText.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvEMail As System.Windows.Forms.DataGridView
    Friend WithEvents tlpEmail As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnCreatePDF As System.Windows.Forms.Button
    Friend WithEvents tbAdditionalText As System.Windows.Forms.TextBox
    Friend WithEvents flpAdditionalText As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRecreate As System.Windows.Forms.Button
    Friend WithEvents lbSelAgentName As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents flpSelectionButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnPDFAll As System.Windows.Forms.Button
    Friend WithEvents btnPDFNone As System.Windows.Forms.Button
    Friend WithEvents btnPDFInvert As System.Windows.Forms.Button
    Friend WithEvents btnSendAll As System.Windows.Forms.Button
    Friend WithEvents btnSendNone As System.Windows.Forms.Button
    Friend WithEvents btnSendInvert As System.Windows.Forms.Button
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents timFileCheck As System.Windows.Forms.Timer
    Friend WithEvents btnXLSXAll As System.Windows.Forms.Button
    Friend WithEvents btnXLSXNone As System.Windows.Forms.Button
    Friend WithEvents btnXLSXInvert As System.Windows.Forms.Button
    Friend WithEvents btnCreateXLSX As System.Windows.Forms.Button
End Class
