<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMyDinClockValues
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMyDinClockValues))
        Me.lbDinClockList = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnEnterDinClockData = New System.Windows.Forms.Button()
        Me.tbDinClockAdd = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDatePlus = New System.Windows.Forms.Button()
        Me.btnDateMinus = New System.Windows.Forms.Button()
        Me.tbOut = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbIn = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.datDinClockDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblAgent = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout
        Me.Panel2.SuspendLayout
        Me.SuspendLayout
        '
        'lbDinClockList
        '
        Me.lbDinClockList.FormattingEnabled = true
        Me.lbDinClockList.ItemHeight = 16
        Me.lbDinClockList.Location = New System.Drawing.Point(12, 44)
        Me.lbDinClockList.Name = "lbDinClockList"
        Me.lbDinClockList.Size = New System.Drawing.Size(310, 516)
        Me.lbDinClockList.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.Panel1.Controls.Add(Me.btnEnterDinClockData)
        Me.Panel1.Controls.Add(Me.tbDinClockAdd)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnDatePlus)
        Me.Panel1.Controls.Add(Me.btnDateMinus)
        Me.Panel1.Controls.Add(Me.tbOut)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.tbIn)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.datDinClockDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(328, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(294, 551)
        Me.Panel1.TabIndex = 1
        '
        'btnEnterDinClockData
        '
        Me.btnEnterDinClockData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnEnterDinClockData.Location = New System.Drawing.Point(6, 504)
        Me.btnEnterDinClockData.Name = "btnEnterDinClockData"
        Me.btnEnterDinClockData.Size = New System.Drawing.Size(271, 34)
        Me.btnEnterDinClockData.TabIndex = 10
        Me.btnEnterDinClockData.Text = "<---- Enter the data into the main list"
        Me.btnEnterDinClockData.UseVisualStyleBackColor = true
        '
        'tbDinClockAdd
        '
        Me.tbDinClockAdd.Location = New System.Drawing.Point(6, 92)
        Me.tbDinClockAdd.Multiline = true
        Me.tbDinClockAdd.Name = "tbDinClockAdd"
        Me.tbDinClockAdd.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbDinClockAdd.Size = New System.Drawing.Size(271, 406)
        Me.tbDinClockAdd.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(12, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(270, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "To be added to main Din Clock list (free text):"
        '
        'btnDatePlus
        '
        Me.btnDatePlus.Location = New System.Drawing.Point(146, 25)
        Me.btnDatePlus.Name = "btnDatePlus"
        Me.btnDatePlus.Size = New System.Drawing.Size(26, 22)
        Me.btnDatePlus.TabIndex = 7
        Me.btnDatePlus.Text = "+"
        Me.btnDatePlus.UseVisualStyleBackColor = true
        '
        'btnDateMinus
        '
        Me.btnDateMinus.Location = New System.Drawing.Point(6, 25)
        Me.btnDateMinus.Name = "btnDateMinus"
        Me.btnDateMinus.Size = New System.Drawing.Size(26, 22)
        Me.btnDateMinus.TabIndex = 6
        Me.btnDateMinus.Text = "-"
        Me.btnDateMinus.UseVisualStyleBackColor = true
        '
        'tbOut
        '
        Me.tbOut.Location = New System.Drawing.Point(222, 37)
        Me.tbOut.MaxLength = 4
        Me.tbOut.Name = "tbOut"
        Me.tbOut.Size = New System.Drawing.Size(55, 23)
        Me.tbOut.TabIndex = 5
        Me.tbOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(180, 42)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Out:"
        '
        'tbIn
        '
        Me.tbIn.Location = New System.Drawing.Point(222, 8)
        Me.tbIn.MaxLength = 4
        Me.tbIn.Name = "tbIn"
        Me.tbIn.Size = New System.Drawing.Size(55, 23)
        Me.tbIn.TabIndex = 3
        Me.tbIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(190, 13)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "In:"
        '
        'datDinClockDate
        '
        Me.datDinClockDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datDinClockDate.Location = New System.Drawing.Point(38, 25)
        Me.datDinClockDate.Name = "datDinClockDate"
        Me.datDinClockDate.Size = New System.Drawing.Size(102, 23)
        Me.datDinClockDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Add new In/Out couple"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(628, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(315, 551)
        Me.Panel2.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(310, 36)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "(mouse activity reduced to a strict minimum, to ease the entry)"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 73)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(309, 346)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 3)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Easy entry mode:"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 23)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Agent:"
        '
        'lblAgent
        '
        Me.lblAgent.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAgent.Location = New System.Drawing.Point(94, 12)
        Me.lblAgent.Name = "lblAgent"
        Me.lblAgent.Size = New System.Drawing.Size(73, 23)
        Me.lblAgent.TabIndex = 4
        Me.lblAgent.Text = "---"
        '
        'frmMyDinClockValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(948, 569)
        Me.Controls.Add(Me.lblAgent)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbDinClockList)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMyDinClockValues"
        Me.Text = "Din Clock Values entry"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lbDinClockList As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDatePlus As System.Windows.Forms.Button
    Friend WithEvents btnDateMinus As System.Windows.Forms.Button
    Friend WithEvents tbOut As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbIn As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents datDinClockDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbDinClockAdd As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnEnterDinClockData As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblAgent As System.Windows.Forms.Label
End Class
