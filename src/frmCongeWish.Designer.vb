<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCongeWish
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCongeWish))
        Me.Panel0 = New System.Windows.Forms.Panel()
        Me.tlpShiftPlans = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnForward = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbCongeDisplayFilter = New System.Windows.Forms.ComboBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.sstConge = New System.Windows.Forms.StatusStrip()
        Me.tslConge1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslCongeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslLoggedUsers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslMaster = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.flpTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlCongeFilter = New System.Windows.Forms.Panel()
        Me.btnSaveChanges = New System.Windows.Forms.Button()
        Me.lblCongeInfo = New System.Windows.Forms.Label()
        Me.lblCongeCount = New System.Windows.Forms.Label()
        Me.btnTools = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.imgCongeWish = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpShiftPlans.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.sstConge.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.flpTop.SuspendLayout()
        Me.pnlCongeFilter.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel0
        '
        Me.Panel0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel0.Location = New System.Drawing.Point(3, 3)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(394, 528)
        Me.Panel0.TabIndex = 1
        '
        'tlpShiftPlans
        '
        Me.tlpShiftPlans.ColumnCount = 3
        Me.tlpShiftPlans.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.tlpShiftPlans.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.tlpShiftPlans.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 1022.0!))
        Me.tlpShiftPlans.Controls.Add(Me.Panel2, 2, 0)
        Me.tlpShiftPlans.Controls.Add(Me.Panel1, 1, 0)
        Me.tlpShiftPlans.Controls.Add(Me.Panel0, 0, 0)
        Me.tlpShiftPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpShiftPlans.Location = New System.Drawing.Point(3, 73)
        Me.tlpShiftPlans.Name = "tlpShiftPlans"
        Me.tlpShiftPlans.RowCount = 1
        Me.tlpShiftPlans.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpShiftPlans.Size = New System.Drawing.Size(1822, 534)
        Me.tlpShiftPlans.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(803, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1016, 528)
        Me.Panel2.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(403, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(394, 528)
        Me.Panel1.TabIndex = 3
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 1)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(40, 16)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "Title:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.btnBack)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.btnForward)
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(221, 58)
        Me.Panel3.TabIndex = 11
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(6, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(59, 43)
        Me.btnBack.TabIndex = 5
        Me.btnBack.Text = "<"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(67, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 19)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Navigate"
        '
        'btnForward
        '
        Me.btnForward.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnForward.Location = New System.Drawing.Point(155, 6)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(59, 43)
        Me.btnForward.TabIndex = 6
        Me.btnForward.Text = ">"
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Display filer:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbCongeDisplayFilter
        '
        Me.cbCongeDisplayFilter.BackColor = System.Drawing.Color.White
        Me.cbCongeDisplayFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCongeDisplayFilter.FormattingEnabled = True
        Me.cbCongeDisplayFilter.Location = New System.Drawing.Point(6, 28)
        Me.cbCongeDisplayFilter.Name = "cbCongeDisplayFilter"
        Me.cbCongeDisplayFilter.Size = New System.Drawing.Size(193, 24)
        Me.cbCongeDisplayFilter.TabIndex = 10
        '
        'lblComment
        '
        Me.lblComment.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComment.Location = New System.Drawing.Point(3, 36)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(556, 20)
        Me.lblComment.TabIndex = 7
        Me.lblComment.Text = "Comment:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sstConge
        '
        Me.sstConge.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslConge1, Me.tslCongeUser, Me.tslChangeUser, Me.tslLoggedUsers, Me.tsslMaster})
        Me.sstConge.Location = New System.Drawing.Point(0, 610)
        Me.sstConge.Name = "sstConge"
        Me.sstConge.Size = New System.Drawing.Size(1828, 24)
        Me.sstConge.TabIndex = 4
        Me.sstConge.Text = "StatusStrip1"
        '
        'tslConge1
        '
        Me.tslConge1.Name = "tslConge1"
        Me.tslConge1.Size = New System.Drawing.Size(33, 19)
        Me.tslConge1.Text = "User:"
        '
        'tslCongeUser
        '
        Me.tslCongeUser.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslCongeUser.Name = "tslCongeUser"
        Me.tslCongeUser.Size = New System.Drawing.Size(12, 19)
        Me.tslCongeUser.Text = "-"
        '
        'tslChangeUser
        '
        Me.tslChangeUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tslChangeUser.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslChangeUser.Name = "tslChangeUser"
        Me.tslChangeUser.Size = New System.Drawing.Size(78, 19)
        Me.tslChangeUser.Text = "Change User"
        '
        'tslLoggedUsers
        '
        Me.tslLoggedUsers.Name = "tslLoggedUsers"
        Me.tslLoggedUsers.Size = New System.Drawing.Size(119, 19)
        Me.tslLoggedUsers.Text = "ToolStripStatusLabel1"
        '
        'tsslMaster
        '
        Me.tsslMaster.Name = "tsslMaster"
        Me.tsslMaster.Size = New System.Drawing.Size(104, 19)
        Me.tsslMaster.Text = "Offscreen Congés:"
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.tlpShiftPlans, 0, 1)
        Me.tlpMain.Controls.Add(Me.flpTop, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1828, 610)
        Me.tlpMain.TabIndex = 7
        '
        'flpTop
        '
        Me.flpTop.Controls.Add(Me.Panel3)
        Me.flpTop.Controls.Add(Me.pnlCongeFilter)
        Me.flpTop.Controls.Add(Me.btnSaveChanges)
        Me.flpTop.Controls.Add(Me.lblCongeInfo)
        Me.flpTop.Controls.Add(Me.lblCongeCount)
        Me.flpTop.Controls.Add(Me.btnTools)
        Me.flpTop.Controls.Add(Me.Panel4)
        Me.flpTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpTop.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpTop.Location = New System.Drawing.Point(3, 3)
        Me.flpTop.Name = "flpTop"
        Me.flpTop.Size = New System.Drawing.Size(1822, 64)
        Me.flpTop.TabIndex = 4
        '
        'pnlCongeFilter
        '
        Me.pnlCongeFilter.BackColor = System.Drawing.Color.White
        Me.pnlCongeFilter.Controls.Add(Me.Label1)
        Me.pnlCongeFilter.Controls.Add(Me.cbCongeDisplayFilter)
        Me.pnlCongeFilter.Location = New System.Drawing.Point(230, 3)
        Me.pnlCongeFilter.Name = "pnlCongeFilter"
        Me.pnlCongeFilter.Size = New System.Drawing.Size(204, 58)
        Me.pnlCongeFilter.TabIndex = 16
        Me.pnlCongeFilter.Visible = False
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSaveChanges.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveChanges.Location = New System.Drawing.Point(440, 3)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.Size = New System.Drawing.Size(97, 58)
        Me.btnSaveChanges.TabIndex = 17
        Me.btnSaveChanges.Text = "Save Changes"
        Me.btnSaveChanges.UseVisualStyleBackColor = False
        Me.btnSaveChanges.Visible = False
        '
        'lblCongeInfo
        '
        Me.lblCongeInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCongeInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCongeInfo.ForeColor = System.Drawing.Color.Red
        Me.lblCongeInfo.Location = New System.Drawing.Point(543, 3)
        Me.lblCongeInfo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCongeInfo.Name = "lblCongeInfo"
        Me.lblCongeInfo.Size = New System.Drawing.Size(129, 55)
        Me.lblCongeInfo.TabIndex = 15
        Me.lblCongeInfo.Text = "Congé info"
        Me.lblCongeInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCongeInfo.Visible = False
        '
        'lblCongeCount
        '
        Me.lblCongeCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCongeCount.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCongeCount.Location = New System.Drawing.Point(678, 3)
        Me.lblCongeCount.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCongeCount.Name = "lblCongeCount"
        Me.lblCongeCount.Size = New System.Drawing.Size(189, 55)
        Me.lblCongeCount.TabIndex = 18
        Me.lblCongeCount.Text = "Congé left: XXd"
        Me.lblCongeCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTools
        '
        Me.btnTools.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTools.Location = New System.Drawing.Point(873, 3)
        Me.btnTools.Name = "btnTools"
        Me.btnTools.Size = New System.Drawing.Size(97, 58)
        Me.btnTools.TabIndex = 14
        Me.btnTools.Text = "Tools && Rules"
        Me.btnTools.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblPeriod)
        Me.Panel4.Controls.Add(Me.lblTitle)
        Me.Panel4.Controls.Add(Me.lblComment)
        Me.Panel4.Location = New System.Drawing.Point(976, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(573, 58)
        Me.Panel4.TabIndex = 13
        '
        'lblPeriod
        '
        Me.lblPeriod.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(3, 20)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(556, 17)
        Me.lblPeriod.TabIndex = 13
        Me.lblPeriod.Text = "Period:"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgCongeWish
        '
        Me.imgCongeWish.ImageStream = CType(resources.GetObject("imgCongeWish.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgCongeWish.TransparentColor = System.Drawing.Color.Lime
        Me.imgCongeWish.Images.SetKeyName(0, "setcongestart.bmp")
        Me.imgCongeWish.Images.SetKeyName(1, "setcongeend.bmp")
        Me.imgCongeWish.Images.SetKeyName(2, "movecongestart.bmp")
        Me.imgCongeWish.Images.SetKeyName(3, "movecongeend.bmp")
        Me.imgCongeWish.Images.SetKeyName(4, "deletecongeday.bmp")
        Me.imgCongeWish.Images.SetKeyName(5, "deleteconge.bmp")
        Me.imgCongeWish.Images.SetKeyName(6, "comment.bmp")
        Me.imgCongeWish.Images.SetKeyName(7, "hodpendingconge.bmp")
        Me.imgCongeWish.Images.SetKeyName(8, "hodongoingconge.bmp")
        Me.imgCongeWish.Images.SetKeyName(9, "hodacceptconge.bmp")
        Me.imgCongeWish.Images.SetKeyName(10, "hoddeclineconge.bmp")
        Me.imgCongeWish.Images.SetKeyName(11, "divideconge.bmp")
        Me.imgCongeWish.Images.SetKeyName(12, "setcetcongestart.bmp")
        Me.imgCongeWish.Images.SetKeyName(13, "singleday.bmp")
        Me.imgCongeWish.Images.SetKeyName(14, "singledaycet.bmp")
        Me.imgCongeWish.Images.SetKeyName(15, "availabilities.bmp")
        '
        'frmCongeWish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1828, 634)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.sstConge)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCongeWish"
        Me.Text = "Conge Manager"
        Me.tlpShiftPlans.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.sstConge.ResumeLayout(False)
        Me.sstConge.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.flpTop.ResumeLayout(False)
        Me.pnlCongeFilter.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel0 As System.Windows.Forms.Panel
    Friend WithEvents tlpShiftPlans As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents sstConge As System.Windows.Forms.StatusStrip
    Friend WithEvents tslConge1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslCongeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnForward As System.Windows.Forms.Button
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents imgCongeWish As System.Windows.Forms.ImageList
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbCongeDisplayFilter As System.Windows.Forms.ComboBox
    Friend WithEvents flpTop As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnTools As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblCongeInfo As System.Windows.Forms.Label
    Friend WithEvents pnlCongeFilter As System.Windows.Forms.Panel
    Friend WithEvents tsslMaster As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSaveChanges As System.Windows.Forms.Button
    Friend WithEvents tslLoggedUsers As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCongeCount As System.Windows.Forms.Label
End Class
