<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsers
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tlpUsers = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbUsers = New System.Windows.Forms.ListBox()
        Me.tbHoursPerWeek = New System.Windows.Forms.TrackBar()
        Me.tlpUserDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHours = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tlpUsers.SuspendLayout()
        CType(Me.tbHoursPerWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpUserDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tlpUsers)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tlpUserDetails)
        Me.SplitContainer1.Size = New System.Drawing.Size(939, 490)
        Me.SplitContainer1.SplitterDistance = 269
        Me.SplitContainer1.TabIndex = 0
        '
        'tlpUsers
        '
        Me.tlpUsers.ColumnCount = 1
        Me.tlpUsers.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpUsers.Controls.Add(Me.Label1, 0, 0)
        Me.tlpUsers.Controls.Add(Me.lbUsers, 0, 1)
        Me.tlpUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpUsers.Location = New System.Drawing.Point(0, 0)
        Me.tlpUsers.Name = "tlpUsers"
        Me.tlpUsers.RowCount = 2
        Me.tlpUsers.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.122449!))
        Me.tlpUsers.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 93.87755!))
        Me.tlpUsers.Size = New System.Drawing.Size(269, 490)
        Me.tlpUsers.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "List of users (Click for details):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbUsers
        '
        Me.lbUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbUsers.FormattingEnabled = True
        Me.lbUsers.ItemHeight = 16
        Me.lbUsers.Location = New System.Drawing.Point(3, 32)
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.Size = New System.Drawing.Size(263, 455)
        Me.lbUsers.TabIndex = 1
        '
        'tbHoursPerWeek
        '
        Me.tbHoursPerWeek.LargeChange = 1
        Me.tbHoursPerWeek.Location = New System.Drawing.Point(123, 3)
        Me.tbHoursPerWeek.Maximum = 4
        Me.tbHoursPerWeek.Name = "tbHoursPerWeek"
        Me.tbHoursPerWeek.Size = New System.Drawing.Size(423, 39)
        Me.tbHoursPerWeek.TabIndex = 0
        '
        'tlpUserDetails
        '
        Me.tlpUserDetails.ColumnCount = 3
        Me.tlpUserDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpUserDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUserDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tlpUserDetails.Controls.Add(Me.lblHours, 2, 0)
        Me.tlpUserDetails.Controls.Add(Me.Label2, 0, 0)
        Me.tlpUserDetails.Controls.Add(Me.tbHoursPerWeek, 1, 0)
        Me.tlpUserDetails.Location = New System.Drawing.Point(25, 207)
        Me.tlpUserDetails.Name = "tlpUserDetails"
        Me.tlpUserDetails.RowCount = 2
        Me.tlpUserDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpUserDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpUserDetails.Size = New System.Drawing.Size(629, 148)
        Me.tlpUserDetails.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 39)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Working hours per week:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHours
        '
        Me.lblHours.AutoSize = True
        Me.lblHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHours.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHours.Location = New System.Drawing.Point(552, 3)
        Me.lblHours.Margin = New System.Windows.Forms.Padding(3)
        Me.lblHours.Name = "lblHours"
        Me.lblHours.Size = New System.Drawing.Size(74, 39)
        Me.lblHours.TabIndex = 1
        Me.lblHours.Text = "-"
        Me.lblHours.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 490)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmUsers"
        Me.Text = "frmUsers"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tlpUsers.ResumeLayout(False)
        Me.tlpUsers.PerformLayout()
        CType(Me.tbHoursPerWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpUserDetails.ResumeLayout(False)
        Me.tlpUserDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tlpUsers As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbUsers As System.Windows.Forms.ListBox
    Friend WithEvents tbHoursPerWeek As System.Windows.Forms.TrackBar
    Friend WithEvents tlpUserDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblHours As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
