<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShiftPlan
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

    Friend WithEvents notIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlMiddle As System.Windows.Forms.Panel
    Friend WithEvents scShiftPlans As System.Windows.Forms.SplitContainer
    Friend WithEvents tvShiftPlans As System.Windows.Forms.TreeView
    Friend WithEvents tlpShiftPlanOverview As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvShiftPlan As System.Windows.Forms.DataGridView
    Friend WithEvents lblShiftPlan As System.Windows.Forms.Label
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents sstShiftPlan As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslLogin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents imaIcons As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuShiftplan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_Newbar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShiftplan_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_SaveBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShiftplan_U_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_U_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_U_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_GeneralBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShiftplan_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport_Excel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport_Conge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport_SO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComments_Comments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTest_Test1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTest_Test2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_ExtraSolde As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisible As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLocked As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_M_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_M_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_M_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_MasterBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShiftplan_MasterAllBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShiftplan_DeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_UserBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShiftplan_G_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_G_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_G_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pbShiftPlanLoad As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuShiftplan_M_Email_all As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayShifts_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayShifts_Operational As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_M_Cet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayShifts_RestHours As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents flpShiftPlan As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dgvLastShiftplan As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDisplayPreceding As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblNoPrecedingPlan As System.Windows.Forms.Label
    Friend WithEvents mnuShiftplan_M_Prim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_Conge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayHourInformtion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreatePDFFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateAndSendPDFFileToYourEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShiftplan_U_Excel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CretaeExcelFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateExcelFileAndSendToYourEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblValuesInHours As System.Windows.Forms.Label
    Friend WithEvents mnuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUndoUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUndoRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDisplaySelectRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblHiddenRows As System.Windows.Forms.Label
    Friend WithEvents CreateExcelFileWithAllDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreateExcelFileWithAllDataemailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlPrimes As System.Windows.Forms.Panel
    Friend WithEvents mnuShowAgentsPrimesInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvPrimes As System.Windows.Forms.DataGridView
    Friend WithEvents btnPrimesReload As System.Windows.Forms.Button
    Friend WithEvents tbPrimePeriodEnd As System.Windows.Forms.TextBox
    Friend WithEvents tbPrimePeriodStart As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbShowDelta As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowNorm As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowReal As System.Windows.Forms.CheckBox
    Friend WithEvents btnDateProblem As System.Windows.Forms.Button
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents mnuShiftplan_M_Nuits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowShiftCounter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlShiftCounter As System.Windows.Forms.Panel
    Friend WithEvents dgvShiftCounter As System.Windows.Forms.DataGridView
    Friend WithEvents btnShiftCounterSettings As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnShiftsReload As System.Windows.Forms.Button
    Friend WithEvents tbShiftsPeriodEnd As System.Windows.Forms.TextBox
    Friend WithEvents tbShiftsPeriodStart As System.Windows.Forms.TextBox
    Friend WithEvents cbAddStandby As System.Windows.Forms.CheckBox
    Friend WithEvents cbAddMal As System.Windows.Forms.CheckBox
    Friend WithEvents btnHoursSelectRows As System.Windows.Forms.Button
    Friend WithEvents btnplus01 As System.Windows.Forms.Button
    Friend WithEvents imaSmiliesSmall As System.Windows.Forms.ImageList
    Friend WithEvents cbRounded As System.Windows.Forms.CheckBox
    Friend WithEvents mnuTools_WorkingWishes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslLoggedUsers As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents MeetingManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
