<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMyDinClockMaster
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbOutput = New System.Windows.Forms.TextBox()
        Me.btnReadData = New System.Windows.Forms.Button()
        Me.rtbDataIn = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnImportData = New System.Windows.Forms.Button()
        Me.btnExportData = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbOverwrite = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(258, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "DIN Clock Master Entry"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(276, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(237, 80)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "1. Open text file with data to import" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Press Ctrl+A to select everything" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Crtl+C to Copy everything" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4. Paste everything insid" & _
            "e textbox below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5. Press ""Read Data"""
        '
        'tbOutput
        '
        Me.tbOutput.Location = New System.Drawing.Point(12, 326)
        Me.tbOutput.Multiline = True
        Me.tbOutput.Name = "tbOutput"
        Me.tbOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbOutput.Size = New System.Drawing.Size(565, 170)
        Me.tbOutput.TabIndex = 3
        '
        'btnReadData
        '
        Me.btnReadData.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadData.Location = New System.Drawing.Point(12, 271)
        Me.btnReadData.Name = "btnReadData"
        Me.btnReadData.Size = New System.Drawing.Size(196, 28)
        Me.btnReadData.TabIndex = 5
        Me.btnReadData.Text = "Read and check data"
        Me.btnReadData.UseVisualStyleBackColor = True
        '
        'rtbDataIn
        '
        Me.rtbDataIn.Location = New System.Drawing.Point(12, 95)
        Me.rtbDataIn.Name = "rtbDataIn"
        Me.rtbDataIn.Size = New System.Drawing.Size(565, 170)
        Me.rtbDataIn.TabIndex = 6
        Me.rtbDataIn.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 307)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Import data comments:"
        '
        'btnImportData
        '
        Me.btnImportData.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportData.Location = New System.Drawing.Point(332, 502)
        Me.btnImportData.Name = "btnImportData"
        Me.btnImportData.Size = New System.Drawing.Size(124, 28)
        Me.btnImportData.TabIndex = 8
        Me.btnImportData.Text = "Import data"
        Me.btnImportData.UseVisualStyleBackColor = True
        '
        'btnExportData
        '
        Me.btnExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportData.Location = New System.Drawing.Point(12, 502)
        Me.btnExportData.Name = "btnExportData"
        Me.btnExportData.Size = New System.Drawing.Size(188, 28)
        Me.btnExportData.TabIndex = 9
        Me.btnExportData.Text = "Export comments to textfile"
        Me.btnExportData.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Copy data below:"
        '
        'cbOverwrite
        '
        Me.cbOverwrite.AutoSize = True
        Me.cbOverwrite.Location = New System.Drawing.Point(465, 507)
        Me.cbOverwrite.Name = "cbOverwrite"
        Me.cbOverwrite.Size = New System.Drawing.Size(112, 20)
        Me.cbOverwrite.TabIndex = 11
        Me.cbOverwrite.Text = "Overwrite data"
        Me.cbOverwrite.UseVisualStyleBackColor = True
        '
        'frmMyDinClockMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 536)
        Me.Controls.Add(Me.cbOverwrite)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnExportData)
        Me.Controls.Add(Me.btnImportData)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rtbDataIn)
        Me.Controls.Add(Me.btnReadData)
        Me.Controls.Add(Me.tbOutput)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMyDinClockMaster"
        Me.Text = "frmMyDinClockMaster"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnReadData As System.Windows.Forms.Button
    Friend WithEvents rtbDataIn As System.Windows.Forms.RichTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnImportData As System.Windows.Forms.Button
    Friend WithEvents btnExportData As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbOverwrite As System.Windows.Forms.CheckBox
End Class
