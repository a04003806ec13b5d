' Keeps the page options used when printing a shift plan: orientation, whether a header is shown,
' the font of the shift cells and their height. The values are set through the constructors or the
' properties; the class itself holds data and prints nothing.
Option Explicit On
Option Strict On
''' <summary>
''' specific settings for printing the shift plan
''' </summary>
Public Class clsShiftPlanPrintSettings

#Region "Properties"
    Private _hasError As Boolean
    Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    ''' <summary>
    ''' Numbering starts at 1, so an instance made with the parameterless constructor holds
    ''' orientation 0, which matches neither member.
    ''' </summary>
    Public Enum orientationEnum
        orientation_Portrait = 1
        orientation_Landscape = 2
    End Enum

    Private _orientation As orientationEnum
    Property orientation() As orientationEnum
        Get
            Return _orientation
        End Get
        Set(ByVal value As orientationEnum)
            _orientation = value
        End Set
    End Property

    Private _showHeader As Boolean
    Property showHeader() As Boolean
        Get
            Return _showHeader
        End Get
        Set(ByVal value As Boolean)
            _showHeader = value
        End Set
    End Property

    Private _shiftFont As Font
    Property shiftFont() As Font
        Get
            Return _shiftFont
        End Get
        Set(ByVal value As Font)
            _shiftFont = value
        End Set
    End Property

    Private _shiftCellHeight As Single
    Property shiftCellHeight() As Single
        Get
            Return _shiftCellHeight
        End Get
        Set(ByVal value As Single)
            _shiftCellHeight = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Sub New()

    End Sub

    Sub New(ByVal newOrientation As orientationEnum, _
            ByVal newshowHeader As Boolean, _
            ByVal newShiftFont As Font, _
            ByVal newshiftCellHeight As Single)
        Me.New

        Me.orientation = newOrientation
        Me.showHeader = newshowHeader
        Me.shiftFont = newShiftFont
        Me.shiftCellHeight = newshiftCellHeight
    End Sub

    Sub New(ByVal anotherclass As clsShiftPlanPrintSettings)
        Me.New
        Me.hasError = anotherclass.hasError
        Me.orientation = anotherclass.orientation
        Me.showHeader = anotherclass.showHeader
        ' The Font reference is shared with the source, not duplicated, so both settings point to
        ' the same Font object.
        Me.shiftFont = anotherclass.shiftFont
        Me.shiftCellHeight = anotherclass.shiftCellHeight
    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' Orientation appears as its number, for example "orientation = 2" for landscape, and
    ''' showHeader is left out. shiftFont must be set, because its Name and Size are read.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim out As String = ""
        out &= "hasError = " & CStr(Me.hasError) & "; "
        out &= "orientation = " & CStr(Me.orientation) & "; "
        out &= "shiftFont = " & Me.shiftFont.Name & " Size:" & Me.shiftFont.Size & "; "
        out &= "shiftCellHeight = " & Me.shiftCellHeight & "; "
        Return out
    End Function

#End Region


End Class
