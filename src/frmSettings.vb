<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "General settings"

    ''' <summary>
    ''' these settings will be saved for all future days
    ''' </summary>
    ''' <remarks></remarks>
    Private _settingsAreGeneral As Boolean = True
#End Region

#Region "Shift types"

#End Region

#Region "Office Types"
    '  selected office type object

#End Region

#Region "Like Setting"
#End Region

#Region "Daily requirements"
#End Region

#Region "Agent"
#End Region

#Region "Other"
    ''' <summary>
    ''' Starts as True, so the form counts as loading from construction until code sets it to False.
    ''' Checks against it during that time see the loading state.
    ''' </summary>
    Private dataLoading As Boolean = True
    ' to avoid duplication of messageboxes, especially form_load

    Private previewBuffer As Drawing.Image
    ''' <summary>
    ''' defines whitch office the agent has to work in according to the column Index
    ''' </summary>
    ''' <remarks></remarks>
    Private dgv_AgentOfficeColIndex_OfficeIndex As List(Of Integer)
    ''' <summary>
    ''' Its name reads the opposite way to the list above, from office index to column index. The
    ''' two describe the same agent office columns, so they need rebuilding together.
    ''' </summary>
    Private dgv_AgentOfficeOfficeIndex_ColIndex As List(Of Integer)
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized. It must be created
    ''' before it is indexed, or a NullReferenceException follows.
    ''' </summary>
    Private colorLabels(,) As Label
    ''' <summary>
    ''' Like colorLabels, this array is Nothing until it is created.
    ''' </summary>
    Private colorLabelBordercolor() As Color

#End Region

#Region "Ändern nach dem Debuggen"
    ''' <summary>
    ''' Both flags start False, so a freshly opened window reports no unsaved changes until an edit
    ''' sets one of them.
    ''' </summary>
    Private settings_ChangesNotSaved As Boolean = False
    Private office_ChangesNotSaved As Boolean = False
#End Region

#Region "darf ich noch nötig?"

#End Region

    ''' <summary>
    ''' InitializeComponent creates every control declared in this class, so code that reads or
    ''' wires them must run after this call. Before it, all the WithEvents fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Form is disposed even if disposing the component
        ' container throws. Without it, the window handle and child controls would not be released
        ' by this call.
        Try
            ' Components are only disposed when disposing is True, meaning on an explicit Dispose
            ' and not during finalization, when other managed objects may already be gone. The
            ' container can be Nothing when the designer added no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbisCompetenceAssessor As System.Windows.Forms.CheckBox
    Friend WithEvents cbAgentCongeCounted As System.Windows.Forms.CheckBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cbShiftTypeHiddenInSelector As System.Windows.Forms.CheckBox
    Friend WithEvents gbCongeWishLimiter As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents tb_max_agentconge_possible As System.Windows.Forms.TextBox
    Friend WithEvents tb_max_agentconge_granted As System.Windows.Forms.TextBox
    Friend WithEvents tb_max_totalwishes_per_month As System.Windows.Forms.TextBox
    Friend WithEvents tb_max_agentwishes_per_month As System.Windows.Forms.TextBox
    Friend WithEvents tb_max_agentwishes_per_year As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label

End Class
