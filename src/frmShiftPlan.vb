Imports Shift_plan.clsInitialLoading
Imports Shift_plan.clsShiftDayLauf
Imports Shift_plan.clsShiftLoadingCounter
Imports Shift_plan.clsTotal
Imports System.Windows.Forms
Imports Shift_plan.clsDate
Imports Shift_plan.clsConge
Imports Shift_plan.clsCountry
Imports Shift_plan.clsShiftPlan
Imports Shift_plan.clsCongeName
Imports Shift_plan.clsAgent
Imports Shift_plan.clsMysqlMessageBox
Imports Shift_plan.clsMasterShift
Imports Shift_plan.clsExcelExport
Imports Shift_plan.clsPrintGraphicShiftplan

Partial Public Class frmShiftPlan

    Private shiftplanPopupTimer As System.Windows.Forms.Timer 'deals with datagridview selections
    Private dataPopupTimer As System.Windows.Forms.Timer 'deals with datagridview selections
    ''' <summary>
    ''' All three flags start True, so real, norm and delta prime values are all shown until
    ''' changed.
    ''' </summary>
    Private showPrimes_real As Boolean = True
    Private showPrimes_norm As Boolean = True
    Private showPrimes_delta As Boolean = True
    Private counter As Integer = 0

    Public Enum displayMode_ShiftsEnum
        displayMode_All
        displayMode_Operational
        displayMode_RestTime
    End Enum

    'Public variables
    Public displayModeShifts As displayMode_ShiftsEnum = displayMode_ShiftsEnum.displayMode_All
    Private _cellText As String = ""
    Private oldCellText As String = ""
    Private cellTextChanged As Boolean = False

    Public displayedShiftPlanName As String = "" 'used for comparison between the loaded shiftplan in main screen and the shiftplan the user selected to save

    Private mouseHeightOnShiftPlan As Integer = -1
    Private mouseHeightOnData As Integer = -1
    Dim cursorToolTip As New System.Windows.Forms.ToolTip

    Public Property dataLoading As Boolean = False 'is set to true while data is loaded to the screen. It is set to true to avoid that code that responds to checkboxes changing value cannot react

    ''' <summary>
    ''' Each entry is a whole list of agent shifts, not a single shift.
    ''' </summary>
    Private undoShifts As List(Of List(Of clsAgentShift))
    Friend changesNotSaved As Boolean

    Public undoCurrentIndex As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run first in the constructor, since the designer controls and their
    ''' WithEvents handlers do not exist until it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
