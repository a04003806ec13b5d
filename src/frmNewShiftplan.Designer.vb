<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewShiftplan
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radType_Final = New System.Windows.Forms.RadioButton()
        Me.radType_Release = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbNameTag = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblFullShiftPlanName = New System.Windows.Forms.Label()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbPrecedingShiftPlans = New System.Windows.Forms.ComboBox()
        Me.cbMonth = New System.Windows.Forms.ComboBox()
        Me.cbYear = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbCopyShiftPlans = New System.Windows.Forms.ComboBox()
        Me.pnlDate = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlDate.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(348, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "New shift plan validity:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'radType_Final
        '
        Me.radType_Final.AutoSize = True
        Me.radType_Final.Location = New System.Drawing.Point(201, 28)
        Me.radType_Final.Name = "radType_Final"
        Me.radType_Final.Size = New System.Drawing.Size(53, 20)
        Me.radType_Final.TabIndex = 2
        Me.radType_Final.Text = "Final"
        Me.radType_Final.UseVisualStyleBackColor = True
        '
        'radType_Release
        '
        Me.radType_Release.AutoSize = True
        Me.radType_Release.Location = New System.Drawing.Point(124, 28)
        Me.radType_Release.Name = "radType_Release"
        Me.radType_Release.Size = New System.Drawing.Size(71, 20)
        Me.radType_Release.TabIndex = 1
        Me.radType_Release.Text = "Release"
        Me.radType_Release.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(63, 310)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Name tag:"
        '
        'tbNameTag
        '
        Me.tbNameTag.Location = New System.Drawing.Point(136, 307)
        Me.tbNameTag.Name = "tbNameTag"
        Me.tbNameTag.Size = New System.Drawing.Size(246, 23)
        Me.tbNameTag.TabIndex = 4
        Me.tbNameTag.Text = "Project"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(74, 333)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Full name:"
        '
        'lblFullShiftPlanName
        '
        Me.lblFullShiftPlanName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullShiftPlanName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblFullShiftPlanName.Location = New System.Drawing.Point(133, 333)
        Me.lblFullShiftPlanName.Name = "lblFullShiftPlanName"
        Me.lblFullShiftPlanName.Size = New System.Drawing.Size(249, 13)
        Me.lblFullShiftPlanName.TabIndex = 6
        Me.lblFullShiftPlanName.Text = "-"
        '
        'btnCreate
        '
        Me.btnCreate.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate.Location = New System.Drawing.Point(12, 391)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(266, 34)
        Me.btnCreate.TabIndex = 7
        Me.btnCreate.Text = "Create new shift plan"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(12, 353)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(370, 24)
        Me.lblError.TabIndex = 8
        Me.lblError.Text = "Error in data !"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblError.Visible = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 21)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Preceding shift plan:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbPrecedingShiftPlans
        '
        Me.cmbPrecedingShiftPlans.BackColor = System.Drawing.Color.White
        Me.cmbPrecedingShiftPlans.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrecedingShiftPlans.FormattingEnabled = True
        Me.cmbPrecedingShiftPlans.Location = New System.Drawing.Point(175, 9)
        Me.cmbPrecedingShiftPlans.Name = "cmbPrecedingShiftPlans"
        Me.cmbPrecedingShiftPlans.Size = New System.Drawing.Size(185, 24)
        Me.cmbPrecedingShiftPlans.TabIndex = 10
        '
        'cbMonth
        '
        Me.cbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMonth.FormattingEnabled = True
        Me.cbMonth.Location = New System.Drawing.Point(130, 35)
        Me.cbMonth.Name = "cbMonth"
        Me.cbMonth.Size = New System.Drawing.Size(39, 24)
        Me.cbMonth.TabIndex = 11
        '
        'cbYear
        '
        Me.cbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbYear.FormattingEnabled = True
        Me.cbYear.Location = New System.Drawing.Point(180, 35)
        Me.cbYear.Name = "cbYear"
        Me.cbYear.Size = New System.Drawing.Size(55, 24)
        Me.cbYear.TabIndex = 12
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(284, 392)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(98, 33)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 22)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "take data from:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbCopyShiftPlans
        '
        Me.cmbCopyShiftPlans.BackColor = System.Drawing.Color.White
        Me.cmbCopyShiftPlans.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCopyShiftPlans.FormattingEnabled = True
        Me.cmbCopyShiftPlans.Location = New System.Drawing.Point(175, 7)
        Me.cmbCopyShiftPlans.Name = "cmbCopyShiftPlans"
        Me.cmbCopyShiftPlans.Size = New System.Drawing.Size(185, 24)
        Me.cmbCopyShiftPlans.TabIndex = 15
        '
        'pnlDate
        '
        Me.pnlDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlDate.Controls.Add(Me.Label1)
        Me.pnlDate.Controls.Add(Me.cbMonth)
        Me.pnlDate.Controls.Add(Me.cbYear)
        Me.pnlDate.Location = New System.Drawing.Point(12, 12)
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Size = New System.Drawing.Size(370, 72)
        Me.pnlDate.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(351, 31)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "This shiftplan should be the one DIRECTLY above. The agent's soldes are synchroni" & _
            "zed with this plan."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.cmbPrecedingShiftPlans)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(12, 147)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 73)
        Me.Panel1.TabIndex = 18
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.cmbCopyShiftPlans)
        Me.Panel2.Location = New System.Drawing.Point(12, 226)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(370, 75)
        Me.Panel2.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(351, 31)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "The complete data from this shiftplan is used as base for the new shiftplan."
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.radType_Final)
        Me.Panel3.Controls.Add(Me.radType_Release)
        Me.Panel3.Location = New System.Drawing.Point(12, 90)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(370, 51)
        Me.Panel3.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(348, 20)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "New shift plan type:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmNewShiftplan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None ' Mono shrank the form, which cut off the Create and Cancel buttons and the full name
        Me.ClientSize = New System.Drawing.Size(390, 436)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlDate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.lblFullShiftPlanName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbNameTag)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmNewShiftplan"
        Me.Text = "Create a new shiftplan"
        Me.pnlDate.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radType_Final As System.Windows.Forms.RadioButton
    Friend WithEvents radType_Release As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbNameTag As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblFullShiftPlanName As System.Windows.Forms.Label
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbPrecedingShiftPlans As System.Windows.Forms.ComboBox
    Friend WithEvents cbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cbYear As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbCopyShiftPlans As System.Windows.Forms.ComboBox
    Friend WithEvents pnlDate As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
