''' <summary>
''' MyLog writes every log line into rtbLog from the start on; rtbUpdates holds Data\updates.txt
''' when that file exists.
''' </summary>
Public Class frmLog
    Private Sub frmLog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The newest lines are at the end.
        rtbLog.SelectionStart = rtbLog.TextLength
        rtbLog.ScrollToCaret()
    End Sub
End Class
