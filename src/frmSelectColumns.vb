''' <summary>
''' Dialog that sets which rows of the shift plan's data grid are shown and which entries in a
''' master user list are checked. A change in the row checklist leads to recheckRowDisplay, which
''' copies every check state into dataRowsVisible and the grid rows, resizes the grid and its panel,
''' then redraws the plan. OK stores the first-cell values of the visible rows for the logged-in
''' agent, redraws, and closes. While dataLoading is True, check changes, including those made
''' through setCheckState, cause no redraw.
''' </summary>
Public Class frmSelectColumns
    Public Property dataLoading As Boolean = False

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim taking As New List(Of String)
        For i As Integer = 0 To frmShiftPlan.dgvData.Rows.Count - 1
            If frmShiftPlan.dgvData.Rows(i).Visible Then
                taking.Add(frmShiftPlan.dgvData.Rows(i).Cells(0).Value.ToString())
            End If
        Next
        ' A negative loginIndex stores nothing, but the plan is still redrawn.
        If loginIndex > -1 Then
            mysett.agents.agents(loginIndex).agentVisibileRows = taking
        End If
        displayShiftPlanAllAgentSoldes(currentlyShownShiftPlan)
        Me.DialogResult = DialogResult.OK ' ends ShowDialog; under Mono Hide() leaves the forms below disabled

    End Sub

    Public Sub recheckRowDisplay()
        Dim hadHidden As Boolean
        ' Each shown row adds 16, so four checked rows give a height of 3 + 4 × 16 = 67.
        Dim addHeight As Integer = 3 'total heights of the rows

        hadHidden = False
        ' Checklist item i is taken to be grid row i and dataRowsVisible(i).
        For i As Integer = 0 To Me.clbDisplayRows.Items.Count - 1
            If Me.clbDisplayRows.GetItemCheckState(i) = CheckState.Checked Then
                dataRowsVisible(i) = True
                frmShiftPlan.dgvData.Rows(i).Visible = True
                addHeight += 16
            Else
                dataRowsVisible(i) = False
                frmShiftPlan.dgvData.Rows(i).Visible = False
                hadHidden = True
            End If
        Next

        frmShiftPlan.lblHiddenRows.Visible = hadHidden
        frmShiftPlan.dgvData.Height = addHeight
        ' Ends the panel at the grid's bottom edge.
        frmShiftPlan.pnlData.Height = frmShiftPlan.dgvData.Top + frmShiftPlan.dgvData.Height
        displayShiftPlanAllAgentSoldes(currentlyShownShiftPlan)

    End Sub

    Private Sub clbDisplayRows_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clbDisplayRows.ItemCheck
        Try
            If Not dataLoading Then
                ' ItemCheck fires before the new state is applied, so reading the check states is
                ' deferred until after it commits.
                Me.BeginInvoke(New MethodInvoker(AddressOf recheckRowDisplay))
            End If
        Catch ex As Exception
        End Try

    End Sub

    Public Sub setCheckState(ByVal index As Integer, ByVal newstate As CheckState)
        Me.clbDisplayRows.SetItemCheckState(index, newstate)
    End Sub

    Private Sub btnMasterVisibleAll_Click(sender As System.Object, e As System.EventArgs) Handles btnMasterVisibleAll.Click, btnMasterVisibleNone.Click, btnMasterVisibleInvert.Click
        Dim pressed As Button = CType(sender, Button)
        For i As Integer = 0 To Me.clbMasterVisibleUsers.Items.Count - 1
            ' Chooses the action by the button's caption, so renaming a caption stops its action.
            Select Case pressed.Text
                Case "All"
                    Me.clbMasterVisibleUsers.SetItemChecked(i, True)
                Case "None"
                    Me.clbMasterVisibleUsers.SetItemChecked(i, False)
                Case "Invert"
                    Me.clbMasterVisibleUsers.SetItemChecked(i, Not Me.clbMasterVisibleUsers.GetItemChecked(i))
            End Select
        Next
    End Sub

    Private Sub clbDisplayRows_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles clbDisplayRows.SelectedIndexChanged

    End Sub

End Class
