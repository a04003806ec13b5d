Public Class frmColorsSelect
    ' save the old colors
    Private oldForeColor As Color
    Private oldBackColor As Color

    Private _fColor As Color = Color.Black
    Private _bColor As Color = Color.White
    ''' <summary>
    ''' Only Cancel sets this True; closing with the window's close box leaves it False, as OK does.
    ''' </summary>
    Private _cancel As Boolean = False


    ''' <summary>
    ''' This constructor does not show the dialog and leaves the old colours at their default, which
    ''' Reset would then apply.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByVal currentForeColor As Color, ByVal currentBackColor As Color)

        ' This call is required by the designer.
        MyClass.New
        Me.oldForeColor = currentForeColor
        Me.oldBackColor = currentBackColor
        ' Runs before showing so the preview opens with the passed colours; the setters push them
        ' onto lblPreview.
        Me.resetColors()
        ' The constructor does not return until this dialog closes, so the caller reads fColor,
        ' bColor and cancel right after New.
        Me.ShowDialog()
    End Sub

    Public Property fColor As Color
        Get
            Return (Me._fColor)
        End Get
        Set(value As Color)
            Me._fColor = value
            Me.lblPreview.ForeColor = Me._fColor
        End Set
    End Property

    Public Property bColor As Color
        Get
            Return (Me._bColor)
        End Get
        Set(value As Color)
            Me._bColor = value
            Me.lblPreview.BackColor = Me._bColor
        End Set
    End Property

    Public Property cancel As Boolean
        Get
            Return (Me._cancel)
        End Get
        Set(value As Boolean)
            Me._cancel = value
        End Set
    End Property

    Private Sub bknOK_Click(sender As System.Object, e As System.EventArgs) Handles bknOK.Click
        Me.cancel = False
        ' then just close the form so the properties will be read by the caller
        Me.Close()
    End Sub

    Private Sub btnForeColor_Click(sender As System.Object, e As System.EventArgs) Handles btnForeColor.Click
        Using d As New ColorDialog
        ' Any result other than Cancel takes the picked colour.
        If d.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' update the color, which will automatically update the label
            Me.fColor = d.Color
        End If
        End Using
    End Sub

    Private Sub btnBackColor_Click(sender As System.Object, e As System.EventArgs) Handles btnBackColor.Click
        Using d As New ColorDialog
        If d.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' update the color, which will automatically update the label
            Me.bColor = d.Color
        End If
        End Using
    End Sub

    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click
        Me.resetColors()
    End Sub

    Private Sub resetColors()
        Me.fColor = Me.oldForeColor
        Me.bColor = Me.oldBackColor
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.cancel = True
        Me.Close()
    End Sub
End Class
