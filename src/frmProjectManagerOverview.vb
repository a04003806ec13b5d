' Lists the projects held in myProjects in an owner-drawn list box and lets the user create or
' open one. Opening passes a clsProject built from the stored entry to frmProjectManager. After
' loadProject returns, a set saveAfterQuit makes the edited project replace the stored one,
' refreshes its list line and writes myProjects to file. List box positions must match indexes in
' myProjects.projects, because opening, saving and drawing all share one index.
Imports System.Windows.Forms

Public Class frmProjectManagerOverview
    ''' <summary>
    ''' Index in myProjects.projects that openProject writes back to; -1 until a project is created
    ''' or opened.
    ''' </summary>
    Private loadedProjectIndex As Integer = -1

    Private Sub btnProjectCreateNew_Click(sender As System.Object, e As System.EventArgs) Handles btnProjectCreateNew.Click
        Dim projectName As String = InputBox("insert the new projects name:", "New project name")
        ' Only an empty entry is rejected, which is also what InputBox returns on Cancel.
        If projectName = "" Then
            myMessage = New frmMessage("e", "project name needed", "You need to enter a valid, unique name for your project", Nothing)
        Else
            Dim newProject = New clsProject
            With newProject
                ' Pads the new code to three digits, so 7 gives "PRO_007".
                .code = "PRO_" & myProjects.getNewProjectCode().ToString("000")
                .name = projectName
                .description = "There is no description available. Please add one here."
                .created = Date.Now
                .deadline = .created.AddYears(1)
            End With
            myProjects.projects.Add(newProject)
            ' Starts as the bare name; it takes the state and agents format only once openProject
            ' saves.
            lbProjects.Items.Add(newProject.name)
            ' The project was appended last, so Count - 1 is its index in both lists.
            loadedProjectIndex = myProjects.projects.Count - 1

            Dim proj As New clsProject(myProjects.projects(loadedProjectIndex))
            openProject(proj)
        End If
    End Sub

    Private Sub btnOpenProject_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenProject.Click
        Dim projIndex As Integer = lbProjects.SelectedIndex
        ' SelectedIndex is -1 with nothing selected, so the click does nothing.
        If projIndex <> -1 Then
            loadedProjectIndex = projIndex
            Dim proj As New clsProject(myProjects.projects(loadedProjectIndex))
            openProject(proj)
        End If
    End Sub
    Private Sub openProject(proj As clsProject)
        frmProjectManager.loadProject(proj)
        If frmProjectManager.saveAfterQuit = True Then
            myProjects.projects(loadedProjectIndex) = New clsProject(frmProjectManager.loadedProject)
            lbProjects.Items(loadedProjectIndex) = myProjects.projects(loadedProjectIndex).getProjectState & " - " & myProjects.projects(loadedProjectIndex).name & " (" & getStringFromListOfString(myProjects.projects(loadedProjectIndex).agents) & ")"
            myProjects.saveToFile("")
        End If

    End Sub

    Private Sub frmProjectManagerOverview_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Call displayProjectsInListBox(lbProjects)
    End Sub
    Private Sub displayProjectsInListBox(ByRef lb As ListBox)
        With lb.Items
            .Clear()
            ' Adds one line per project in order, keeping list index i equal to project index i.
            For i1 As Integer = 0 To myProjects.projects.Count - 1
                .Add(myProjects.projects(i1).getProjectState & " - " & myProjects.projects(i1).name & " (" & getStringFromListOfString(myProjects.projects(i1).agents) & ")")
            Next
        End With
    End Sub

    Private Sub lbProjects_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lbProjects.DrawItem
        If e.Index <> -1 Then
            ' The text is drawn 8 pixels below the item's top edge.
            Dim textLocation As PointF = New PointF(e.Bounds.X, e.Bounds.Y + 8)
            Using stateBrush As New SolidBrush(getComboBoxStateColor(myProjects.projects(e.Index).getProjectState))
                e.Graphics.FillRectangle(stateBrush, e.Bounds)
            End Using
            Using textBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(lbProjects.Items(e.Index).ToString(), e.Font, textBrush, textLocation)
            End Using

            e.DrawFocusRectangle()
        End If
    End Sub

End Class
