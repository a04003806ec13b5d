''' <summary>
''' Starts the application with logging, an optional licence gate, the window title and the tray
''' icon. It also paints a shadowed logo text and a tiled watermark behind forms, and polls a
''' command file that can end the program. Both start routines call SetEMSConstants and then create
''' the shared MyLog, so they must run before any other code here logs. UpdateLogoPicture and
''' DrawFormBackground take Paint event arguments and draw only through their Graphics.
''' </summary>
Module modEMS

    Public Sub StartApplicationEMSStuff()

        'Set main program constants
        SetEMSConstants()

        'Init Log and Errorhandler
        MyLog = New cls_LogAndError
        ' Log output goes to the log form's text box, and this happens before the licence check so
        ' the licence message is captured there.
        MyLog.addRichTextBox(frmLog.rtbLog)

        'EMS license check
        Dim LicenseSupervisionStatus As cls_License = New cls_License
        ' The licence message is logged whether or not the licence turns out to be valid.
        MyLog.NewEvent(LicenseSupervisionStatus.message)

        'If licence is not valid -> exit program
        If LicenseSupervisionStatus.isvalid = False Then
            MyLog.NewError("Program was closed due to licence problems.")
            ' On this path the title and tray icon are never set.
            ExitApplication()
        Else
            'Licence is ok

            'Show congratulation & log start time
            MyLog.NewEvent("Program started.")
            frmShiftPlan.Text = ProgramNameWithVersion

            ' When EXERunning reports False, a suffix is added to the title.
            If EXERunning() = False Then
                frmShiftPlan.Text += " (running in IDE environment)"
            End If

            'Provide tray Icon
            frmShiftPlan.notIcon.Icon = frmShiftPlan.Icon
            frmShiftPlan.notIcon.Text = "Shift Plan"
            MyLog.NewEvent("Tray icon created successfully.")

        End If

    End Sub
    ''' <summary>
    ''' Runs the same startup as StartApplicationEMSStuff without the licence check, so it always
    ''' reaches the title and tray setup.
    ''' </summary>
    Public Sub StartApplicationEMSStuffWithoutLicense()

        'Set main program constants
        SetEMSConstants()

        'Init Log and Errorhandler
        MyLog = New cls_LogAndError
        MyLog.addRichTextBox(frmLog.rtbLog)

        'Show congratulation & log start time
        MyLog.NewEvent("Program started.")
        frmShiftPlan.Text = ProgramNameWithVersion

        If EXERunning() = False Then
            frmShiftPlan.Text += " (running in IDE environment)"
        End If

        'Provide tray Icon
        frmShiftPlan.notIcon.Icon = frmShiftPlan.Icon
        frmShiftPlan.notIcon.Text = "Shift Plan"
        MyLog.NewEvent("Tray icon created successfully.")

    End Sub
    Public Sub UpdateLogoPicture(e As System.Windows.Forms.PaintEventArgs)

        'Shadow Text
        Using fntTitle As New Font("Tahoma", 12, FontStyle.Bold), fntVersion As New Font("Tahoma", 10, FontStyle.Regular), fntCopyright As New Font("Tahoma", 8, FontStyle.Bold)
        ' Each text is drawn twice: gray shifted one pixel down-right first, then the foreground
        ' on top, so only the gray edge shows as a shadow.
        e.Graphics.DrawString("Shift Plan", fntTitle, Brushes.Gray, 1, 1)
        e.Graphics.DrawString("Shift Plan", fntTitle, Brushes.Black, 0, 0)

        'version string
        e.Graphics.DrawString("Version " & Application.ProductVersion, fntVersion, Brushes.Gray, 2, 17)
        e.Graphics.DrawString("Version " & Application.ProductVersion, fntVersion, Brushes.Black, 1, 16)

        'Copyright
        e.Graphics.DrawString("© Jordan Avery", fntCopyright, Brushes.Gray, 100, 42)
        e.Graphics.DrawString("© Jordan Avery", fntCopyright, Brushes.Blue, 99, 41)
        End Using

    End Sub

    Public Sub DrawFormBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        'Draw Text in background
        Dim thisForm = CType(sender, Form)
        Dim RowCount = 0
        Dim offset_x = 0

        ' The tile size comes from a fixed sample string in the watermark font, so the spacing
        ' does not follow the length of the watermark text.
        EMSWatermarkSize = e.Graphics.MeasureString("StringToMeasure", EMSWaterMarkFont)

        For top As Integer = 0 To thisForm.Height Step EMSWatermarkSize.Height + EMSWatermarkSpace_Y
            ' Each row starts one tile width left of the form and shifts right by the row offset,
            ' wrapped by the tile width. With width 100 and offset 30, rows start at -100, -70,
            ' -40, -10, then -80.
            offset_x = -EMSWatermarkSize.Width + ((RowCount * EMSWatermarkOffset_X) Mod EMSWatermarkSize.Width)
            For left As Integer = offset_x To thisForm.Width Step EMSWatermarkSize.Width + EMSWatermarkSpace_X
                'Draw Front color of watermark
                Using brFront As New SolidBrush(Drawing.Color.FromArgb(thisForm.BackColor.R + EMSWaterMarkColorOffset * EMSWaterMarkColor.R, thisForm.BackColor.G + EMSWaterMarkColorOffset * EMSWaterMarkColor.G, thisForm.BackColor.B + EMSWaterMarkColorOffset * EMSWaterMarkColor.B))
                    e.Graphics.DrawString(EMSWaterMarkText, EMSWaterMarkFont, brFront, left, top)
                End Using

                'Draw Edge of watermark
                If EMSWatermarkIsRaised = True Then
                    ' The edge is drawn after the front text in the back colour, 2 pixels up-left,
                    ' so it covers most of the front text and leaves a sliver along its
                    ' lower-right side.
                    Using brEdge As New SolidBrush(thisForm.BackColor)
                        e.Graphics.DrawString(EMSWaterMarkText, EMSWaterMarkFont, brEdge, left - 2, top - 2)
                    End Using
                End If

            Next

            ' The row count grows so that each following row gets a larger horizontal shift.
            RowCount += 1

        Next
    End Sub

    'EMS spezific routines
    Public Sub CheckForCommandFile()
        Dim objStreamReader As System.IO.StreamReader
        Dim command As String

        'Check first if file exists
        Try
            ' Any exception from the existence check, opening or reading is caught and discarded,
            ' and the program keeps running.
            If System.IO.File.Exists(commandFileName) Then
                objStreamReader = New System.IO.StreamReader(commandFileName)

                Do While objStreamReader.Peek() <> -1
                    command = objStreamReader.ReadLine()
                    ' Upper-casing makes the commands case-insensitive, and lines matching neither
                    ' command are ignored.
                    Select Case UCase$(command)
                        Case "LOCK"
                            'Locking not implemented for this application

                        Case "KILL"
                            MyLog.NewEvent("Program was terminated by Master command.")
                            ' ExitApplication is called while the reader is still open.
                            ExitApplication()

                    End Select
                Loop

                'Closing files
                objStreamReader.Close()
                objStreamReader.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Module
