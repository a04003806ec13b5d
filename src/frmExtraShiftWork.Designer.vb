<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtraShiftWork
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
        Me.lblMainTitle = New System.Windows.Forms.Label()
        Me.lblSubTitle = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lbExtraWorkList = New System.Windows.Forms.ListBox()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.lblMinutes = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAddasNew = New System.Windows.Forms.Button()
        Me.btnclear = New System.Windows.Forms.Button()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.tbComment = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbWorkMinutes = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbShiftSelect = New System.Windows.Forms.ComboBox()
        Me.datWorkDate = New System.Windows.Forms.DateTimePicker()
        Me.cbAgentSelect = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNoShift = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.btnSave, 0, 3)
        Me.tlpMain.Controls.Add(Me.lblMainTitle, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblSubTitle, 0, 1)
        Me.tlpMain.Controls.Add(Me.SplitContainer1, 0, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 4
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 438.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpMain.Size = New System.Drawing.Size(606, 571)
        Me.tlpMain.TabIndex = 0
        '
        'lblMainTitle
        '
        Me.lblMainTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMainTitle.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblMainTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMainTitle.Name = "lblMainTitle"
        Me.lblMainTitle.Size = New System.Drawing.Size(600, 32)
        Me.lblMainTitle.TabIndex = 0
        Me.lblMainTitle.Text = "Extra Shift Work"
        Me.lblMainTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSubTitle.Location = New System.Drawing.Point(3, 41)
        Me.lblSubTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(600, 33)
        Me.lblSubTitle.TabIndex = 1
        Me.lblSubTitle.Text = "Here you can enter extra work that you did during a regular shift, like working o" & _
    "n a project during a A shift."
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(186, 521)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(234, 44)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save complete list"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 80)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlDetails)
        Me.SplitContainer1.Size = New System.Drawing.Size(600, 432)
        Me.SplitContainer1.SplitterDistance = 227
        Me.SplitContainer1.TabIndex = 3
        '
        'lbExtraWorkList
        '
        Me.lbExtraWorkList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbExtraWorkList.FormattingEnabled = True
        Me.lbExtraWorkList.ItemHeight = 16
        Me.lbExtraWorkList.Location = New System.Drawing.Point(3, 3)
        Me.lbExtraWorkList.Name = "lbExtraWorkList"
        Me.lbExtraWorkList.Size = New System.Drawing.Size(221, 388)
        Me.lbExtraWorkList.TabIndex = 0
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.cbShiftSelect)
        Me.pnlDetails.Controls.Add(Me.lblNoShift)
        Me.pnlDetails.Controls.Add(Me.lblMinutes)
        Me.pnlDetails.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlDetails.Controls.Add(Me.tbComment)
        Me.pnlDetails.Controls.Add(Me.Label5)
        Me.pnlDetails.Controls.Add(Me.tbWorkMinutes)
        Me.pnlDetails.Controls.Add(Me.Label4)
        Me.pnlDetails.Controls.Add(Me.datWorkDate)
        Me.pnlDetails.Controls.Add(Me.cbAgentSelect)
        Me.pnlDetails.Controls.Add(Me.Label3)
        Me.pnlDetails.Controls.Add(Me.Label2)
        Me.pnlDetails.Controls.Add(Me.Label1)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(369, 432)
        Me.pnlDetails.TabIndex = 0
        '
        'lblMinutes
        '
        Me.lblMinutes.Location = New System.Drawing.Point(124, 107)
        Me.lblMinutes.Name = "lblMinutes"
        Me.lblMinutes.Size = New System.Drawing.Size(233, 20)
        Me.lblMinutes.TabIndex = 14
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnAddasNew, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnclear, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnChange, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 260)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(354, 38)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'btnAddasNew
        '
        Me.btnAddasNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddasNew.Location = New System.Drawing.Point(3, 3)
        Me.btnAddasNew.Name = "btnAddasNew"
        Me.btnAddasNew.Size = New System.Drawing.Size(112, 32)
        Me.btnAddasNew.TabIndex = 10
        Me.btnAddasNew.Text = "Add as new"
        Me.btnAddasNew.UseVisualStyleBackColor = True
        '
        'btnclear
        '
        Me.btnclear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnclear.Location = New System.Drawing.Point(239, 3)
        Me.btnclear.Name = "btnclear"
        Me.btnclear.Size = New System.Drawing.Size(112, 32)
        Me.btnclear.TabIndex = 12
        Me.btnclear.Text = "clear fields"
        Me.btnclear.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnChange.Location = New System.Drawing.Point(121, 3)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(112, 32)
        Me.btnChange.TabIndex = 11
        Me.btnChange.Text = "Change data"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'tbComment
        '
        Me.tbComment.Location = New System.Drawing.Point(77, 136)
        Me.tbComment.Multiline = True
        Me.tbComment.Name = "tbComment"
        Me.tbComment.Size = New System.Drawing.Size(283, 118)
        Me.tbComment.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Comment:"
        '
        'tbWorkMinutes
        '
        Me.tbWorkMinutes.Location = New System.Drawing.Point(77, 104)
        Me.tbWorkMinutes.MaxLength = 3
        Me.tbWorkMinutes.Name = "tbWorkMinutes"
        Me.tbWorkMinutes.Size = New System.Drawing.Size(44, 23)
        Me.tbWorkMinutes.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Minutes:"
        '
        'cbShiftSelect
        '
        Me.cbShiftSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShiftSelect.FormattingEnabled = True
        Me.cbShiftSelect.Location = New System.Drawing.Point(77, 73)
        Me.cbShiftSelect.Name = "cbShiftSelect"
        Me.cbShiftSelect.Size = New System.Drawing.Size(283, 24)
        Me.cbShiftSelect.TabIndex = 5
        '
        'datWorkDate
        '
        Me.datWorkDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datWorkDate.Location = New System.Drawing.Point(77, 44)
        Me.datWorkDate.Name = "datWorkDate"
        Me.datWorkDate.Size = New System.Drawing.Size(101, 23)
        Me.datWorkDate.TabIndex = 4
        '
        'cbAgentSelect
        '
        Me.cbAgentSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAgentSelect.FormattingEnabled = True
        Me.cbAgentSelect.Location = New System.Drawing.Point(77, 11)
        Me.cbAgentSelect.Name = "cbAgentSelect"
        Me.cbAgentSelect.Size = New System.Drawing.Size(283, 24)
        Me.cbAgentSelect.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Date:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Shift:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Agent:"
        '
        'lblNoShift
        '
        Me.lblNoShift.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoShift.ForeColor = System.Drawing.Color.Red
        Me.lblNoShift.Location = New System.Drawing.Point(218, 57)
        Me.lblNoShift.Name = "lblNoShift"
        Me.lblNoShift.Size = New System.Drawing.Size(144, 24)
        Me.lblNoShift.TabIndex = 15
        Me.lblNoShift.Text = "No operational shift found !"
        Me.lblNoShift.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblNoShift.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lbExtraWorkList, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDelete, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 394.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(227, 432)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDelete.Location = New System.Drawing.Point(3, 397)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(221, 32)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "delete selected entry"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'frmExtraShiftWork
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None ' Mono shrank the form but not its table rows, so the Save button fell outside
        Me.ClientSize = New System.Drawing.Size(606, 571)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmExtraShiftWork"
        Me.Text = "Extra Shift Work"
        Me.tlpMain.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMainTitle As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lbExtraWorkList As System.Windows.Forms.ListBox
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddasNew As System.Windows.Forms.Button
    Friend WithEvents btnclear As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents tbComment As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbWorkMinutes As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbShiftSelect As System.Windows.Forms.ComboBox
    Friend WithEvents datWorkDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbAgentSelect As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMinutes As System.Windows.Forms.Label
    Friend WithEvents lblNoShift As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
End Class
