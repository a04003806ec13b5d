''' <summary>
''' Shows a modal message box with a title, a body and a row of caption buttons, coloured and iconed
''' by a one-character type code. The second constructor does all the work. It picks the colours,
''' measures the title and body text, and sizes a 3-by-3 grid from those measurements. It then
''' splits the grid's button row into one cell per button, centres the buttons there and opens the
''' dialog itself. Because ShowDialog runs inside the constructor, the caller reads answer and
''' answerIndex from the new object once New returns, and the paint handler redraws everything from
''' the same grid.
''' </summary>
Public Class frmMessage

#Region " Types "
    ''' <summary>
    ''' Besides naming the type, each value is used in the paint handler as the index into
    ''' imgIcon.Images, so the order here must match the order of the images in that list.
    ''' </summary>
    Enum messageTypeEnum As Integer
        messageType_Attention = 0
        messageType_Error = 1
        messageType_Info = 2
        messageType_Question = 3
        messageType_Dumbledore = 4
    End Enum
#End Region

#Region " Properties "

    ''' <summary>
    ''' Filled only by the click handler, from the clicked button's name; stays empty if the dialog
    ''' closes another way.
    ''' </summary>
    Public Property answer As String
    Public Property answerIndex As Integer
    Public Property messageType As messageTypeEnum
    Public Property messageTitle As String
    Public Property messageBody As String
    Public Property messageButtons As List(Of String)

#End Region

#Region " Attributes "

    ''' <summary>
    ''' Holds the form layout: title row, middle row (icon, body, icon) and button row, with the top
    ''' and bottom rows merged across all columns.
    ''' </summary>
    Private messageGrid As cls_XPrinter.Grid
    Private buttonsGrid As cls_XPrinter.Grid

    ''' <summary>
    ''' One entry per caption; sized by ReDim to the caption array's upper bound before the buttons
    ''' are built.
    ''' </summary>
    Private btnAnswer() As Button

    Private messagetitleFont As Font
    Private titleSize As Size

    Private messagebodyFont As Font
    Private buttonFont As Font
    Private buttonMinWidth As Integer
    Private buttonHeight As Integer
    Private bodySize As Size
    Private borderSize As Size
    Private bordercol As Color
    Private titleBackGround As Color
    Private bodyBackground As Color
    Private minMessageGridSize As Size
    Private minIconSize As Size
    Private buttonCellHeight As Integer
    ''' <summary>
    ''' Screen position of the mouse at the previous MouseMove event, used to turn the next move
    ''' into a drag offset.
    ''' </summary>
    Private Pos As Point

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Builds the form and the fixed layout values; the message itself is laid out by the
    ''' other constructor.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Fixed layout values; the per-message sizes are derived from them in the other
        ' constructor.
        messageButtons = New List(Of String)
        messagetitleFont = New Font("Tahoma", 12, FontStyle.Bold)
        messagebodyFont = New Font("Tahoma", 9.75, FontStyle.Regular)
        buttonFont = New Font("Tahoma", 9.75, FontStyle.Regular)
        buttonMinWidth = 80
        buttonHeight = 28
        buttonCellHeight = 40
        minIconSize = New Size(64, 64)

    End Sub

    ''' <summary>
    ''' mtype is a one-character code: "!", "e" and "i" match only in lower case, while "q" and "d"
    ''' match either case. Any other code leaves messageType at its default Attention value and the
    ''' colours unset.
    ''' </summary>
    Public Sub New(mtype As String, title As String, body As String, Optional buttons() As String = Nothing)

        Me.New()

        Dim mainMax, i, max As Integer
        Dim minMessageGridSize As Size

        Select Case mtype
            Case "!"
                messageType = messageTypeEnum.messageType_Attention
                titleBackGround = Color.FromArgb(255, 255, 192)
                bodyBackground = Color.FromArgb(242, 242, 224)
                bordercol = Color.FromArgb(192, 192, 0)
            Case "e"
                messageType = messageTypeEnum.messageType_Error
                titleBackGround = Color.FromArgb(255, 192, 192)
                bodyBackground = Color.FromArgb(242, 224, 224)
                bordercol = Color.Red
            Case "i"
                messageType = messageTypeEnum.messageType_Info
                titleBackGround = Color.FromArgb(192, 255, 192)
                bodyBackground = Color.FromArgb(224, 242, 224)
                bordercol = Color.DarkGreen
            Case "q", "Q"
                messageType = messageTypeEnum.messageType_Question
                titleBackGround = Color.FromArgb(192, 192, 255)
                bodyBackground = Color.FromArgb(224, 224, 242)
                bordercol = Color.Blue
            Case "d", "D"
                messageType = messageTypeEnum.messageType_Dumbledore
                titleBackGround = Color.FromArgb(192, 192, 192)
                bodyBackground = Color.FromArgb(224, 224, 224)
                bordercol = Color.Gray
        End Select

        messageTitle = title
        messageBody = body

        ' With no caption array, a single "OK" button is made, so the button row never has zero
        ' cells.
        messageButtons.Clear()
        If IsNothing(buttons) Then
            ReDim buttons(0)
            buttons(0) = "OK"
        End If
        ReDim btnAnswer(buttons.GetUpperBound(0))

        For i = 0 To buttons.GetUpperBound(0)
            messageButtons.Add(buttons(i))
        Next

        borderSize.Width = (Me.Width - Me.ClientSize.Width)
        borderSize.Height = (Me.Height - Me.ClientSize.Height)

        titleSize = TextRenderer.MeasureText(messageTitle, messagetitleFont)
        bodySize = TextRenderer.MeasureText(messageBody, messagebodyFont)

        ' Width is the larger of 1.25 times the title width and the body width plus both icon
        ' columns. Height is 1.5 title heights, plus the larger of the icon height and 1.2 body
        ' heights, plus the button row. Example: title 200x20 and body 300x16 give width max(250,
        ' 428) = 428 and height 30 + 64 + 40 = 134.
        minMessageGridSize = New Size(Math.Max((titleSize.Width * 1.25),
                                               (bodySize.Width + 2 * minIconSize.Width)),
                                      (titleSize.Height * 1.5) +
                                      Math.Max(minIconSize.Height,
                                               bodySize.Height * 1.2) + buttonCellHeight)

        messageGrid = New cls_XPrinter.Grid(0, 0, minMessageGridSize.Width, minMessageGridSize.Height, 3, 3)
        With messageGrid
            ' The title row, the button row and both icon columns get fixed sizes; the middle row
            ' and column take what is left once RecalculateGridCells runs.
            .SetRowHeight(0, (titleSize.Height * 1.5))
            .SetRowHeight(2, buttonCellHeight)
            .SetColWidth(0, minIconSize.Width)
            .SetColWidth(2, minIconSize.Width)
            .RecalculateGridCells()
            .CreateMergedCell(0, 0, 2, 0)    'top-left-right
            .CreateMergedCell(0, 2, 2, 2)    'bottom-left-right
        End With

        ' Splits the bottom merged cell into one grid cell per caption, so each button gets an
        ' equal share of that row.
        buttonsGrid = New cls_XPrinter.Grid(messageGrid.GetGridMergedCell(2), messageButtons.Count, 1)
        With buttonsGrid
            .RecalculateGridCells()
        End With

        ' All buttons share one width: the widest caption measured with four leading spaces as
        ' padding, but never less than 80.
        mainMax = buttonMinWidth
        For i = 0 To buttons.GetUpperBound(0)
            max = TextRenderer.MeasureText("    " + messageButtons(i), buttonFont).Width
            If max > mainMax Then
                mainMax = max
            End If
        Next

        For i = 0 To buttons.GetUpperBound(0)
            btnAnswer(i) = New Button
            With btnAnswer(i)
                ' The name carries the index and caption, which the click handler reads back by
                ' position, e.g. "btn_Answer_1_Cancel".
                .Name = "btn_Answer_" & i.ToString & "_" & messageButtons(i)
                .Size = New Size(mainMax, buttonHeight)
                .Text = messageButtons(i)
                .Font = buttonFont
                ' Centres the button in its cell: for a cell from X 0 to 200 and a width of 80,
                ' Left = (0 + 200 - 80) / 2 = 60; Top is found the same way.
                Dim Left As Integer = (((((buttonsGrid.GetGridCell(i, 0).X1 + buttonsGrid.GetGridCell(i, 0).X2) - .Size.Width) / 2)))
                Dim Top As Integer = ((((buttonsGrid.GetGridCell(i, 0).Y1 + buttonsGrid.GetGridCell(i, 0).Y2) - .Size.Height) / 2))
                .Location = New Point(Left, Top)
                .Visible = True
            End With
            With Me
                .Controls.Add(btnAnswer(i))
                AddHandler btnAnswer(i).Click, AddressOf handler_btnAnswer_Click
                AddHandler btnAnswer(i).MouseEnter, AddressOf handler_btnAnswer_MouseEnter
                AddHandler btnAnswer(i).MouseLeave, AddressOf handler_btnAnswer_MouseLeave
            End With
        Next

        Me.Size = minMessageGridSize
        Me.CenterToScreen()

        ' Blocks until a button sets DialogResult, so the answer properties are filled before this
        ' constructor returns.
        Me.ShowDialog()

    End Sub    'New

#End Region

#Region " Events "

    ''' <summary>
    ''' "btn_Answer_" is 11 characters, so character 12 is the index and the caption starts at 14;
    ''' "btn_Answer_1_Cancel" gives answerIndex 1 and answer "Cancel".
    ''' </summary>
    Private Sub handler_btnAnswer_Click(sender As Button, e As EventArgs)
        answerIndex = Mid(sender.Name, 12, 1)
        answer = Mid(sender.Name, 14)
        Me.DialogResult = DialogResult.OK ' ends ShowDialog; under Mono Hide() leaves the forms below disabled
    End Sub

    ''' <summary>
    ''' Hover tints the caption in the border colour of the message type; MouseLeave restores black.
    ''' </summary>
    Private Sub handler_btnAnswer_MouseEnter(sender As Button, e As EventArgs)
        sender.ForeColor = bordercol
    End Sub

    Private Sub handler_btnAnswer_MouseLeave(sender As Button, e As EventArgs)
        sender.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Everything is painted from messageGrid coordinates, so the grid built in the constructor
    ''' must exist before the first paint.
    ''' </summary>
    Private Sub frmMessage_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            ' The top edge of the middle row separates the title band from the body band in all
            ' the fills and rectangles below.
            Dim midY As Integer = messageGrid.cellStartY(1)
            Dim titlePos, bodyPos As Point
            ' The title is centred in the first merged cell (the top row) and the body in the
            ' centre cell, using the sizes measured in the constructor.
            titlePos.X = (((messageGrid.GetGridMergedCell(1).X1 + messageGrid.GetGridMergedCell(1).X2) - titleSize.Width) / 2)
            titlePos.Y = (((messageGrid.GetGridMergedCell(1).Y1 + messageGrid.GetGridMergedCell(1).Y2) - titleSize.Height) / 2)

            bodyPos.X = (((messageGrid.GetGridCell(1, 1).X1 + messageGrid.GetGridCell(1, 1).X2) - bodySize.Width) / 2)
            bodyPos.Y = (((messageGrid.GetGridCell(1, 1).Y1 + messageGrid.GetGridCell(1, 1).Y2) - bodySize.Height) / 2)

            Using titleBrush As New SolidBrush(titleBackGround), bodyBrush As New SolidBrush(bodyBackground)
                ' The bands are inset by 2 pixels so the outer and coloured border rectangles
                ' drawn afterwards stay visible around them.
                .FillRectangle(titleBrush, 2, 2, messageGrid.GetGridRight - 5, midY - 3)
                .FillRectangle(bodyBrush, 2, midY + 2 _
                          , messageGrid.GetGridRight - 5,
                          messageGrid.GetGridBottom - midY - 5)
            End Using

            .DrawString(messageTitle, messagetitleFont, Brushes.Black, titlePos)
            .DrawString(messageBody, messagebodyFont, Brushes.Black, bodyPos)
            ' The same icon is drawn in the left and right columns, at 48x48 and vertically
            ' centred on the middle row. Its offsets use the size of image 0, so all images are
            ' assumed to share that size.
            .DrawImage(imgIcon.Images(messageType), CSng((minIconSize.Width - imgIcon.Images(0).Width) / 2),
                       CSng(((messageGrid.cellStartY(1) + messageGrid.cellStartY(2)) - imgIcon.Images(0).Height) / 2), 48, 48)
            .DrawImage(imgIcon.Images(messageType), CSng(messageGrid.GetGridRight - ((minIconSize.Width + imgIcon.Images(0).Width) / 2)),
                       CSng(((messageGrid.cellStartY(1) + messageGrid.cellStartY(2)) - imgIcon.Images(0).Height) / 2), 48, 48)

            Using grayPen As New Pen(Color.Gray), borderPen As New Pen(bordercol)
                ' A gray outer frame comes first, then a border-coloured frame around each band,
                ' then gray inner frames just inside them.
                .DrawRectangle(grayPen, 0, 0, messageGrid.GetGridRight - 1, messageGrid.GetGridBottom - 1)

                .DrawRectangle(borderPen, 1, 1, messageGrid.GetGridRight - 3, midY - 1)
                .DrawRectangle(borderPen, 1, midY, messageGrid.GetGridRight - 3, messageGrid.GetGridBottom - midY - 2)

                .DrawRectangle(grayPen, 2, midY + 1, messageGrid.GetGridRight - 5, messageGrid.GetGridBottom - midY - 4)
                .DrawRectangle(grayPen, 2, 2, messageGrid.GetGridRight - 5, midY - 3)
            End Using
        End With
    End Sub

    ''' <summary>
    ''' While the left button is held, the form moves by the screen distance the mouse travelled
    ''' since the last event; Pos is updated on every move, so the first step uses the last hover
    ''' position.
    ''' </summary>
    Private Sub frmMessage_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Top = Me.Top + (MousePosition.Y - Pos.Y)
            Me.Left = Me.Left + (MousePosition.X - Pos.X)
        End If
        Pos = MousePosition
    End Sub

    Private Sub frmMessage_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

#End Region

End Class
