<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColorsSelect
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
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.btnForeColor = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBackColor = New System.Windows.Forms.Button()
        Me.bknOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPreview
        '
        Me.lblPreview.BackColor = System.Drawing.Color.White
        Me.lblPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.Location = New System.Drawing.Point(86, 27)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(74, 27)
        Me.lblPreview.TabIndex = 0
        Me.lblPreview.Text = "Text"
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnForeColor
        '
        Me.btnForeColor.Location = New System.Drawing.Point(49, 58)
        Me.btnForeColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnForeColor.Name = "btnForeColor"
        Me.btnForeColor.Size = New System.Drawing.Size(71, 27)
        Me.btnForeColor.TabIndex = 1
        Me.btnForeColor.Text = "Forecolor"
        Me.btnForeColor.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(49, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Preview:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBackColor
        '
        Me.btnBackColor.Location = New System.Drawing.Point(126, 58)
        Me.btnBackColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(71, 27)
        Me.btnBackColor.TabIndex = 3
        Me.btnBackColor.Text = "Backcolor"
        Me.btnBackColor.UseVisualStyleBackColor = True
        '
        'bknOK
        '
        Me.bknOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bknOK.Location = New System.Drawing.Point(12, 150)
        Me.bknOK.Name = "bknOK"
        Me.bknOK.Size = New System.Drawing.Size(98, 42)
        Me.bknOK.TabIndex = 4
        Me.bknOK.Text = "OK"
        Me.bknOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(151, 159)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 25)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(90, 92)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(70, 31)
        Me.btnReset.TabIndex = 6
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'frmColorsSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(245, 204)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.bknOK)
        Me.Controls.Add(Me.btnBackColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnForeColor)
        Me.Controls.Add(Me.lblPreview)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmColorsSelect"
        Me.Text = "Select Colors"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents btnForeColor As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents bknOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
End Class
