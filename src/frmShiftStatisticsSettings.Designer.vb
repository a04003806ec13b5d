<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShiftStatisticsSettings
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
        Me.dgvShiftQuerySettings = New System.Windows.Forms.DataGridView()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnAddCounter = New System.Windows.Forms.Button()
        Me.btnRemoveCounter = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.dgvShiftQuerySettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvShiftQuerySettings
        '
        Me.dgvShiftQuerySettings.AllowUserToAddRows = False
        Me.dgvShiftQuerySettings.AllowUserToDeleteRows = False
        Me.dgvShiftQuerySettings.AllowUserToResizeRows = False
        Me.dgvShiftQuerySettings.BackgroundColor = System.Drawing.Color.White
        Me.dgvShiftQuerySettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShiftQuerySettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvShiftQuerySettings.Location = New System.Drawing.Point(0, 0)
        Me.dgvShiftQuerySettings.Name = "dgvShiftQuerySettings"
        Me.dgvShiftQuerySettings.RowHeadersVisible = False
        Me.dgvShiftQuerySettings.Size = New System.Drawing.Size(784, 511)
        Me.dgvShiftQuerySettings.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnAddCounter)
        Me.pnlButtons.Controls.Add(Me.btnRemoveCounter)
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 511)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(784, 50)
        Me.pnlButtons.TabIndex = 1
        '
        'btnAddCounter
        '
        Me.btnAddCounter.Location = New System.Drawing.Point(12, 9)
        Me.btnAddCounter.Name = "btnAddCounter"
        Me.btnAddCounter.Size = New System.Drawing.Size(120, 32)
        Me.btnAddCounter.TabIndex = 0
        Me.btnAddCounter.Text = "add counter"
        Me.btnAddCounter.UseVisualStyleBackColor = True
        '
        'btnRemoveCounter
        '
        Me.btnRemoveCounter.Location = New System.Drawing.Point(138, 9)
        Me.btnRemoveCounter.Name = "btnRemoveCounter"
        Me.btnRemoveCounter.Size = New System.Drawing.Size(120, 32)
        Me.btnRemoveCounter.TabIndex = 1
        Me.btnRemoveCounter.Text = "remove counter"
        Me.btnRemoveCounter.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(526, 9)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(120, 32)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(652, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmShiftStatisticsSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.dgvShiftQuerySettings)
        Me.Controls.Add(Me.pnlButtons)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmShiftStatisticsSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shift counter settings"
        CType(Me.dgvShiftQuerySettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvShiftQuerySettings As System.Windows.Forms.DataGridView
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnAddCounter As System.Windows.Forms.Button
    Friend WithEvents btnRemoveCounter As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
