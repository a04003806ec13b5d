<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvailabilityHours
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
        Me.picDisplay = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbDoctorVisit = New System.Windows.Forms.CheckBox
        Me.lblAvail = New System.Windows.Forms.Label
        Me.lblUnavail = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblWarning = New System.Windows.Forms.Label
        Me.lblDocWarning = New System.Windows.Forms.Label
        CType(Me.picDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picDisplay
        '
        Me.picDisplay.Location = New System.Drawing.Point(7, 62)
        Me.picDisplay.Name = "picDisplay"
        Me.picDisplay.Size = New System.Drawing.Size(565, 44)
        Me.picDisplay.TabIndex = 8
        Me.picDisplay.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblDocWarning)
        Me.Panel1.Controls.Add(Me.cbDoctorVisit)
        Me.Panel1.Controls.Add(Me.lblAvail)
        Me.Panel1.Controls.Add(Me.lblUnavail)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(7, 112)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(565, 96)
        Me.Panel1.TabIndex = 10
        '
        'cbDoctorVisit
        '
        Me.cbDoctorVisit.AutoSize = True
        Me.cbDoctorVisit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDoctorVisit.Location = New System.Drawing.Point(165, 35)
        Me.cbDoctorVisit.Name = "cbDoctorVisit"
        Me.cbDoctorVisit.Size = New System.Drawing.Size(235, 20)
        Me.cbDoctorVisit.TabIndex = 4
        Me.cbDoctorVisit.Text = "the wish concerns a doctor visit"
        Me.cbDoctorVisit.UseVisualStyleBackColor = True
        '
        'lblAvail
        '
        Me.lblAvail.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAvail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAvail.Location = New System.Drawing.Point(423, 35)
        Me.lblAvail.Name = "lblAvail"
        Me.lblAvail.Size = New System.Drawing.Size(136, 49)
        Me.lblAvail.TabIndex = 3
        Me.lblAvail.Text = "Rightclick: Available for work"
        Me.lblAvail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnavail
        '
        Me.lblUnavail.BackColor = System.Drawing.Color.Red
        Me.lblUnavail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnavail.Location = New System.Drawing.Point(8, 35)
        Me.lblUnavail.Name = "lblUnavail"
        Me.lblUnavail.Size = New System.Drawing.Size(136, 49)
        Me.lblUnavail.TabIndex = 2
        Me.lblUnavail.Text = "Leftclick: Unavailable for work"
        Me.lblUnavail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(558, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Please color the hours according to your disponibilities"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(15, 303)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(112, 44)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(108, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(367, 50)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "-"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(460, 303)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 44)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(9, 211)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(563, 77)
        Me.lblWarning.TabIndex = 14
        Me.lblWarning.Text = "You selected too many hours, so no shifts are possible. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "->To get a day free without taking congé, please use the CET Congé" & _
            " feature in the Congé Manager." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDocWarning
        '
        Me.lblDocWarning.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocWarning.ForeColor = System.Drawing.Color.Red
        Me.lblDocWarning.Location = New System.Drawing.Point(161, 53)
        Me.lblDocWarning.Name = "lblDocWarning"
        Me.lblDocWarning.Size = New System.Drawing.Size(233, 21)
        Me.lblDocWarning.TabIndex = 5
        Me.lblDocWarning.Text = "Invalid doctor hours."
        Me.lblDocWarning.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblDocWarning.Visible = False
        '
        'frmAvailabilityHours
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 359)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picDisplay)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmAvailabilityHours"
        Me.Text = "Set Hour availability"
        CType(Me.picDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picDisplay As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblAvail As System.Windows.Forms.Label
    Friend WithEvents lblUnavail As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents cbDoctorVisit As System.Windows.Forms.CheckBox
    Friend WithEvents lblDocWarning As System.Windows.Forms.Label
End Class
