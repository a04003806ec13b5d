<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatistics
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
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.dgvPrimes = New System.Windows.Forms.DataGridView()
        Me.datEndDate = New System.Windows.Forms.DateTimePicker()
        Me.datStartDate = New System.Windows.Forms.DateTimePicker()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDateLimits = New System.Windows.Forms.Panel()
        Me.pnlDisplayType = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbDisplayType = New System.Windows.Forms.ComboBox()
        CType(Me.dgvPrimes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDateLimits.SuspendLayout()
        Me.pnlDisplayType.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(17, 87)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(674, 19)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "These values are NOT ponderated in any way, and have to be checked!!!!"
        '
        'dgvPrimes
        '
        Me.dgvPrimes.AllowUserToAddRows = False
        Me.dgvPrimes.AllowUserToDeleteRows = False
        Me.dgvPrimes.AllowUserToOrderColumns = True
        Me.dgvPrimes.AllowUserToResizeColumns = False
        Me.dgvPrimes.AllowUserToResizeRows = False
        Me.dgvPrimes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrimes.Location = New System.Drawing.Point(12, 109)
        Me.dgvPrimes.Name = "dgvPrimes"
        Me.dgvPrimes.ReadOnly = True
        Me.dgvPrimes.RowHeadersVisible = False
        Me.dgvPrimes.Size = New System.Drawing.Size(680, 520)
        Me.dgvPrimes.TabIndex = 4
        '
        'datEndDate
        '
        Me.datEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datEndDate.Location = New System.Drawing.Point(250, 12)
        Me.datEndDate.Name = "datEndDate"
        Me.datEndDate.Size = New System.Drawing.Size(90, 23)
        Me.datEndDate.TabIndex = 7
        '
        'datStartDate
        '
        Me.datStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datStartDate.Location = New System.Drawing.Point(124, 12)
        Me.datStartDate.Name = "datStartDate"
        Me.datStartDate.Size = New System.Drawing.Size(90, 23)
        Me.datStartDate.TabIndex = 6
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(357, 11)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(84, 24)
        Me.btnCalculate.TabIndex = 5
        Me.btnCalculate.Text = "Calculate"
        Me.btnCalculate.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "to:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Do statistics from:"
        '
        'pnlDateLimits
        '
        Me.pnlDateLimits.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlDateLimits.Controls.Add(Me.btnCalculate)
        Me.pnlDateLimits.Controls.Add(Me.datEndDate)
        Me.pnlDateLimits.Controls.Add(Me.Label1)
        Me.pnlDateLimits.Controls.Add(Me.datStartDate)
        Me.pnlDateLimits.Controls.Add(Me.Label2)
        Me.pnlDateLimits.Location = New System.Drawing.Point(12, 12)
        Me.pnlDateLimits.Name = "pnlDateLimits"
        Me.pnlDateLimits.Size = New System.Drawing.Size(464, 47)
        Me.pnlDateLimits.TabIndex = 2
        '
        'pnlDisplayType
        '
        Me.pnlDisplayType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlDisplayType.Controls.Add(Me.Label4)
        Me.pnlDisplayType.Controls.Add(Me.cbDisplayType)
        Me.pnlDisplayType.Location = New System.Drawing.Point(484, 14)
        Me.pnlDisplayType.Name = "pnlDisplayType"
        Me.pnlDisplayType.Size = New System.Drawing.Size(208, 70)
        Me.pnlDisplayType.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "What to display:"
        '
        'cbDisplayType
        '
        Me.cbDisplayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDisplayType.FormattingEnabled = True
        Me.cbDisplayType.Location = New System.Drawing.Point(12, 32)
        Me.cbDisplayType.Name = "cbDisplayType"
        Me.cbDisplayType.Size = New System.Drawing.Size(180, 24)
        Me.cbDisplayType.TabIndex = 0
        '
        'frmStatistics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 641)
        Me.Controls.Add(Me.dgvPrimes)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.pnlDisplayType)
        Me.Controls.Add(Me.pnlDateLimits)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmStatistics"
        Me.Text = "Statistics"
        CType(Me.dgvPrimes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDateLimits.ResumeLayout(False)
        Me.pnlDateLimits.PerformLayout()
        Me.pnlDisplayType.ResumeLayout(False)
        Me.pnlDisplayType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents dgvPrimes As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents datEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents datStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlDateLimits As System.Windows.Forms.Panel
    Friend WithEvents pnlDisplayType As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbDisplayType As System.Windows.Forms.ComboBox
End Class
