<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumns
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.clbDisplayRows = New System.Windows.Forms.CheckedListBox()
        Me.clbMasterVisibleUsers = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnMasterVisibleAll = New System.Windows.Forms.Button()
        Me.btnMasterVisibleNone = New System.Windows.Forms.Button()
        Me.btnMasterVisibleInvert = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 302)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(192, 29)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'clbDisplayRows
        '
        Me.clbDisplayRows.CheckOnClick = True
        Me.clbDisplayRows.FormattingEnabled = True
        Me.clbDisplayRows.Location = New System.Drawing.Point(12, 12)
        Me.clbDisplayRows.Name = "clbDisplayRows"
        Me.clbDisplayRows.Size = New System.Drawing.Size(192, 276)
        Me.clbDisplayRows.TabIndex = 1
        '
        'clbMasterVisibleUsers
        '
        Me.clbMasterVisibleUsers.CheckOnClick = True
        Me.clbMasterVisibleUsers.FormattingEnabled = True
        Me.clbMasterVisibleUsers.Location = New System.Drawing.Point(222, 28)
        Me.clbMasterVisibleUsers.Name = "clbMasterVisibleUsers"
        Me.clbMasterVisibleUsers.Size = New System.Drawing.Size(172, 260)
        Me.clbMasterVisibleUsers.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(223, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Select visible users"
        '
        'btnMasterVisibleAll
        '
        Me.btnMasterVisibleAll.Location = New System.Drawing.Point(222, 294)
        Me.btnMasterVisibleAll.Name = "btnMasterVisibleAll"
        Me.btnMasterVisibleAll.Size = New System.Drawing.Size(52, 23)
        Me.btnMasterVisibleAll.TabIndex = 4
        Me.btnMasterVisibleAll.Text = "All"
        Me.btnMasterVisibleAll.UseVisualStyleBackColor = True
        '
        'btnMasterVisibleNone
        '
        Me.btnMasterVisibleNone.Location = New System.Drawing.Point(280, 294)
        Me.btnMasterVisibleNone.Name = "btnMasterVisibleNone"
        Me.btnMasterVisibleNone.Size = New System.Drawing.Size(52, 23)
        Me.btnMasterVisibleNone.TabIndex = 5
        Me.btnMasterVisibleNone.Text = "None"
        Me.btnMasterVisibleNone.UseVisualStyleBackColor = True
        '
        'btnMasterVisibleInvert
        '
        Me.btnMasterVisibleInvert.Location = New System.Drawing.Point(338, 294)
        Me.btnMasterVisibleInvert.Name = "btnMasterVisibleInvert"
        Me.btnMasterVisibleInvert.Size = New System.Drawing.Size(52, 23)
        Me.btnMasterVisibleInvert.TabIndex = 6
        Me.btnMasterVisibleInvert.Text = "Invert"
        Me.btnMasterVisibleInvert.UseVisualStyleBackColor = True
        '
        'frmSelectColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 343)
        Me.Controls.Add(Me.btnMasterVisibleInvert)
        Me.Controls.Add(Me.btnMasterVisibleNone)
        Me.Controls.Add(Me.btnMasterVisibleAll)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clbMasterVisibleUsers)
        Me.Controls.Add(Me.clbDisplayRows)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSelectColumns"
        Me.Text = "Select displayed data gid rows"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents clbDisplayRows As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbMasterVisibleUsers As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnMasterVisibleAll As System.Windows.Forms.Button
    Friend WithEvents btnMasterVisibleNone As System.Windows.Forms.Button
    Friend WithEvents btnMasterVisibleInvert As System.Windows.Forms.Button
End Class
