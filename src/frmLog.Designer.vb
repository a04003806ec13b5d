<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLog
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
        Me.tcLog = New System.Windows.Forms.TabControl()
        Me.tabLog = New System.Windows.Forms.TabPage()
        Me.rtbLog = New System.Windows.Forms.RichTextBox()
        Me.tabUpdates = New System.Windows.Forms.TabPage()
        Me.rtbUpdates = New System.Windows.Forms.RichTextBox()
        Me.tcLog.SuspendLayout()
        Me.tabLog.SuspendLayout()
        Me.tabUpdates.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcLog
        '
        Me.tcLog.Controls.Add(Me.tabLog)
        Me.tcLog.Controls.Add(Me.tabUpdates)
        Me.tcLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcLog.Location = New System.Drawing.Point(0, 0)
        Me.tcLog.Name = "tcLog"
        Me.tcLog.SelectedIndex = 0
        Me.tcLog.Size = New System.Drawing.Size(884, 561)
        Me.tcLog.TabIndex = 0
        '
        'tabLog
        '
        Me.tabLog.Controls.Add(Me.rtbLog)
        Me.tabLog.Location = New System.Drawing.Point(4, 22)
        Me.tabLog.Name = "tabLog"
        Me.tabLog.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLog.Size = New System.Drawing.Size(876, 535)
        Me.tabLog.TabIndex = 0
        Me.tabLog.Text = "Log"
        Me.tabLog.UseVisualStyleBackColor = True
        '
        'rtbLog
        '
        Me.rtbLog.BackColor = System.Drawing.Color.White
        Me.rtbLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbLog.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbLog.Location = New System.Drawing.Point(3, 3)
        Me.rtbLog.Name = "rtbLog"
        Me.rtbLog.ReadOnly = True
        Me.rtbLog.Size = New System.Drawing.Size(870, 529)
        Me.rtbLog.TabIndex = 0
        Me.rtbLog.Text = ""
        Me.rtbLog.WordWrap = False
        '
        'tabUpdates
        '
        Me.tabUpdates.Controls.Add(Me.rtbUpdates)
        Me.tabUpdates.Location = New System.Drawing.Point(4, 22)
        Me.tabUpdates.Name = "tabUpdates"
        Me.tabUpdates.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUpdates.Size = New System.Drawing.Size(876, 535)
        Me.tabUpdates.TabIndex = 1
        Me.tabUpdates.Text = "Updates"
        Me.tabUpdates.UseVisualStyleBackColor = True
        '
        'rtbUpdates
        '
        Me.rtbUpdates.BackColor = System.Drawing.Color.White
        Me.rtbUpdates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbUpdates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbUpdates.Location = New System.Drawing.Point(3, 3)
        Me.rtbUpdates.Name = "rtbUpdates"
        Me.rtbUpdates.ReadOnly = True
        Me.rtbUpdates.Size = New System.Drawing.Size(870, 529)
        Me.rtbUpdates.TabIndex = 0
        Me.rtbUpdates.Text = ""
        '
        'frmLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.tcLog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log"
        Me.tcLog.ResumeLayout(False)
        Me.tabLog.ResumeLayout(False)
        Me.tabUpdates.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcLog As System.Windows.Forms.TabControl
    Friend WithEvents tabLog As System.Windows.Forms.TabPage
    Friend WithEvents rtbLog As System.Windows.Forms.RichTextBox
    Friend WithEvents tabUpdates As System.Windows.Forms.TabPage
    Friend WithEvents rtbUpdates As System.Windows.Forms.RichTextBox
End Class
