' Tracks unsaved changes on the shift plan form and prompts before closing. madeChanges sets the
' shared changesNotSaved flag, and makeSaveCheck reads it to ask through frmMessage whether to
' save. cellText writes any assigned value into the grid's selected cell.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Resources
Imports System.ComponentModel
Imports Shift_plan.clsCellStyle

Partial Public Class frmShiftPlan
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " DECLARES "
    'declares

    Public Property cellText() As String
        Get
            Return _cellText
        End Get
        Set(ByVal value As String)
            _cellText = value
            ' The value goes only into the cell at SelectedCells(0)'s row and column. With no
            ' selection, only the backing field changes.
            If dgvShiftPlan.SelectedCells.Count > 0 Then
                Dim col As Integer
                Dim row As Integer = dgvShiftPlan.SelectedCells(0).RowIndex
                col = dgvShiftPlan.SelectedCells(0).ColumnIndex
                dgvShiftPlan.Rows(row).Cells(col).Value = value
            End If
        End Set
    End Property
#End Region

    Private Sub frmShiftPlan_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        closeShiftPlan()
    End Sub

#Region " CHECK SAVE "
    ''' <summary>
    ''' The default True marks changes as pending; passing False clears the flag.
    ''' </summary>
    Private Sub madeChanges(Optional ByVal notSaved As Boolean = True)
        changesNotSaved = notSaved
    End Sub

    Private Sub makeSaveCheck()
        If changesNotSaved Then
            Dim myChoices(1) As String
            myChoices(0) = "Yes"
            myChoices(1) = "No"
            myMessage = New frmMessage("e", "Save changes?", "This shiftplan has been modified after it was last saved." & vbNewLine & vbNewLine & "Do you want to save the changes now?", myChoices)
            ' Any answer other than Yes clears the flag, so later checks skip the prompt without
            ' saving.
            If myMessage.answer = "Yes" Then
                saveChanges(True)
            Else : changesNotSaved = False
            End If
        End If
    End Sub

#End Region

End Class
