<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWeekendPlanner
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
        Me.dgvWeekends = New System.Windows.Forms.DataGridView()
        Me.clmDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbStartDate = New System.Windows.Forms.TextBox()
        Me.tbEndDate = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnWeekend = New System.Windows.Forms.Button()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tbOutput = New System.Windows.Forms.TextBox()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.btnTestCreateWeekendBlocks = New System.Windows.Forms.Button()
        CType(Me.dgvWeekends,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tlpMain.SuspendLayout
        Me.pnlSettings.SuspendLayout
        Me.SuspendLayout
        '
        'dgvWeekends
        '
        Me.dgvWeekends.AllowUserToAddRows = false
        Me.dgvWeekends.AllowUserToDeleteRows = false
        Me.dgvWeekends.AllowUserToResizeColumns = false
        Me.dgvWeekends.AllowUserToResizeRows = false
        Me.dgvWeekends.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWeekends.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmDate})
        Me.dgvWeekends.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvWeekends.Location = New System.Drawing.Point(3, 77)
        Me.dgvWeekends.Name = "dgvWeekends"
        Me.dgvWeekends.ReadOnly = true
        Me.dgvWeekends.RowHeadersVisible = false
        Me.dgvWeekends.RowHeadersWidth = 4
        Me.dgvWeekends.Size = New System.Drawing.Size(774, 542)
        Me.dgvWeekends.TabIndex = 0
        '
        'clmDate
        '
        Me.clmDate.HeaderText = "Date"
        Me.clmDate.Name = "clmDate"
        Me.clmDate.ReadOnly = true
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(5, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Start Date:"
        '
        'tbStartDate
        '
        Me.tbStartDate.Location = New System.Drawing.Point(82, 11)
        Me.tbStartDate.MaxLength = 10
        Me.tbStartDate.Name = "tbStartDate"
        Me.tbStartDate.Size = New System.Drawing.Size(77, 23)
        Me.tbStartDate.TabIndex = 1
        Me.tbStartDate.Text = "01.01.2018"
        Me.tbStartDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbEndDate
        '
        Me.tbEndDate.Location = New System.Drawing.Point(82, 40)
        Me.tbEndDate.MaxLength = 10
        Me.tbEndDate.Name = "tbEndDate"
        Me.tbEndDate.Size = New System.Drawing.Size(77, 23)
        Me.tbEndDate.TabIndex = 2
        Me.tbEndDate.Text = "31.12.2018"
        Me.tbEndDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "End Date:"
        '
        'btnWeekend
        '
        Me.btnWeekend.Location = New System.Drawing.Point(173, 11)
        Me.btnWeekend.Name = "btnWeekend"
        Me.btnWeekend.Size = New System.Drawing.Size(118, 52)
        Me.btnWeekend.TabIndex = 4
        Me.btnWeekend.Text = "Create Weekend grid"
        Me.btnWeekend.UseVisualStyleBackColor = true
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlpMain.Controls.Add(Me.tbOutput, 0, 2)
        Me.tlpMain.Controls.Add(Me.pnlSettings, 0, 0)
        Me.tlpMain.Controls.Add(Me.dgvWeekends, 0, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 74!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 103!))
        Me.tlpMain.Size = New System.Drawing.Size(780, 725)
        Me.tlpMain.TabIndex = 2
        '
        'tbOutput
        '
        Me.tbOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbOutput.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tbOutput.Location = New System.Drawing.Point(3, 625)
        Me.tbOutput.Multiline = true
        Me.tbOutput.Name = "tbOutput"
        Me.tbOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbOutput.Size = New System.Drawing.Size(774, 97)
        Me.tbOutput.TabIndex = 5
        '
        'pnlSettings
        '
        Me.pnlSettings.Controls.Add(Me.btnTestCreateWeekendBlocks)
        Me.pnlSettings.Controls.Add(Me.btnWeekend)
        Me.pnlSettings.Controls.Add(Me.Label2)
        Me.pnlSettings.Controls.Add(Me.Label1)
        Me.pnlSettings.Controls.Add(Me.tbEndDate)
        Me.pnlSettings.Controls.Add(Me.tbStartDate)
        Me.pnlSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSettings.Location = New System.Drawing.Point(3, 3)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(774, 68)
        Me.pnlSettings.TabIndex = 3
        '
        'btnTestCreateWeekendBlocks
        '
        Me.btnTestCreateWeekendBlocks.Location = New System.Drawing.Point(322, 13)
        Me.btnTestCreateWeekendBlocks.Name = "btnTestCreateWeekendBlocks"
        Me.btnTestCreateWeekendBlocks.Size = New System.Drawing.Size(130, 45)
        Me.btnTestCreateWeekendBlocks.TabIndex = 5
        Me.btnTestCreateWeekendBlocks.Text = "test: Weekend blocks"
        Me.btnTestCreateWeekendBlocks.UseVisualStyleBackColor = true
        '
        'frmWeekendPlanner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 725)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmWeekendPlanner"
        Me.Text = "frmWeekendPlanner"
        CType(Me.dgvWeekends,System.ComponentModel.ISupportInitialize).EndInit
        Me.tlpMain.ResumeLayout(false)
        Me.tlpMain.PerformLayout
        Me.pnlSettings.ResumeLayout(false)
        Me.pnlSettings.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents dgvWeekends As System.Windows.Forms.DataGridView
    Friend WithEvents btnWeekend As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbEndDate As System.Windows.Forms.TextBox
    Friend WithEvents tbStartDate As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents clmDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents tbOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnTestCreateWeekendBlocks As System.Windows.Forms.Button
End Class
