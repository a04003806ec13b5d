' Shows a modal dialog in which a password is entered by pointing at a 16 x 16 grid of character
' codes 0 to 255 instead of typing. The constructor builds the controls, draws the grid, starts
' the stopwatch and the 100 ms display timer, and then blocks in ShowDialog until the form closes.
' passwordStr and passwordBytes are therefore final when New returns. Every mouse move over the
' grid restarts the stopwatch, and a move that follows a rest longer than acceptMs appends the
' code of the cell under the pointer. The timer turns the cursor into an arrow once such a rest
' has lasted long enough. Ok stores the UTF-8 bytes and closes the form, and Clear empties the
' text and bytes.
Partial Public Class cls_PasswordEntry
    ''' <summary>
    ''' Milliseconds the pointer must stay still before its next move over the grid enters a
    ''' character.
    ''' </summary>
    Private Const acceptMs As Integer = 500
    Private WithEvents MyForm As New Form
    Private tlpMain As TableLayoutPanel 'TableLayoutPanel contains the form
    Private tlpTop As TableLayoutPanel 'TableLayoutPanel contains the top big buttons
    Private btnClear As Button 'Clear button
    Private btnOk As Button 'Ok button
    Private tbPassword As TextBox
    Private picDisplay As PictureBox
    Private displaytimer As Timer

    Public Property passwordStr As String = ""
    Public Property passwordBytes As Byte()
    ''' <summary>
    ''' 512 pixels is 16 cells of 32 pixels in each direction, matching picDisplay's size so that
    ''' mouse coordinates map straight to cells.
    ''' </summary>
    Private passwordBitmap As New Bitmap(512, 512)
    Private moveTimer As New Stopwatch
    Private curAscii As Integer = 0

    Private borderSize As Size

    Public Sub New()

        CreateFormContents()
        createPasswordBitmap()
        moveTimer.Start()
        displaytimer.Start()
        MyForm.ShowDialog()

    End Sub
    Private Sub createPasswordBitmap()
        Dim bigFont As Font = New Font("Tahoma", 12, FontStyle.Bold)
        Dim smallFont As Font = New Font("Tahoma", 7)
        Dim myBrush As New SolidBrush(Color.FromArgb(230, 230, 230))
        Dim myBrush2 As New SolidBrush(Color.FromArgb(200, 200, 200))
        Dim curBrush As SolidBrush = Nothing
        Dim curChar As Integer
        Dim g As Graphics

        g = Graphics.FromImage(passwordBitmap)
        g.Clear(Color.White)

        For x = 0 To 15
            For y = 0 To 15
                ' Two alternating grey shades make a checkerboard, and each 31-pixel fill leaves a
                ' one-pixel line between cells.
                If (x + y) Mod 2 = 0 Then
                    curBrush = myBrush
                Else
                    curBrush = myBrush2
                End If
                g.FillRectangle(curBrush, New Rectangle(x * 32, y * 32, 31, 31))
                ' Cell (x, y) shows code y * 16 + x, the same formula pictureMouseMove uses to
                ' read a cell back; column 3 of row 2 is 35.
                curChar = y * 16 + x
                g.DrawString(curChar, smallFont, Brushes.Gray, New Point(x * 32, y * 32))
                ' Codes below 32 show only their small number. For the others the glyph is placed
                ' against the cell's lower-right corner by subtracting its measured size.
                If curChar >= 32 Then
                    Dim textSize As SizeF
                    textSize = g.MeasureString(Chr(curChar), bigFont)
                    g.DrawString(Chr(curChar), bigFont, Brushes.DarkBlue, New Point((x + 1) * 32 - CInt(textSize.Width), (y + 1) * 32 - CInt(textSize.Height)))
                End If

            Next
        Next
        g.Dispose()
        smallFont.Dispose()
        bigFont.Dispose()
        myBrush.Dispose()
        myBrush2.Dispose()
        g = Nothing
        picDisplay.Image = passwordBitmap
    End Sub

    Private Sub formClosing(sender As Object, e As FormClosingEventArgs)
    End Sub

    Private Sub killpassword(sender As Object, e As EventArgs)
        tbPassword.Text = ""
        ' Clearing tbPassword fires its TextChanged handler, which also empties passwordStr and
        ' disables Ok.
        passwordBytes = New Byte() {}
    End Sub

    Private Sub okPassword(sender As Object, e As EventArgs)
        ' Chr maps codes above 127 through the system ANSI code page, and UTF-8 encodes such
        ' characters in more than one byte, so the byte count can exceed the character count.
        passwordBytes = Text.Encoding.UTF8.GetBytes(passwordStr)
        killForm()
    End Sub

    Private Sub refreshTimerDisplay(sender As Object, e As EventArgs)
        ' The timer only changes the cursor; the character is taken by the next mouse move.
        If moveTimer.ElapsedMilliseconds > acceptMs Then
            picDisplay.Cursor = Cursors.Arrow
        End If
    End Sub
    Private Sub picureMouseEnter(sender As Object, e As EventArgs)
        ' Restarting on entry keeps the first move inside the grid from counting time the pointer
        ' spent outside it.
        moveTimer.Reset()
        moveTimer.Start()
    End Sub

    Private Sub handler_tbPassowrd_TextChanged(sender As Object, e As EventArgs)
        btnOk.Enabled = tbPassword.Text.Length > 0
        passwordStr = tbPassword.Text
    End Sub
    Public Sub pictureMouseMove(sender As Object, e As MouseEventArgs)
        ' The elapsed time is read before the restart below, so it measures the pause since the
        ' previous move or entry; the title displays it.
        Dim curTime As Integer = moveTimer.ElapsedMilliseconds
        MyForm.Text = "timer:" & curTime
        moveTimer.Reset()
        moveTimer.Start()
        picDisplay.Cursor = Cursors.WaitCursor
        ' Because every move restarts the wait, the pointer must rest again after each accepted
        ' character before the next one is taken.
        If curTime > acceptMs Then
            Dim p As Point
            ' Clamping to 0..511 keeps the code within 0..255 when the event reports a point
            ' outside the picture; X = 600 becomes 511, which is column 15.
            p = New Point(Math.Max(0, Math.Min((e.X), 511)), Math.Max(0, Math.Min((e.Y), 511)))
            curAscii = (p.Y \ 32) * 16 + (p.X \ 32)
            tbPassword.Text &= Chr(curAscii)
        End If
    End Sub

    Private Sub killForm()
        passwordBitmap = Nothing
        MyForm.Close()
    End Sub

    ''' <summary>
    ''' Builds the dialog: the Clear and Ok buttons on top, the entered text below them and the
    ''' 512 x 512 character grid at the bottom. The form is sized to fit the grid.
    ''' </summary>
    Private Sub CreateFormContents()
        tlpMain = New TableLayoutPanel
        tlpTop = New TableLayoutPanel
        btnClear = New Button
        btnOk = New Button
        tbPassword = New TextBox
        picDisplay = New PictureBox
        displaytimer = New Timer

        With btnClear
            .Text = "Clear"
            .Font = New Font("Tahoma", 12, FontStyle.Bold)
            .Dock = DockStyle.Fill
        End With
        With btnOk
            .Text = "Ok"
            .Font = New Font("Tahoma", 12, FontStyle.Bold)
            .Dock = DockStyle.Fill
            .Enabled = False
        End With
        With tlpTop
            .ColumnCount = 2
            .RowCount = 1
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            .Controls.Add(btnClear, 0, 0)
            .Controls.Add(btnOk, 1, 0)
            .Dock = DockStyle.Fill
            .Margin = New Padding(0)
        End With
        With tbPassword
            ' ReadOnly leaves the grid as the only way to enter text, and the system password
            ' character hides which codes were picked.
            .ReadOnly = True
            .UseSystemPasswordChar = True
            .Dock = DockStyle.Fill
        End With
        With picDisplay
            .Size = New Size(512, 512)
            .Margin = New Padding(0)
            .Cursor = Cursors.WaitCursor
        End With
        With tlpMain
            .ColumnCount = 1
            .RowCount = 3
            ' Absolute sizes keep the grid at exactly 512 pixels, so mouse coordinates match the
            ' bitmap's cells.
            .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 512))
            .RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
            .RowStyles.Add(New RowStyle(SizeType.Absolute, 26))
            .RowStyles.Add(New RowStyle(SizeType.Absolute, 512))
            .Controls.Add(tlpTop, 0, 0)
            .Controls.Add(tbPassword, 0, 1)
            .Controls.Add(picDisplay, 0, 2)
            .Dock = DockStyle.Fill
        End With

        displaytimer.Interval = 100

        AddHandler btnClear.Click, AddressOf killpassword
        AddHandler btnOk.Click, AddressOf okPassword
        AddHandler tbPassword.TextChanged, AddressOf handler_tbPassowrd_TextChanged
        AddHandler picDisplay.MouseEnter, AddressOf picureMouseEnter
        AddHandler picDisplay.MouseMove, AddressOf pictureMouseMove
        AddHandler displaytimer.Tick, AddressOf refreshTimerDisplay
        AddHandler MyForm.FormClosing, AddressOf formClosing

        With MyForm
            .Text = "Password"
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            .StartPosition = FormStartPosition.CenterScreen
            .Controls.Add(tlpMain)
            ' The border is what the window adds around its client area.
            borderSize = .Size - .ClientSize
            ' The height adds tlpMain's three row heights (40, 26 and 512) and the width its
            ' single 512 column, each plus 6 and the window border, so the client area holds the
            ' fixed layout.
            .Size = New Size(512 + 6 + borderSize.Width, 40 + 26 + 512 + 6 + borderSize.Height)
        End With
    End Sub
End Class
