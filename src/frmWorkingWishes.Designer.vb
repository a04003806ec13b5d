<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkingWishes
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
        Me.sstWorkingWishes = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLogin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.flpDays = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMainTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.tslLoggedUsers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sstWorkingWishes.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'sstWorkingWishes
        '
        Me.sstWorkingWishes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tslLogin, Me.tslChangeUser, Me.tslLoggedUsers})
        Me.sstWorkingWishes.Location = New System.Drawing.Point(0, 590)
        Me.sstWorkingWishes.Name = "sstWorkingWishes"
        Me.sstWorkingWishes.Size = New System.Drawing.Size(526, 24)
        Me.sstWorkingWishes.TabIndex = 0
        Me.sstWorkingWishes.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(33, 19)
        Me.ToolStripStatusLabel1.Text = "User:"
        '
        'tslLogin
        '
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
        'flpDays
        '
        Me.flpDays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpDays.Location = New System.Drawing.Point(3, 76)
        Me.flpDays.Name = "flpDays"
        Me.flpDays.Size = New System.Drawing.Size(520, 467)
        Me.flpDays.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblMainTitle, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.flpDays, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDescription, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.flpButtons, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(526, 590)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lblMainTitle
        '
        Me.lblMainTitle.AutoSize = True
        Me.lblMainTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMainTitle.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblMainTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMainTitle.Name = "lblMainTitle"
        Me.lblMainTitle.Size = New System.Drawing.Size(520, 38)
        Me.lblMainTitle.TabIndex = 0
        Me.lblMainTitle.Text = "End of Year Working Wishes"
        Me.lblMainTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(3, 47)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(510, 16)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Please insert here the working sifts you're willing to work during the end of yea" & _
            "r period."
        '
        'flpButtons
        '
        Me.flpButtons.Controls.Add(Me.btnOk)
        Me.flpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpButtons.Location = New System.Drawing.Point(3, 549)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(520, 38)
        Me.flpButtons.TabIndex = 2
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(3, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(151, 32)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "Accept and close"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'tslLoggedUsers
        '
        Me.tslLoggedUsers.Name = "tslLoggedUsers"
        Me.tslLoggedUsers.Size = New System.Drawing.Size(119, 19)
        Me.tslLoggedUsers.Text = "ToolStripStatusLabel2"
        '
        'frmWorkingWishes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 614)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.sstWorkingWishes)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmWorkingWishes"
        Me.Text = "End of year working wishes"
        Me.sstWorkingWishes.ResumeLayout(False)
        Me.sstWorkingWishes.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sstWorkingWishes As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslLogin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents flpDays As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMainTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents tslLoggedUsers As System.Windows.Forms.ToolStripStatusLabel
End Class
