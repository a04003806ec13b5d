<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectManagerOverview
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
        Me.lbProjects = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOpenProject = New System.Windows.Forms.Button()
        Me.btnProjectCreateNew = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbProjects
        '
        Me.lbProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbProjects.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbProjects.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProjects.FormattingEnabled = True
        Me.lbProjects.ItemHeight = 32
        Me.lbProjects.Location = New System.Drawing.Point(3, 28)
        Me.lbProjects.Name = "lbProjects"
        Me.lbProjects.Size = New System.Drawing.Size(386, 238)
        Me.lbProjects.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(386, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Currently available projects:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnOpenProject
        '
        Me.btnOpenProject.Location = New System.Drawing.Point(3, 3)
        Me.btnOpenProject.Name = "btnOpenProject"
        Me.btnOpenProject.Size = New System.Drawing.Size(131, 33)
        Me.btnOpenProject.TabIndex = 2
        Me.btnOpenProject.Text = "Open Project"
        Me.btnOpenProject.UseVisualStyleBackColor = True
        '
        'btnProjectCreateNew
        '
        Me.btnProjectCreateNew.Location = New System.Drawing.Point(140, 3)
        Me.btnProjectCreateNew.Name = "btnProjectCreateNew"
        Me.btnProjectCreateNew.Size = New System.Drawing.Size(131, 33)
        Me.btnProjectCreateNew.TabIndex = 3
        Me.btnProjectCreateNew.Text = "Create new Project"
        Me.btnProjectCreateNew.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbProjects, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.flpButtons, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(392, 313)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'flpButtons
        '
        Me.flpButtons.Controls.Add(Me.btnOpenProject)
        Me.flpButtons.Controls.Add(Me.btnProjectCreateNew)
        Me.flpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpButtons.Location = New System.Drawing.Point(3, 272)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(386, 38)
        Me.flpButtons.TabIndex = 2
        '
        'frmProjectManagerOverview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 313)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmProjectManagerOverview"
        Me.Text = "frmProjectManagerOverview"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbProjects As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOpenProject As System.Windows.Forms.Button
    Friend WithEvents btnProjectCreateNew As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
End Class
