<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectManager
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectManager))
        Me.tbName = New System.Windows.Forms.TextBox()
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.pnlDates = New System.Windows.Forms.Panel()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.butSize_Gen = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbDeadLine = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbAgents = New System.Windows.Forms.TextBox()
        Me.lblAgents = New System.Windows.Forms.Label()
        Me.tbDeadLine = New System.Windows.Forms.TextBox()
        Me.tbCreated = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.btnSaveProject = New System.Windows.Forms.Button()
        Me.pnlActionPoints = New System.Windows.Forms.Panel()
        Me.btnSetails = New System.Windows.Forms.Button()
        Me.btnAP_Delete = New System.Windows.Forms.Button()
        Me.btnAP_Save = New System.Windows.Forms.Button()
        Me.butSize_Action = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAP_StateComment = New System.Windows.Forms.Label()
        Me.lblAP_State = New System.Windows.Forms.Label()
        Me.lblAP_Agents = New System.Windows.Forms.Label()
        Me.lblAP_Name = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnActionPointNew = New System.Windows.Forms.Button()
        Me.lbActionPoints = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlDocuments = New System.Windows.Forms.Panel()
        Me.butSize_Docu = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnAddFile = New System.Windows.Forms.Button()
        Me.btnDeleteFile = New System.Windows.Forms.Button()
        Me.lvFiles = New System.Windows.Forms.ListView()
        Me.imaFileTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tlpProject = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlProjectBottom = New System.Windows.Forms.Panel()
        Me.flpProjectObjects = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlProjectShifts = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tbPS_Agents = New System.Windows.Forms.TextBox()
        Me.tbPS_Date = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbProjectShifts = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.butSize_Shifts = New System.Windows.Forms.Button()
        Me.pnlDates.SuspendLayout()
        Me.pnlActionPoints.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDocuments.SuspendLayout()
        Me.tlpProject.SuspendLayout()
        Me.pnlProjectBottom.SuspendLayout()
        Me.flpProjectObjects.SuspendLayout()
        Me.pnlProjectShifts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbName
        '
        Me.tbName.BackColor = System.Drawing.SystemColors.Control
        Me.tbName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbName.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbName.Location = New System.Drawing.Point(3, 3)
        Me.tbName.Multiline = True
        Me.tbName.Name = "tbName"
        Me.tbName.Size = New System.Drawing.Size(1020, 36)
        Me.tbName.TabIndex = 200
        Me.tbName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDescription
        '
        Me.tbDescription.BackColor = System.Drawing.SystemColors.Control
        Me.tbDescription.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDescription.Location = New System.Drawing.Point(3, 3)
        Me.tbDescription.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.tbDescription.Multiline = True
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(990, 62)
        Me.tbDescription.TabIndex = 3
        '
        'pnlDates
        '
        Me.pnlDates.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlDates.Controls.Add(Me.lblCode)
        Me.pnlDates.Controls.Add(Me.Label6)
        Me.pnlDates.Controls.Add(Me.butSize_Gen)
        Me.pnlDates.Controls.Add(Me.Label12)
        Me.pnlDates.Controls.Add(Me.cbDeadLine)
        Me.pnlDates.Controls.Add(Me.Label4)
        Me.pnlDates.Controls.Add(Me.tbAgents)
        Me.pnlDates.Controls.Add(Me.lblAgents)
        Me.pnlDates.Controls.Add(Me.tbDeadLine)
        Me.pnlDates.Controls.Add(Me.tbCreated)
        Me.pnlDates.Controls.Add(Me.Label1)
        Me.pnlDates.Location = New System.Drawing.Point(3, 68)
        Me.pnlDates.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pnlDates.Name = "pnlDates"
        Me.pnlDates.Size = New System.Drawing.Size(990, 108)
        Me.pnlDates.TabIndex = 1
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(67, 37)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(99, 16)
        Me.lblCode.TabIndex = 10
        Me.lblCode.Text = "PRO_001"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Code:"
        '
        'butSize_Gen
        '
        Me.butSize_Gen.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSize_Gen.Location = New System.Drawing.Point(3, 3)
        Me.butSize_Gen.Name = "butSize_Gen"
        Me.butSize_Gen.Size = New System.Drawing.Size(25, 25)
        Me.butSize_Gen.TabIndex = 0
        Me.butSize_Gen.Text = "-"
        Me.butSize_Gen.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(34, 4)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(244, 24)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "General Project Information"
        '
        'cbDeadLine
        '
        Me.cbDeadLine.AutoSize = True
        Me.cbDeadLine.Checked = True
        Me.cbDeadLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbDeadLine.Location = New System.Drawing.Point(311, 36)
        Me.cbDeadLine.Name = "cbDeadLine"
        Me.cbDeadLine.Size = New System.Drawing.Size(104, 20)
        Me.cbDeadLine.TabIndex = 7
        Me.cbDeadLine.Text = "has deadline:"
        Me.cbDeadLine.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(73, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(247, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Insert agents abbreviations, separated by comma"
        '
        'tbAgents
        '
        Me.tbAgents.Location = New System.Drawing.Point(70, 63)
        Me.tbAgents.MaxLength = 120
        Me.tbAgents.Name = "tbAgents"
        Me.tbAgents.Size = New System.Drawing.Size(552, 23)
        Me.tbAgents.TabIndex = 5
        '
        'lblAgents
        '
        Me.lblAgents.AutoSize = True
        Me.lblAgents.Location = New System.Drawing.Point(12, 66)
        Me.lblAgents.Name = "lblAgents"
        Me.lblAgents.Size = New System.Drawing.Size(52, 16)
        Me.lblAgents.TabIndex = 4
        Me.lblAgents.Text = "Agents:"
        '
        'tbDeadLine
        '
        Me.tbDeadLine.Location = New System.Drawing.Point(416, 34)
        Me.tbDeadLine.MaxLength = 10
        Me.tbDeadLine.Name = "tbDeadLine"
        Me.tbDeadLine.Size = New System.Drawing.Size(73, 23)
        Me.tbDeadLine.TabIndex = 2
        '
        'tbCreated
        '
        Me.tbCreated.Location = New System.Drawing.Point(232, 34)
        Me.tbCreated.MaxLength = 10
        Me.tbCreated.Name = "tbCreated"
        Me.tbCreated.Size = New System.Drawing.Size(73, 23)
        Me.tbCreated.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(168, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Created:"
        '
        'btnReturn
        '
        Me.btnReturn.Location = New System.Drawing.Point(873, 4)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(120, 46)
        Me.btnReturn.TabIndex = 2
        Me.btnReturn.Text = "Return to project Overview"
        Me.btnReturn.UseVisualStyleBackColor = True
        '
        'btnSaveProject
        '
        Me.btnSaveProject.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveProject.Location = New System.Drawing.Point(3, 3)
        Me.btnSaveProject.Name = "btnSaveProject"
        Me.btnSaveProject.Size = New System.Drawing.Size(243, 46)
        Me.btnSaveProject.TabIndex = 1
        Me.btnSaveProject.Text = "Save Project"
        Me.btnSaveProject.UseVisualStyleBackColor = True
        '
        'pnlActionPoints
        '
        Me.pnlActionPoints.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlActionPoints.Controls.Add(Me.btnSetails)
        Me.pnlActionPoints.Controls.Add(Me.btnAP_Delete)
        Me.pnlActionPoints.Controls.Add(Me.btnAP_Save)
        Me.pnlActionPoints.Controls.Add(Me.butSize_Action)
        Me.pnlActionPoints.Controls.Add(Me.Panel1)
        Me.pnlActionPoints.Controls.Add(Me.btnActionPointNew)
        Me.pnlActionPoints.Controls.Add(Me.lbActionPoints)
        Me.pnlActionPoints.Controls.Add(Me.Label3)
        Me.pnlActionPoints.Location = New System.Drawing.Point(3, 179)
        Me.pnlActionPoints.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pnlActionPoints.Name = "pnlActionPoints"
        Me.pnlActionPoints.Size = New System.Drawing.Size(990, 218)
        Me.pnlActionPoints.TabIndex = 6
        '
        'btnSetails
        '
        Me.btnSetails.Location = New System.Drawing.Point(743, 33)
        Me.btnSetails.Name = "btnSetails"
        Me.btnSetails.Size = New System.Drawing.Size(139, 32)
        Me.btnSetails.TabIndex = 12
        Me.btnSetails.Text = "Edit action point..."
        Me.btnSetails.UseVisualStyleBackColor = True
        '
        'btnAP_Delete
        '
        Me.btnAP_Delete.Enabled = False
        Me.btnAP_Delete.Location = New System.Drawing.Point(629, 69)
        Me.btnAP_Delete.Name = "btnAP_Delete"
        Me.btnAP_Delete.Size = New System.Drawing.Size(162, 31)
        Me.btnAP_Delete.TabIndex = 11
        Me.btnAP_Delete.Text = "Delete Action Point"
        Me.btnAP_Delete.UseVisualStyleBackColor = True
        '
        'btnAP_Save
        '
        Me.btnAP_Save.Location = New System.Drawing.Point(628, 34)
        Me.btnAP_Save.Name = "btnAP_Save"
        Me.btnAP_Save.Size = New System.Drawing.Size(109, 31)
        Me.btnAP_Save.TabIndex = 8
        Me.btnAP_Save.Text = "Save Changes"
        Me.btnAP_Save.UseVisualStyleBackColor = True
        '
        'butSize_Action
        '
        Me.butSize_Action.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSize_Action.Location = New System.Drawing.Point(3, 3)
        Me.butSize_Action.Name = "butSize_Action"
        Me.butSize_Action.Size = New System.Drawing.Size(25, 25)
        Me.butSize_Action.TabIndex = 10
        Me.butSize_Action.Text = "-"
        Me.butSize_Action.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblAP_StateComment)
        Me.Panel1.Controls.Add(Me.lblAP_State)
        Me.Panel1.Controls.Add(Me.lblAP_Agents)
        Me.Panel1.Controls.Add(Me.lblAP_Name)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Location = New System.Drawing.Point(232, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 171)
        Me.Panel1.TabIndex = 6
        '
        'lblAP_StateComment
        '
        Me.lblAP_StateComment.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAP_StateComment.Location = New System.Drawing.Point(11, 120)
        Me.lblAP_StateComment.Name = "lblAP_StateComment"
        Me.lblAP_StateComment.Size = New System.Drawing.Size(365, 38)
        Me.lblAP_StateComment.TabIndex = 11
        Me.lblAP_StateComment.Text = "-"
        '
        'lblAP_State
        '
        Me.lblAP_State.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAP_State.Location = New System.Drawing.Point(73, 100)
        Me.lblAP_State.Name = "lblAP_State"
        Me.lblAP_State.Size = New System.Drawing.Size(90, 16)
        Me.lblAP_State.TabIndex = 10
        Me.lblAP_State.Text = "-"
        '
        'lblAP_Agents
        '
        Me.lblAP_Agents.Location = New System.Drawing.Point(73, 71)
        Me.lblAP_Agents.Name = "lblAP_Agents"
        Me.lblAP_Agents.Size = New System.Drawing.Size(314, 16)
        Me.lblAP_Agents.TabIndex = 9
        Me.lblAP_Agents.Text = "-"
        '
        'lblAP_Name
        '
        Me.lblAP_Name.Location = New System.Drawing.Point(73, 42)
        Me.lblAP_Name.Name = "lblAP_Name"
        Me.lblAP_Name.Size = New System.Drawing.Size(303, 13)
        Me.lblAP_Name.TabIndex = 8
        Me.lblAP_Name.Text = "-"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "State:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(198, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Details of Action Point:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(19, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Name:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Agents:"
        '
        'btnActionPointNew
        '
        Me.btnActionPointNew.Location = New System.Drawing.Point(629, 106)
        Me.btnActionPointNew.Name = "btnActionPointNew"
        Me.btnActionPointNew.Size = New System.Drawing.Size(162, 31)
        Me.btnActionPointNew.TabIndex = 0
        Me.btnActionPointNew.Text = "Create new action point"
        Me.btnActionPointNew.UseVisualStyleBackColor = True
        '
        'lbActionPoints
        '
        Me.lbActionPoints.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbActionPoints.FormattingEnabled = True
        Me.lbActionPoints.ItemHeight = 16
        Me.lbActionPoints.Location = New System.Drawing.Point(3, 34)
        Me.lbActionPoints.Name = "lbActionPoints"
        Me.lbActionPoints.Size = New System.Drawing.Size(223, 180)
        Me.lbActionPoints.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 4)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Action Points of Project"
        '
        'pnlDocuments
        '
        Me.pnlDocuments.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlDocuments.Controls.Add(Me.butSize_Docu)
        Me.pnlDocuments.Controls.Add(Me.Label2)
        Me.pnlDocuments.Controls.Add(Me.Label10)
        Me.pnlDocuments.Controls.Add(Me.btnAddFile)
        Me.pnlDocuments.Controls.Add(Me.btnDeleteFile)
        Me.pnlDocuments.Controls.Add(Me.lvFiles)
        Me.pnlDocuments.Controls.Add(Me.Label11)
        Me.pnlDocuments.Location = New System.Drawing.Point(3, 598)
        Me.pnlDocuments.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pnlDocuments.Name = "pnlDocuments"
        Me.pnlDocuments.Size = New System.Drawing.Size(990, 144)
        Me.pnlDocuments.TabIndex = 7
        '
        'butSize_Docu
        '
        Me.butSize_Docu.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSize_Docu.Location = New System.Drawing.Point(3, 3)
        Me.butSize_Docu.Name = "butSize_Docu"
        Me.butSize_Docu.Size = New System.Drawing.Size(25, 25)
        Me.butSize_Docu.TabIndex = 11
        Me.butSize_Docu.Text = "-"
        Me.butSize_Docu.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(800, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(170, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "The target file will NOT be deleted"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 124)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(186, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "(doubleclick on icon to open file)"
        '
        'btnAddFile
        '
        Me.btnAddFile.Location = New System.Drawing.Point(797, 34)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(173, 30)
        Me.btnAddFile.TabIndex = 4
        Me.btnAddFile.Text = "add files to projet..."
        Me.btnAddFile.UseVisualStyleBackColor = True
        '
        'btnDeleteFile
        '
        Me.btnDeleteFile.Location = New System.Drawing.Point(797, 70)
        Me.btnDeleteFile.Name = "btnDeleteFile"
        Me.btnDeleteFile.Size = New System.Drawing.Size(173, 30)
        Me.btnDeleteFile.TabIndex = 3
        Me.btnDeleteFile.Text = "remove file from project"
        Me.btnDeleteFile.UseVisualStyleBackColor = True
        '
        'lvFiles
        '
        Me.lvFiles.LargeImageList = Me.imaFileTypes
        Me.lvFiles.Location = New System.Drawing.Point(3, 34)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(788, 87)
        Me.lvFiles.TabIndex = 2
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        '
        'imaFileTypes
        '
        Me.imaFileTypes.ImageStream = CType(resources.GetObject("imaFileTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imaFileTypes.TransparentColor = System.Drawing.Color.Transparent
        Me.imaFileTypes.Images.SetKeyName(0, "word.bmp")
        Me.imaFileTypes.Images.SetKeyName(1, "excel.bmp")
        Me.imaFileTypes.Images.SetKeyName(2, "pdf.bmp")
        Me.imaFileTypes.Images.SetKeyName(3, "textfile.bmp")
        Me.imaFileTypes.Images.SetKeyName(4, "image.bmp")
        Me.imaFileTypes.Images.SetKeyName(5, "unknown.bmp")
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(31, 4)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(273, 24)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Additional Documents of Project"
        '
        'tlpProject
        '
        Me.tlpProject.ColumnCount = 1
        Me.tlpProject.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpProject.Controls.Add(Me.tbName, 0, 0)
        Me.tlpProject.Controls.Add(Me.pnlProjectBottom, 0, 2)
        Me.tlpProject.Controls.Add(Me.flpProjectObjects, 0, 1)
        Me.tlpProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpProject.Location = New System.Drawing.Point(0, 0)
        Me.tlpProject.Name = "tlpProject"
        Me.tlpProject.RowCount = 3
        Me.tlpProject.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tlpProject.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpProject.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.tlpProject.Size = New System.Drawing.Size(1026, 655)
        Me.tlpProject.TabIndex = 1
        '
        'pnlProjectBottom
        '
        Me.pnlProjectBottom.Controls.Add(Me.btnReturn)
        Me.pnlProjectBottom.Controls.Add(Me.btnSaveProject)
        Me.pnlProjectBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProjectBottom.Location = New System.Drawing.Point(3, 599)
        Me.pnlProjectBottom.Name = "pnlProjectBottom"
        Me.pnlProjectBottom.Size = New System.Drawing.Size(1020, 53)
        Me.pnlProjectBottom.TabIndex = 201
        '
        'flpProjectObjects
        '
        Me.flpProjectObjects.AutoScroll = True
        Me.flpProjectObjects.Controls.Add(Me.tbDescription)
        Me.flpProjectObjects.Controls.Add(Me.pnlDates)
        Me.flpProjectObjects.Controls.Add(Me.pnlActionPoints)
        Me.flpProjectObjects.Controls.Add(Me.pnlProjectShifts)
        Me.flpProjectObjects.Controls.Add(Me.pnlDocuments)
        Me.flpProjectObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpProjectObjects.Location = New System.Drawing.Point(3, 45)
        Me.flpProjectObjects.Name = "flpProjectObjects"
        Me.flpProjectObjects.Size = New System.Drawing.Size(1020, 548)
        Me.flpProjectObjects.TabIndex = 202
        '
        'pnlProjectShifts
        '
        Me.pnlProjectShifts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlProjectShifts.Controls.Add(Me.Panel2)
        Me.pnlProjectShifts.Controls.Add(Me.lbProjectShifts)
        Me.pnlProjectShifts.Controls.Add(Me.Label13)
        Me.pnlProjectShifts.Controls.Add(Me.butSize_Shifts)
        Me.pnlProjectShifts.Location = New System.Drawing.Point(3, 400)
        Me.pnlProjectShifts.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pnlProjectShifts.Name = "pnlProjectShifts"
        Me.pnlProjectShifts.Size = New System.Drawing.Size(990, 195)
        Me.pnlProjectShifts.TabIndex = 8
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.tbPS_Agents)
        Me.Panel2.Controls.Add(Me.tbPS_Date)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Location = New System.Drawing.Point(232, 34)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(390, 145)
        Me.Panel2.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(13, 96)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(150, 16)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Action Points worked on:"
        '
        'tbPS_Agents
        '
        Me.tbPS_Agents.Location = New System.Drawing.Point(71, 62)
        Me.tbPS_Agents.Name = "tbPS_Agents"
        Me.tbPS_Agents.Size = New System.Drawing.Size(305, 23)
        Me.tbPS_Agents.TabIndex = 7
        '
        'tbPS_Date
        '
        Me.tbPS_Date.Location = New System.Drawing.Point(71, 33)
        Me.tbPS_Date.Name = "tbPS_Date"
        Me.tbPS_Date.Size = New System.Drawing.Size(305, 23)
        Me.tbPS_Date.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 65)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 16)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Agents:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(26, 36)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 16)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Date:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(209, 19)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Details of Project Sheet:"
        '
        'lbProjectShifts
        '
        Me.lbProjectShifts.FormattingEnabled = True
        Me.lbProjectShifts.ItemHeight = 16
        Me.lbProjectShifts.Location = New System.Drawing.Point(4, 34)
        Me.lbProjectShifts.Name = "lbProjectShifts"
        Me.lbProjectShifts.Size = New System.Drawing.Size(222, 148)
        Me.lbProjectShifts.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(32, 4)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(202, 24)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Project Sheets"
        '
        'butSize_Shifts
        '
        Me.butSize_Shifts.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSize_Shifts.Location = New System.Drawing.Point(3, 3)
        Me.butSize_Shifts.Name = "butSize_Shifts"
        Me.butSize_Shifts.Size = New System.Drawing.Size(25, 25)
        Me.butSize_Shifts.TabIndex = 12
        Me.butSize_Shifts.Text = "-"
        Me.butSize_Shifts.UseVisualStyleBackColor = True
        '
        'frmProjectManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None ' Mono shrank the form but not its table rows, so the Save buttons fell outside
        Me.ClientSize = New System.Drawing.Size(1026, 655)
        Me.Controls.Add(Me.tlpProject)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmProjectManager"
        Me.Text = "Project Manager"
        Me.pnlDates.ResumeLayout(False)
        Me.pnlDates.PerformLayout()
        Me.pnlActionPoints.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlDocuments.ResumeLayout(False)
        Me.pnlDocuments.PerformLayout()
        Me.tlpProject.ResumeLayout(False)
        Me.tlpProject.PerformLayout()
        Me.pnlProjectBottom.ResumeLayout(False)
        Me.flpProjectObjects.ResumeLayout(False)
        Me.flpProjectObjects.PerformLayout()
        Me.pnlProjectShifts.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents pnlDates As System.Windows.Forms.Panel
    Friend WithEvents tbDeadLine As System.Windows.Forms.TextBox
    Friend WithEvents tbCreated As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSaveProject As System.Windows.Forms.Button
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents tbAgents As System.Windows.Forms.TextBox
    Friend WithEvents lblAgents As System.Windows.Forms.Label
    Friend WithEvents pnlActionPoints As System.Windows.Forms.Panel
    Friend WithEvents lbActionPoints As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnActionPointNew As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnAP_Save As System.Windows.Forms.Button
    Friend WithEvents pnlDocuments As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteFile As System.Windows.Forms.Button
    Friend WithEvents lvFiles As System.Windows.Forms.ListView
    Friend WithEvents imaFileTypes As System.Windows.Forms.ImageList
    Friend WithEvents btnAddFile As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbDeadLine As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tlpProject As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlProjectBottom As System.Windows.Forms.Panel
    Friend WithEvents flpProjectObjects As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents butSize_Gen As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents butSize_Action As System.Windows.Forms.Button
    Friend WithEvents butSize_Docu As System.Windows.Forms.Button
    Friend WithEvents pnlProjectShifts As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents butSize_Shifts As System.Windows.Forms.Button
    Friend WithEvents lbProjectShifts As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tbPS_Agents As System.Windows.Forms.TextBox
    Friend WithEvents tbPS_Date As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnAP_Delete As System.Windows.Forms.Button
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSetails As System.Windows.Forms.Button
    Friend WithEvents lblAP_State As System.Windows.Forms.Label
    Friend WithEvents lblAP_Agents As System.Windows.Forms.Label
    Friend WithEvents lblAP_Name As System.Windows.Forms.Label
    Friend WithEvents lblAP_StateComment As System.Windows.Forms.Label
End Class
