''' <summary>
''' Settings of the shift counter. dgvShiftQuerySettings has one row per office and shift pair
''' and one tick column per counter block; a ticked cell puts that pair into that block.
''' </summary>
Public Class frmShiftStatisticsSettings

    ''' <summary>
    ''' Rebuilds the grid from ssl. The rows are every possible shift of every office type, plus
    ''' any pair of a block that no office type offers, so saving keeps it.
    ''' </summary>
    Public Sub createGrid(ByVal ssl As clsShiftStatisticsList)
        With dgvShiftQuerySettings
            .Rows.Clear()
            .Columns.Clear()
            .Columns.Add("colOfficeShift", "Office, shift")
            .Columns(0).ReadOnly = True
            .Columns(0).Frozen = True
            .Columns(0).Width = 220

            For Each ot As clsOfficeType In mysett.officetypes.officetype
                For Each pst As clsPossibleShiftType In ot.possibleShiftTypes.possibleShiftTypes
                    addPairRow(New clsShiftStatisticsList.clsShiftStatisticsOfficeBlock(ot.abbreviation, pst.name))
                Next
            Next

            For Each block As clsShiftStatisticsList.clsShiftStatistics In ssl.shiftStatisticsList
                Dim colIndex As Integer = addBlockColumn(block.name)
                .Columns(colIndex).ToolTipText = block.getFullDescription
                For Each pair As clsShiftStatisticsList.clsShiftStatisticsOfficeBlock In block.shiftStatisticsOfficeBlocks
                    Dim rowIndex As Integer = getPairRowIndex(pair)
                    If rowIndex = -1 Then rowIndex = addPairRow(New clsShiftStatisticsList.clsShiftStatisticsOfficeBlock(pair))
                    .Rows(rowIndex).Cells(colIndex).Value = True
                Next
            Next
        End With
    End Sub

    Private Function addPairRow(ByVal pair As clsShiftStatisticsList.clsShiftStatisticsOfficeBlock) As Integer
        With dgvShiftQuerySettings
            Dim rowIndex As Integer = .Rows.Add()
            .Rows(rowIndex).Cells(0).Value = mysett.officetypes.getFullOfficeShiftDescription(pair.officeType, pair.shiftType)
            .Rows(rowIndex).Tag = pair
            For colIndex As Integer = 1 To .Columns.Count - 1
                .Rows(rowIndex).Cells(colIndex).Value = False
            Next
            Return rowIndex
        End With
    End Function

    Private Function addBlockColumn(ByVal header As String) As Integer
        Dim col As New DataGridViewCheckBoxColumn
        col.HeaderText = header
        col.Width = 90
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        With dgvShiftQuerySettings
            Dim colIndex As Integer = .Columns.Add(col)
            For Each row As DataGridViewRow In .Rows
                row.Cells(colIndex).Value = False
            Next
            Return colIndex
        End With
    End Function

    Private Function getPairRowIndex(ByVal pair As clsShiftStatisticsList.clsShiftStatisticsOfficeBlock) As Integer
        For Each row As DataGridViewRow In dgvShiftQuerySettings.Rows
            If CType(row.Tag, clsShiftStatisticsList.clsShiftStatisticsOfficeBlock).isEqualTo(pair) Then Return row.Index
        Next
        Return -1
    End Function

    ''' <summary>
    ''' One block per tick column, in column order; each block is named after its pairs.
    ''' </summary>
    Private Function getShiftStatisticsFromGrid() As clsShiftStatisticsList
        Dim ssl As New clsShiftStatisticsList
        dgvShiftQuerySettings.EndEdit()
        For colIndex As Integer = 1 To dgvShiftQuerySettings.Columns.Count - 1
            Dim block As New clsShiftStatisticsList.clsShiftStatistics
            For Each row As DataGridViewRow In dgvShiftQuerySettings.Rows
                If CBool(row.Cells(colIndex).Value) Then
                    block.shiftStatisticsOfficeBlocks.Add(New clsShiftStatisticsList.clsShiftStatisticsOfficeBlock(CType(row.Tag, clsShiftStatisticsList.clsShiftStatisticsOfficeBlock)))
                End If
            Next
            block.generateName()
            ssl.shiftStatisticsList.Add(block)
        Next
        Return ssl
    End Function

    Private Sub btnAddCounter_Click(sender As Object, e As EventArgs) Handles btnAddCounter.Click
        addBlockColumn("new")
    End Sub

    Private Sub btnRemoveCounter_Click(sender As Object, e As EventArgs) Handles btnRemoveCounter.Click
        ' Removes the counter of the current cell; the first column is not a counter.
        If dgvShiftQuerySettings.CurrentCell Is Nothing Then Exit Sub
        If dgvShiftQuerySettings.CurrentCell.ColumnIndex > 0 Then dgvShiftQuerySettings.Columns.RemoveAt(dgvShiftQuerySettings.CurrentCell.ColumnIndex)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        mysett.shiftStatistics = getShiftStatisticsFromGrid()
        showSaveMessage(mysett.saveToFile(""))
        createGrid(mysett.shiftStatistics)
        createShiftStatisticsRows()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmShiftStatisticsSettings_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Unsaved ticks are dropped.
        If Me.DialogResult <> DialogResult.OK Then createGrid(mysett.shiftStatistics)
    End Sub
End Class
