''' <summary>
''' Edits a clsProject in a modal dialog. loadProject copies the project's fields into the controls
''' and shows the form, edits set dataChanged, and savechanges writes the controls back and sets
''' saveAfterQuit. The action-point list box maps each row to an entry of the project's actionPoints
''' through actionPointIndices. Selecting a row builds sel_ActionPoint, which the detail label and
''' frmProjectManagerActionPoint work on before it is written back. The file list view is kept
''' index-parallel with the project's document list. Each section panel can be collapsed or restored
''' using the heights captured when the form loads.
''' </summary>
Public Class frmProjectManager
    Private _loadedProject As clsProject
    Private _dataChanged As Boolean = False
    ''' <summary>
    ''' Maps a list-box row to its index in loadedProject.actionPoints; loadActionPoints fills it as
    ''' 0..n-1, so row and index match.
    ''' </summary>
    Private _actionPointIndices As List(Of Integer)
    Private _saveAfterQuit As Boolean = False
    ''' <summary>
    ''' Index into actionPoints of the selected action point, or -1 when none is selected.
    ''' </summary>
    Private sel_ActionPointIndex As Integer = -1
    ''' <summary>
    ''' Separate object built by clsProjectActionPoint's constructor from the selected entry; edits
    ''' go here until btnAP_Save or btnSetails writes a new object back into the list.
    ''' </summary>
    Private sel_ActionPoint As clsProjectActionPoint
    Private ap_UnsavedData As Boolean = False
    ''' <summary>
    ''' Four entries in the order dates, action points, shifts, documents; True means the panel is
    ''' expanded.
    ''' </summary>
    Private objectFullSize As List(Of Boolean)
    ''' <summary>
    ''' Expanded height of each panel, in the same order as objectFullSize, captured on Load.
    ''' </summary>
    Private objectHeight As List(Of Integer)

    Public Property loadedProject() As clsProject
        Get
            Return _loadedProject
        End Get
        Set(value As clsProject)
            _loadedProject = value
        End Set
    End Property
    '_____________________________________________________________________________
    Public Property dataChanged() As Boolean
        Get
            Return _dataChanged
        End Get
        Set(value As Boolean)
            _dataChanged = value
        End Set
    End Property
    '_____________________________________________________________________________
    Public Property actionPointIndices As List(Of Integer)
        Get
            Return _actionPointIndices
        End Get
        Set(value As List(Of Integer))
            _actionPointIndices = value
        End Set
    End Property
    '_____________________________________________________________________________
    Public Property saveAfterQuit() As Boolean
        Get
            Return _saveAfterQuit
        End Get
        Set(value As Boolean)
            _saveAfterQuit = value
        End Set
    End Property
    '_____________________________________________________________________________
    Public Sub loadProject(ByVal proj As clsProject)
        loadedProject = proj

        With loadedProject
            lblCode.Text = .code
            tbName.Text = .name
            tbDescription.Text = .description
            ' Dates are shown as dd.MM.yyyy. savechanges reads them back in the same day.month.year
            ' form, independent of the current culture.
            tbCreated.Text = .created.ToString("dd.MM.yyyy")
            cbDeadLine.Checked = .hasDeadLine
            If .hasDeadLine Then
                tbDeadLine.Text = .deadline.ToString("dd.MM.yyyy")
            Else
                tbDeadLine.Text = ""
            End If
            ' Agents are shown as one string from getStringFromListOfString; savechanges turns it
            ' back into a list with getListOfStringFromString.
            tbAgents.Text = getStringFromListOfString(.agents)
            showDocuments()
            ' Filling the text boxes above raises tb_TextChanged, which sets dataChanged;
            ' resetting it here means a freshly opened project starts with no pending changes.
            dataChanged = False
        End With
        ' ShowDialog blocks until the form closes, so the selection is cleared before the window
        ' is shown.
        tbDescription.SelectionLength = 0
        ShowDialog()
    End Sub
    '_____________________________________________________________________________
    Private Sub showDocuments()
        Dim doc As List(Of clsProject.clsProjectDocument)
        Dim counter As Integer
        Dim extension As String
        Dim imageIndex As Integer


        doc = loadedProject.document

        lvFiles.Items.Clear()

        For counter = 0 To doc.Count - 1
            imageIndex = 0
            extension = IO.Path.GetExtension(loadedProject.document(counter).filename)
            ' The extension is lower-cased before matching, so "Report.PDF" gives ".pdf" and icon
            ' 2; a file with no extension gives "" and falls to icon 5.
            Select Case LCase(extension)
                Case ".doc", ".docx" : imageIndex = 0
                Case ".xls", ".xlsx" : imageIndex = 1
                Case ".pdf" : imageIndex = 2
                Case ".txt", ".xml" : imageIndex = 3
                Case ".bmp", ".jpg", ".jpeg", ".png" : imageIndex = 4
                Case Else : imageIndex = 5
            End Select
            ' The row shows the document description, not its file name.
            lvFiles.Items.Add(loadedProject.document(counter).description, imageIndex)
        Next

    End Sub
    '_____________________________________________________________________________
    Private Sub btnSaveProject_Click(sender As Object, e As EventArgs) Handles btnSaveProject.Click
        savechanges()
    End Sub
    '_____________________________________________________________________________
    Private Sub savechanges()
        ' Both dates are parsed before any field is written, so a failed parse leaves the
        ' project as it was.
        Dim newCreated As Date = parseDate(tbCreated.Text)
        Dim newDeadline As Date
        ' When no deadline is checked, newDeadline is never parsed and the project's old deadline
        ' value is left untouched, with only hasDeadLine set False.
        If cbDeadLine.Checked Then newDeadline = parseDate(tbDeadLine.Text)
        With loadedProject
            .name = tbName.Text
            .description = tbDescription.Text
            .created = newCreated
            .hasDeadLine = cbDeadLine.Checked
            If .hasDeadLine Then
                .deadline = newDeadline
            End If
            .agents = getListOfStringFromString(tbAgents.Text)
        End With
        dataChanged = False
        ' This is set True on every save, and stays True when the user later picks Cancel on
        ' return, so that the earlier save is still kept.
        saveAfterQuit = True

    End Sub
    '_____________________________________________________________________________
    Private Sub btnReturn_Click(sender As Object, e As EventArgs) Handles btnReturn.Click
        If dataChanged Then
            myMessage = New frmMessage("i", "Data not saved", "There are unsaved changes. Save now ?", {"Yes", "No", "Cancel"})
            If myMessage.answer = "Yes" Then
                savechanges()
            End If
            If myMessage.answer = "Cancel" Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub
    '_____________________________________________________________________________
    Private Sub tb_TextChanged(sender As Object, e As EventArgs) Handles tbName.TextChanged, tbDescription.TextChanged, tbDeadLine.TextChanged, tbCreated.TextChanged, tbAgents.TextChanged
        dataChanged = True
    End Sub
    '_____________________________________________________________________________
    Private Sub frmProjectManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        loadActionPoints()
        objectHeight = New List(Of Integer)
        objectHeight.Add(pnlDates.Height)
        objectHeight.Add(pnlActionPoints.Height)
        objectHeight.Add(pnlProjectShifts.Height)
        objectHeight.Add(pnlDocuments.Height)

        objectFullSize = New List(Of Boolean)
        objectFullSize.Add(True)
        objectFullSize.Add(True)
        objectFullSize.Add(True)
        objectFullSize.Add(True)


    End Sub
    '_____________________________________________________________________________
    Private Sub loadActionPoints()
        Dim c As Integer

        actionPointIndices = New List(Of Integer)

        lbActionPoints.Items.Clear()
        For c = 0 To loadedProject.actionPoints.Count - 1
            lbActionPoints.Items.Add(loadedProject.actionPoints(c).state & " - " & loadedProject.actionPoints(c).name)
            actionPointIndices.Add(c)
        Next

    End Sub
    '_____________________________________________________________________________
    Private Sub btnActionPointNew_Click(sender As Object, e As EventArgs) Handles btnActionPointNew.Click
        Dim newActionPoint As New clsProjectActionPoint

        With newActionPoint
            .name = "<new action point>"
            .description = "<no desciption yet>"
            .state = "not started"
            .parentProject = loadedProject.name
            .agents = loadedProject.agents
            .code = ""
            .created = Date.Now
            .deadline = Date.Now.AddMonths(1)
        End With

        My.Forms.frmProjectManagerActionPoint.loadActionPoint(newActionPoint)

        If Not My.Forms.frmProjectManagerActionPoint.cancelled Then
            ' Only a confirmed dialog adds the point. The row shows just the name, and the map
            ' entry is Count - 1 because the point was appended at the end.
            loadedProject.actionPoints.Add(New clsProjectActionPoint(newActionPoint))
            lbActionPoints.Items.Add(newActionPoint.name)
            actionPointIndices.Add(loadedProject.actionPoints.Count - 1)
            dataChanged = True
        End If

    End Sub
    '_____________________________________________________________________________
    Private Sub lbActionPoints_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbActionPoints.DrawItem
        If e.Index <> -1 Then
            Using backBrush As New SolidBrush(getComboBoxStateColor(loadedProject.actionPoints(e.Index).state)), foreBrush As New SolidBrush(e.ForeColor)
                e.Graphics.FillRectangle(backBrush, e.Bounds)
                e.Graphics.DrawString(lbActionPoints.Items(e.Index).ToString, e.Font, foreBrush, e.Bounds, StringFormat.GenericDefault)
            End Using
            e.DrawFocusRectangle()
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub cbAP_State_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If e.Index <> -1 Then
            e.Graphics.FillRectangle(New SolidBrush(getComboBoxStateColor(lblAP_State.Text)), e.Bounds)
            e.Graphics.DrawString(lblAP_State.Text, e.Font, New SolidBrush(e.ForeColor), e.Bounds, StringFormat.GenericDefault)
            e.DrawFocusRectangle()
        End If

    End Sub
    '_____________________________________________________________________________
    Private Sub lbActionPoints_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbActionPoints.SelectedIndexChanged
        If lbActionPoints.SelectedIndex > -1 Then
            sel_ActionPointIndex = actionPointIndices(lbActionPoints.SelectedIndex)
            btnAP_Delete.Enabled = True
            btnAP_Save.Enabled = True
            sel_ActionPoint = New clsProjectActionPoint(loadedProject.actionPoints(sel_ActionPointIndex))
            displayActionPointDetails(sel_ActionPoint)
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub displayActionPointDetails(ap As clsProjectActionPoint)
        With ap
            lblAP_Name.Text = .name
            lblAP_Agents.Text = getStringFromListOfString(.agents)
            lblAP_State.Text = .state
            lblAP_StateComment.Text = .stateComment
        End With
    End Sub
    '_____________________________________________________________________________
    Private Sub cbAP_State_TextChanged(sender As Object, e As EventArgs) Handles lblAP_State.TextChanged
        lblAP_State.ForeColor = getComboBoxStateColor(lblAP_State.Text)
        If Not IsNothing(sel_ActionPoint) Then
            sel_ActionPoint.state = lblAP_State.Text
            ap_UnsavedData = True
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub btnAP_Delete_Click(sender As Object, e As EventArgs) Handles btnAP_Delete.Click
        If lbActionPoints.SelectedIndex > -1 Then
            loadedProject.actionPoints.RemoveAt(lbActionPoints.SelectedIndex)
            ' Dropping the last map entry keeps the 0..n-1 identity map correct for any deleted
            ' row. With four points and row 1 deleted, three remain and the map becomes [0, 1, 2].
            actionPointIndices.RemoveAt(actionPointIndices.Count - 1)
            lbActionPoints.Items.RemoveAt(lbActionPoints.SelectedIndex)

            dataChanged = True
            sel_ActionPointIndex = -1
            sel_ActionPoint = Nothing

            btnAP_Delete.Enabled = False
            btnAP_Save.Enabled = False
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub btnAP_Save_Click(sender As Object, e As EventArgs) Handles btnAP_Save.Click
        If sel_ActionPointIndex > -1 Then
            loadedProject.actionPoints(sel_ActionPointIndex) = New clsProjectActionPoint(sel_ActionPoint)
            ap_UnsavedData = False
            loadActionPoints()
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub btnAddFile_Click(sender As Object, e As EventArgs) Handles btnAddFile.Click
        Dim lbd As New OpenFileDialog
        Dim badFiles As List(Of String)
        Dim counter As Integer
        Dim newProjectDocument As clsProject.clsProjectDocument
        Dim badFilesString As String

        lbd.InitialDirectory = Application.StartupPath
        lbd.ShowDialog()

        badFiles = New List(Of String)

        ' When the dialog returns no file names, nothing is added and no message is shown.
        If lbd.FileNames.Count > 0 Then

            For counter = 0 To lbd.FileNames.Count - 1
                ' Each file is checked against the list as it grows, so a name already added
                ' earlier in this loop is also reported as a duplicate.
                If fileIsInList(lbd.FileNames(counter)) Then
                    badFiles.Add(lbd.FileNames(counter))
                    Continue For
                End If

                newProjectDocument = New clsProject.clsProjectDocument
                With newProjectDocument
                    .filename = lbd.FileNames(counter)
                    .description = IO.Path.GetFileNameWithoutExtension(lbd.FileNames(counter))
                    .hasError = False
                End With
                loadedProject.document.Add(newProjectDocument)

            Next
            If badFiles.Count > 0 Then
                ' The helper joins names with ", ", and replacing that separator puts one file per
                ' line in the message.
                badFilesString = Replace(getStringFromListOfString(badFiles), ", ", vbNewLine)
                myMessage = New frmMessage("i", "Files already in list", "The following files are already in the list:" & vbNewLine & vbNewLine & badFilesString)
            End If

            showDocuments()
        End If


    End Sub
    '_____________________________________________________________________________
    Private Function fileIsInList(ByVal filename As String) As Boolean
        Dim counter As Integer
        For counter = 0 To loadedProject.document.Count - 1
            If (filename = loadedProject.document(counter).filename) Then
                Return True
            End If
        Next
        Return False
    End Function
    '_____________________________________________________________________________
    Private Sub lvFiles_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvFiles.MouseDoubleClick
        Dim index As Integer
        Dim filename As String

        index = lvFiles.SelectedIndices(0)

        If index > -1 Then
            filename = loadedProject.document(index).filename
            If IO.File.Exists(filename) Then
                startWithShell(filename)
            Else
                myMessage = New frmMessage("e", "File not found!", "The following file was not found:" & vbNewLine & vbNewLine & filename)
            End If
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub btnDeleteFile_Click(sender As Object, e As EventArgs) Handles btnDeleteFile.Click
        Dim index As Integer = -1

        If lvFiles.SelectedIndices.Count > 0 Then
            index = lvFiles.SelectedIndices(0)
        End If

        If index > -1 Then
            lvFiles.Items.RemoveAt(index)
            loadedProject.document.RemoveAt(index)
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub cbDeadLine_CheckedChanged(sender As Object, e As EventArgs) Handles cbDeadLine.CheckedChanged
        tbDeadLine.Visible = cbDeadLine.Checked
        If cbDeadLine.Checked Then
            cbDeadLine.Text = "has deadline:"
        Else
            cbDeadLine.Text = "has deadline"
        End If
    End Sub
    '_____________________________________________________________________________
    Private Sub butSize_Gen_Click(sender As Object, e As EventArgs) Handles butSize_Gen.Click, butSize_Action.Click, butSize_Docu.Click, butSize_Shifts.Click
        Dim index As Integer = 0
        Dim myButton As Button

        myButton = CType(sender, Button)
        Select Case myButton.Name
            Case "butSize_Gen" : index = 0
            Case "butSize_Action" : index = 1
            Case "butSize_Shifts" : index = 2
            Case "butSize_Docu" : index = 3
        End Select

        objectFullSize(index) = Not objectFullSize(index)

        If objectFullSize(index) Then
            myButton.Parent.Height = objectHeight(index)
            myButton.Text = "-"
        Else
            myButton.Parent.Height = 32
            myButton.Text = "+"
        End If

    End Sub

    '_____________________________________________________________________________
    Private Sub btnSetails_Click(sender As Object, e As EventArgs) Handles btnSetails.Click
        If Not IsNothing(sel_ActionPoint) Then
            My.Forms.frmProjectManagerActionPoint.loadActionPoint(sel_ActionPoint)
            If Not My.Forms.frmProjectManagerActionPoint.cancelled Then
                loadedProject.actionPoints(sel_ActionPointIndex) = _
                    New clsProjectActionPoint(My.Forms.frmProjectManagerActionPoint.loadedActionPoint)
                loadActionPoints()
                dataChanged = True
            End If
        End If
    End Sub

    Private Sub cbAP_State_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
End Class
