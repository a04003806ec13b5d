Partial Public Class cls_PasswordEntry
    ''' <summary>
    ''' A character is entered when the pointer has rested on the grid for longer than this many
    ''' milliseconds and then moves. The character is taken at the position of that move.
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
    ''' 16 cells of 32 pixels per side give one cell for each code from 0 to 255.
    ''' </summary>
    Private passwordBitmap As New Bitmap(512, 512)
    Private moveTimer As New Stopwatch
    Private curAscii As Integer = 0

    Private borderSize As Size

    ''' <summary>
    ''' ShowDialog blocks, so the results are set when New returns. If the dialog closes without Ok,
    ''' passwordBytes stays Nothing, or is an empty array after Clear.
    ''' </summary>
    Public Sub New()

        CreateFormContents()
        createPasswordBitmap()
        moveTimer.Start()
        displaytimer.Start()
        MyForm.ShowDialog()

    End Sub
    Private Sub createPasswordBitmap()
        Dim bigFont As Font = New Font("Tahoma", 12, FontStyle.Bold)
        Dim myBrush As New SolidBrush(Color.FromArgb(230, 230, 230))
        Dim myBrush2 As New SolidBrush(Color.FromArgb(200, 200, 200))
        Dim curBrush As SolidBrush = Nothing
        Dim curChar As Integer
        Dim g As Graphics

        g = Graphics.FromImage(passwordBitmap)
        g.Clear(Color.White)

        For x = 0 To 15
            For y = 0 To 15
                If (x + y) Mod 2 = 0 Then
                    curBrush = myBrush
                Else
                    curBrush = myBrush2
                End If
                g.FillRectangle(curBrush, New Rectangle(x * 32, y * 32, 31, 31))
                curChar = y * 16 + x
                g.DrawString(curChar, New Font("Tahoma", 7), Brushes.Gray, New Point(x * 32, y * 32))
                ' Codes below 32 are control characters and show only their number, but selecting
                ' them still appends them.
                If curChar >= 32 Then
                    Dim textSize As SizeF
                    textSize = g.MeasureString(Chr(curChar), bigFont)
                    g.DrawString(Chr(curChar), bigFont, Brushes.DarkBlue, New Point((x + 1) * 32 - CInt(textSize.Width), (y + 1) * 32 - CInt(textSize.Height)))
                End If

            Next
        Next
        g = Nothing
        picDisplay.Image = passwordBitmap
    End Sub

    Private Sub formClosing(sender As Object, e As FormClosingEventArgs)
    End Sub

    Private Sub killpassword(sender As Object, e As EventArgs)
        tbPassword.Text = ""
        passwordBytes = New Byte() {}
    End Sub

    Private Sub okPassword(sender As Object, e As EventArgs)
        ' Chr maps codes 128 to 255 through an ANSI code page, so such characters can take more
        ' than one UTF-8 byte.
        passwordBytes = Text.Encoding.UTF8.GetBytes(passwordStr)
        killForm()
    End Sub

    Private Sub refreshTimerDisplay(sender As Object, e As EventArgs)
        ' The arrow cursor signals that the rest time has passed and the next move will enter a
        ' character.
        If moveTimer.ElapsedMilliseconds > acceptMs Then
            picDisplay.Cursor = Cursors.Arrow
        End If
    End Sub
    Private Sub picureMouseEnter(sender As Object, e As EventArgs)
        ' Restarting here means the pointer must rest again before the first character counts.
        moveTimer.Reset()
        moveTimer.Start()
    End Sub

    Private Sub handler_tbPassowrd_TextChanged(sender As Object, e As EventArgs)
        btnOk.Enabled = tbPassword.Text.Length > 0
        passwordStr = tbPassword.Text
    End Sub
    Public Sub pictureMouseMove(sender As Object, e As MouseEventArgs)
        Dim curTime As Integer = moveTimer.ElapsedMilliseconds
        MyForm.Text = "timer:" & curTime
        moveTimer.Reset()
        moveTimer.Start()
        picDisplay.Cursor = Cursors.WaitCursor
        If curTime > acceptMs Then
            Dim p As Point
            ' Clamped to 0..511 so the code stays within 0..255. Example: X=100, Y=70 gives
            ' (70\32)*16 + 100\32 = 2*16 + 3 = 35.
            p = New Point(Math.Max(0, Math.Min((e.X), 511)), Math.Max(0, Math.Min((e.Y), 511)))
            curAscii = (p.Y \ 32) * 16 + (p.X \ 32)
            ' Appending raises TextChanged, which copies the text to passwordStr and enables Ok.
            tbPassword.Text &= Chr(curAscii)
        End If
    End Sub

    Private Sub killForm()
        passwordBitmap = Nothing
        MyForm.Close()
    End Sub
End Class
