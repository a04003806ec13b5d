''' <summary>
''' Edits one action point in a modal dialog: loadActionPoint copies its fields into the controls,
''' clears both flags and blocks in ShowDialog until the form closes. Saving writes the controls
''' back into that same object and closes, while Return only sets cancelled and closes. Editing any
''' input control sets dataChanged, and a save clears it again.
''' </summary>
Public Class frmProjectManagerActionPoint
    Private _loadedActionPoint As clsProjectActionPoint
    Private _dataChanged As Boolean = False
    Private _cancelled As Boolean = False

    Property loadedActionPoint() As clsProjectActionPoint
        Get
            Return _loadedActionPoint
        End Get
        Set(ByVal value As clsProjectActionPoint)
            _loadedActionPoint = value
        End Set
    End Property

    Property dataChanged() As Boolean
        Get
            Return _dataChanged
        End Get
        Set(ByVal value As Boolean)
            _dataChanged = value
        End Set
    End Property

    Property cancelled() As Boolean
        Get
            Return _cancelled
        End Get
        Set(ByVal value As Boolean)
            _cancelled = value
        End Set
    End Property

    Sub loadActionPoint(ByVal ap As clsProjectActionPoint)
        loadedActionPoint = ap
        With loadedActionPoint
            tbName.Text = .name
            tbDescription.Text = .description
            ' Dates are shown as day.month.year, and savechanges passes this same text to
            ' parseDate.
            tbCreated.Text = .created.ToString("dd.MM.yyyy")
            tbDeadLine.Text = .deadline.ToString("dd.MM.yyyy")
            tbAgents.Text = getStringFromListOfString(.agents)
            cbState.Text = .state
            tbStateComment.Text = .stateComment
            ' Filling the controls above fires their TextChanged handler, which sets dataChanged,
            ' so the flag is reset only once every field is filled.
            dataChanged = False
        End With
        ' A Cancel of an earlier action point must not drop this one.
        cancelled = False
        ShowDialog()
    End Sub

    Private Sub btnSaveProjectAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProject.Click
        savechanges()
        Close()
    End Sub

    Private Sub savechanges()
        ' Both dates are parsed before any field is written, so a failed parse leaves the
        ' action point as it was.
        Dim newCreated As Date = parseDate(tbCreated.Text)
        Dim newDeadline As Date = parseDate(tbDeadLine.Text)
        With loadedActionPoint
            .name = tbName.Text
            .description = tbDescription.Text
            .created = newCreated
            .deadline = newDeadline
            .agents = getListOfStringFromString(tbAgents.Text)
            .state = cbState.Text
            .stateComment = tbStateComment.Text
        End With
        ' The object now matches the controls, so no unsaved edit remains.
        dataChanged = False
    End Sub

    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        ' Nothing is written back, and after ShowDialog returns this flag is the only sign that
        ' the form closed by cancel.
        cancelled = True
        Close()
    End Sub

    ''' <summary>
    ''' One handler serves all seven input controls.
    ''' </summary>
    Private Sub tbCreated_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbName.TextChanged, tbDeadLine.TextChanged, tbAgents.TextChanged, tbCreated.TextChanged, tbDescription.TextChanged, cbState.TextChanged, tbStateComment.TextChanged
        dataChanged = True
    End Sub
End Class
