''' <summary>
''' Lets the user choose, for each agent on the currently shown shift plan, whether to generate a
''' PDF, generate an Excel file and send an email, and then runs those actions in bulk. On load the
''' form works out two folder names from the shift plan. It reads the per-agent list from
''' agentemails.xml in the second folder, or builds and saves a new one, and then fills dgvEMail
''' from that list. The list in agentemaillist is the shared state: checkbox clicks, the
''' All/None/Invert buttons and the text box write into its items and copy the values into the grid,
''' while the create and email buttons read the flags and paths from it. Each item's rowIndex is its
''' grid row, and the click handlers use the grid row as the list position, so list order and
''' rowIndex must stay aligned.
''' </summary>
Public Class frmEmailShiftPlan

    Private myCrypt As New clsCryptoStuff
    Private myKey As Byte()

    Private agentemaillist As clsAgentEmailList

    Private shiftPlanFolderName As String
    Private emailListFolderName As String
    ''' <summary>
    ''' Position of the agent picked in the grid, or -1 while none is picked;
    ''' tbAdditionalText_TextChanged writes only while this is not -1.
    ''' </summary>
    Private selectedAgent As Integer = -1

    '############################################################################################################
    '!!! Handler control !!!
    '############################################################################################################
    Private Sub dgvEMail_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvEMail.CellClick
        ' The grid row is used directly as the list position, which holds because rows are added
        ' in list order and rowIndex is set to the loop counter in recreateCompleteList. A header
        ' click gives -1, which clears the selection.
        selectedAgent = e.RowIndex
        If (selectedAgent <> -1) Then
            lbSelAgentName.Text = agentemaillist.agentEmailList.Item(selectedAgent).agentFullName
            ' Setting the text box raises tbAdditionalText_TextChanged, which writes this same
            ' text back into the item and cell 9, so the stored value does not change.
            tbAdditionalText.Text = agentemaillist.agentEmailList.Item(selectedAgent).additionalText
        End If
    End Sub

    ''' <summary>
    ''' Copies a checkbox back into the list item. The column numbers 1 (PDF), 4 (XLSX) and 8 (send)
    ''' must match the layout written in displayAllAgentsInList. Row index -1 is the header row and
    ''' is ignored. The checked state is read as EditedFormattedValue: the click has toggled the cell
    ''' by now, but its Value changes only when the edit is committed.
    ''' </summary>
    Private Sub dgvEMail_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvEMail.CellMouseUp
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.RowIndex <> -1 Then
            Select Case e.ColumnIndex
                Case 1
                    agentemaillist.agentEmailList.Item(e.RowIndex).createPDF = dgvEMail.Rows(e.RowIndex).Cells(1).EditedFormattedValue
                Case 4
                    agentemaillist.agentEmailList.Item(e.RowIndex).createXLSX = dgvEMail.Rows(e.RowIndex).Cells(4).EditedFormattedValue
                Case 8
                    agentemaillist.agentEmailList.Item(e.RowIndex).sendEmail = dgvEMail.Rows(e.RowIndex).Cells(8).EditedFormattedValue
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Commits a checkbox toggle as soon as the cell turns dirty, so Cell.Value holds the new checked
    ''' state rather than the value from before the click.
    ''' </summary>
    Private Sub dgvEMail_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles dgvEMail.CurrentCellDirtyStateChanged
        If dgvEMail.IsCurrentCellDirty = True Then
            dgvEMail.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    '############################################################################################################
    '############################################################################################################
    '############################################################################################################
    Private Sub frmEmailShiftPlan_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Both folder names must be set before loadAgentEmailList runs, because that method reads
        ' the list file from emailListFolderName and recreateCompleteList builds paths in
        ' shiftPlanFolderName.
        shiftPlanFolderName = getShiftPlanFolderName(currentlyShownShiftPlan, True)
        emailListFolderName = getShiftPlanFolderName(currentlyShownShiftPlan, False)

        createKey()

        ' Loading must come before displaying, since displayAllAgentsInList walks agentemaillist
        ' without checking it for Nothing.
        loadAgentEmailList()

        displayAllAgentsInList()
    End Sub

    Private Sub createKey()
        ' Sizes the key to 32 bytes (indices 0 to 31) and fills each byte from its index, so every
        ' call produces the same array.
        ReDim myKey(31)
        For i = 0 To 31
            myKey(i) = i * 4S
        Next
    End Sub


    Private Sub displayAllAgentsInList()
        ' Rebuilds the grid from scratch, so rows from an earlier list never stay behind after
        ' btnRecreate.
        dgvEMail.Rows.Clear()

        For i = 0 To agentemaillist.agentEmailList.Count - 1
            Dim aEmail As clsAgentEmail = agentemaillist.agentEmailList.Item(i)
            ' Rows.Add(1) appends one empty row, and the cells below are addressed by
            ' aEmail.rowIndex, which must equal i for the values to land in the new row.
            dgvEMail.Rows.Add(1)
            dgvEMail.Rows(aEmail.rowIndex).Cells(0).Value = aEmail.agentFullName
            dgvEMail.Rows(aEmail.rowIndex).Cells(1).Value = aEmail.createPDF
            ' Checkbox cells take the back colour of their column's "All" button, which ties each
            ' column visually to its bulk buttons.
            dgvEMail.Rows(aEmail.rowIndex).Cells(1).Style.BackColor = btnPDFAll.BackColor
            dgvEMail.Rows(aEmail.rowIndex).Cells(2).Value = System.IO.Path.GetFileName(aEmail.pdfFileName)
            ' Cells 3 and 6 start as "-" and are replaced straight away by the file age, or by
            ' "n/a", in displayFileCompleteness.
            dgvEMail.Rows(aEmail.rowIndex).Cells(3).Value = "-"
            dgvEMail.Rows(aEmail.rowIndex).Cells(4).Value = aEmail.createXLSX
            dgvEMail.Rows(aEmail.rowIndex).Cells(4).Style.BackColor = btnXLSXAll.BackColor
            dgvEMail.Rows(aEmail.rowIndex).Cells(5).Value = System.IO.Path.GetFileName(aEmail.xlsxFileName)
            dgvEMail.Rows(aEmail.rowIndex).Cells(6).Value = "-"
            dgvEMail.Rows(aEmail.rowIndex).Cells(7).Value = aEmail.agentEmail
            dgvEMail.Rows(aEmail.rowIndex).Cells(8).Value = aEmail.sendEmail
            dgvEMail.Rows(aEmail.rowIndex).Cells(8).Style.BackColor = btnSendAll.BackColor
            dgvEMail.Rows(aEmail.rowIndex).Cells(9).Value = aEmail.additionalText
        Next

        displayFileCompleteness()
    End Sub

    Private Sub displayFileCompleteness()
        ' The Nothing check lets the timer tick safely before loadAgentEmailList has assigned the
        ' list.
        If Not IsNothing(agentemaillist) Then
            For i = 0 To agentemaillist.agentEmailList.Count - 1
                Dim aEmail As clsAgentEmail = agentemaillist.agentEmailList.Item(i)

                Dim exPDF As Boolean = System.IO.File.Exists(aEmail.pdfFileName)
                Dim exXLSX As Boolean = System.IO.File.Exists(aEmail.xlsxFileName)

                If exPDF Then
                    Dim FInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(aEmail.pdfFileName)
                    ' Age in seconds from the file's last write to now; for example, a PDF written
                    ' 150 seconds ago shows "2 m" in cell 3.
                    Dim timediff As Integer = DateDiff(DateInterval.Second, FInfo.LastWriteTime, DateTime.Now)
                    ' Green marks an existing file and MistyRose a missing one. Each row's colours
                    ' and age text are set again on every call, so a file created or deleted
                    ' outside the form shows up on the next timer tick.
                    dgvEMail.Rows(aEmail.rowIndex).Cells(2).Style.BackColor = Color.LightGreen
                    dgvEMail.Rows(aEmail.rowIndex).Cells(3).Style.BackColor = Color.LightGreen
                    dgvEMail.Rows(aEmail.rowIndex).Cells(3).Value = getInterval(timediff)
                Else
                    dgvEMail.Rows(aEmail.rowIndex).Cells(2).Style.BackColor = Color.MistyRose
                    dgvEMail.Rows(aEmail.rowIndex).Cells(3).Style.BackColor = Color.MistyRose
                    dgvEMail.Rows(aEmail.rowIndex).Cells(3).Value = "n/a"
                End If
                If exXLSX Then
                    Dim FInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(aEmail.xlsxFileName)
                    Dim timediff As Integer = DateDiff(DateInterval.Second, FInfo.LastWriteTime, DateTime.Now)
                    dgvEMail.Rows(aEmail.rowIndex).Cells(5).Style.BackColor = Color.LightGreen
                    dgvEMail.Rows(aEmail.rowIndex).Cells(6).Style.BackColor = Color.LightGreen
                    dgvEMail.Rows(aEmail.rowIndex).Cells(6).Value = getInterval(timediff)
                Else
                    dgvEMail.Rows(aEmail.rowIndex).Cells(5).Style.BackColor = Color.MistyRose
                    dgvEMail.Rows(aEmail.rowIndex).Cells(6).Style.BackColor = Color.MistyRose
                    dgvEMail.Rows(aEmail.rowIndex).Cells(6).Value = "n/a"
                End If

                dgvEMail.Rows(aEmail.rowIndex).Cells(8).Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                dgvEMail.Rows(aEmail.rowIndex).Cells(9).Style.Alignment = Windows.Forms.DataGridViewContentAlignment.TopLeft

            Next
        End If

    End Sub

    ''' <summary>
    ''' Turns an age in seconds into the largest whole unit using integer division: 45 gives "45 s",
    ''' 3599 gives "59 m", 7200 gives "2 h", and 90000 gives " 1 d".
    ''' </summary>
    Private Function getInterval(ByVal seconds As Integer) As String
        Select Case seconds
            Case 0
                Return "now"
            Case 1 To 59
                Return seconds & " s"
            Case 60 To 3599
                Return (seconds \ 60) & " m"
            Case 3600 To 86399
                Return (seconds \ 3600) & " h"
            Case Else
                ' Str puts a leading space before positive numbers, so day values read like " 3
                ' d". A negative age, such as a file stamped in the future, also falls here: -5 \
                ' 86400 is 0, which gives " 0 d".
                Return Str(seconds \ (24 * 3600)) & " d"
        End Select
    End Function
    '############################################################################################################
    '############################################################################################################
    '############################################################################################################
    Private Sub btnRecreate_Click(sender As System.Object, e As System.EventArgs) Handles btnRecreate.Click
        recreateCompleteList()
        displayAllAgentsInList()
    End Sub

    Private Sub recreateCompleteList()
        ' A new empty list replaces the current one, so every flag and additional text edited
        ' since the last save is dropped.
        agentemaillist = New clsAgentEmailList

        If Not System.IO.Directory.Exists(emailListFolderName) Then
            System.IO.Directory.CreateDirectory(emailListFolderName)
        End If


        currentShownShiftPlanAgentList = createShiftPlanAgentStringList(currentlyShownShiftPlan, False)
        ' Stores the agent order taken from the shift plan in the settings object before the
        ' per-agent items are built in that same order.
        mysett.shiftplanagentorder.setShiftPlanAgentOrder(currentShownShiftPlanAgentList)


        For i = 0 To currentShownShiftPlanAgentList.Count - 1

            Dim aEmail As New clsAgentEmail

            With aEmail
                Dim abbr As String = currentShownShiftPlanAgentList.Item(i)
                ' The agent index comes from the settings by abbreviation and is used to read both
                ' the full name and the email address of that agent.
                Dim agentIndex As Integer = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList.Item(i))
                Dim fNamePDF As String = getShiftPlanPDFfilename(currentlyShownShiftPlan, abbr)
                Dim fNameXLSX As String = getShiftPlanXLSXfilename(currentlyShownShiftPlan, abbr)

                ' rowIndex is the loop counter, so the item's list position and its grid row
                ' match, which the grid handlers rely on.
                .rowIndex = i
                .agentAbbr = currentShownShiftPlanAgentList.Item(i)
                .agentFullName = mysett.agents.agents(agentIndex).getFullName
                ' Every new item starts with all three actions switched on and no additional text.
                .createPDF = True
                .pdfFileName = shiftPlanFolderName & "\" & fNamePDF
                .createXLSX = True
                .xlsxFileName = shiftPlanFolderName & "\" & fNameXLSX
                .agentEmail = mysett.agents.agents(agentIndex).emailAddress
                .sendEmail = True
                .additionalText = ""
            End With

            agentemaillist.agentEmailList.Add(aEmail)

            ' The file is rewritten after each item is added, so it ends up holding the full list.
            ' If the loop stops early, the file keeps the items added up to that point.
            agentemaillist.saveToFile(emailListFolderName & "\agentemails.xml")

        Next
    End Sub


    Private Sub loadAgentEmailList()
        Dim fileName As String = emailListFolderName & "\agentemails.xml"
        ' An existing file wins; only when it is missing is the list rebuilt from the shift plan,
        ' and that rebuild also writes the file.
        If System.IO.File.Exists(fileName) Then

            agentemaillist = New clsAgentEmailList(fileName)
        Else
            recreateCompleteList()

        End If
    End Sub

    Private Sub tbAdditionalText_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbAdditionalText.TextChanged
        If selectedAgent <> -1 Then
            ' The list item is found by selection position, but the grid cell is found through the
            ' item's own rowIndex.
            With agentemaillist.agentEmailList.Item(selectedAgent)
                .additionalText = tbAdditionalText.Text()
                dgvEMail.Rows(.rowIndex).Cells(9).Value = .additionalText
            End With
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Writes the in-memory list, including grid and text-box edits; the target for this
        ' argument is chosen inside saveToFile.
        agentemaillist.saveToFile("")
    End Sub
    '############################################################################################################
    '############################################################################################################
    '############################################################################################################
    Private Sub btnPDFAll_Click(sender As System.Object, e As System.EventArgs) Handles btnPDFAll.Click, btnPDFInvert.Click, btnPDFNone.Click

        For i = 0 To agentemaillist.agentEmailList.Count - 1
            With agentemaillist.agentEmailList.Item(i)
                Select Case CType(sender, Button).Name
                    Case "btnPDFAll"
                        .createPDF = True
                    Case "btnPDFNone"
                        .createPDF = False
                    Case "btnPDFInvert"
                        .createPDF = Not .createPDF
                End Select
                ' The cell is written after each change so the grid matches the list without a
                ' full redisplay.
                dgvEMail.Rows(.rowIndex).Cells(1).Value = .createPDF
            End With
        Next
    End Sub

    ''' <summary>
    ''' Same scheme as the PDF buttons, applied to the createXLSX flag and checkbox column 4.
    ''' </summary>
    Private Sub btnXLSXAll_Click(sender As System.Object, e As System.EventArgs) Handles btnXLSXInvert.Click, btnXLSXNone.Click, btnXLSXAll.Click
        For i = 0 To agentemaillist.agentEmailList.Count - 1
            With agentemaillist.agentEmailList.Item(i)
                Select Case CType(sender, Button).Name
                    Case "btnXLSXAll"
                        .createXLSX = True
                    Case "btnXLSXNone"
                        .createXLSX = False
                    Case "btnXLSXInvert"
                        .createXLSX = Not .createXLSX
                End Select
                dgvEMail.Rows(.rowIndex).Cells(4).Value = .createXLSX
            End With
        Next
    End Sub


    ''' <summary>
    ''' Same scheme again for the sendEmail flag and column 8; btnEmail reads this flag to decide
    ''' which agents get a message.
    ''' </summary>
    Private Sub btnSendAll_Click(sender As System.Object, e As System.EventArgs) Handles btnSendAll.Click, btnSendInvert.Click, btnSendNone.Click

        For i = 0 To agentemaillist.agentEmailList.Count - 1
            With agentemaillist.agentEmailList.Item(i)
                Select Case CType(sender, Button).Name
                    Case "btnSendAll"
                        .sendEmail = True
                    Case "btnSendNone"
                        .sendEmail = False
                    Case "btnSendInvert"
                        .sendEmail = Not .sendEmail
                End Select
                dgvEMail.Rows(.rowIndex).Cells(8).Value = .sendEmail
            End With
        Next
    End Sub

    Private Sub btnCreatePDF_Click(sender As System.Object, e As System.EventArgs) Handles btnCreatePDF.Click

        For i = 0 To agentemaillist.agentEmailList.Count - 1
            With agentemaillist.agentEmailList.Item(i)
                If .createPDF = True Then
                    Dim fNamePDFxx As String = getShiftPlanPDFfilename(currentlyShownShiftPlan, mysett.agents.agents(loginIndex).abbreviation)
                    ' Each file is created at the item's stored pdfFileName. Success or failure is
                    ' only logged, with the plan month formatted as two-digit month and four-digit
                    ' year, and the loop carries on with the next agent.
                    If createPDFshiftplan(currentlyShownShiftPlan, .agentAbbr, .pdfFileName) Then
                        MyLog.NewEvent("Shiftplan PDF created for: " & .agentAbbr & " (" & currentlyShownShiftPlan.validity.ToString("MM.yyyy") & ")")
                    Else
                        MyLog.NewError("Error while creating shiftplan  for: " & .agentAbbr & " (" & currentlyShownShiftPlan.validity.ToString("MM.yyyy") & ")")
                    End If
                End If
            End With
        Next
        ' Repaints the status columns right away so new files turn green without waiting for the
        ' timer.
        displayFileCompleteness()


        ' The prompt appears after every run, even when no agent was flagged or every creation
        ' failed.
        myMessage = New frmMessage("i", "Files created", "The PDF files can be found in the folder: " & shiftPlanFolderName & vbCrLf & "Do you want to open that folder ?", {"Yes", "No"})

        If myMessage.answer = "Yes" Then
            startWithShell(shiftPlanFolderName)
        End If
    End Sub

    Private Sub btnCreateXLSX_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateXLSX.Click

        For i = 0 To agentemaillist.agentEmailList.Count - 1
            With agentemaillist.agentEmailList.Item(i)
                If .createXLSX = True Then
                    Dim fNamePDFxx As String = ""
                    ' Excel files are written to the item's xlsxFileName; errors are logged per
                    ' agent just like the PDF run.
                    If createExcelShiftPlan(currentlyShownShiftPlan, .agentAbbr, .xlsxFileName, False) Then
                        MyLog.NewEvent("Shiftplan XLSX created for: " & .agentAbbr & " (" & currentlyShownShiftPlan.validity.ToString("MM.yyyy") & ")")
                    Else
                        MyLog.NewError("Error while creating XLSX shiftplan for: " & .agentAbbr & " (" & currentlyShownShiftPlan.validity.ToString("MM.yyyy") & ")")
                    End If
                End If
            End With
        Next
        displayFileCompleteness()


        myMessage = New frmMessage("i", "Files created", "The Excel file can be found in the folder: " & shiftPlanFolderName & vbCrLf & "Do you want to open that folder ?", {"Yes", "No"})

        If myMessage.answer = "Yes" Then
            startWithShell(shiftPlanFolderName)
        End If

    End Sub

    Private Sub btnEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnEmail.Click
        ' Every message is built first, so the user confirms one total count before anything is
        ' sent.
        Dim mLst As New List(Of clsSmtpEmail)

        For i = 0 To agentemaillist.agentEmailList.Count - 1
            With agentemaillist.agentEmailList.Item(i)
                If .sendEmail = True Then
                    ' monthStr is indexed from zero, so a validity in month 3 reads monthStr(2),
                    ' followed by the year.
                    Dim monthshiftplan As String = monthStr(currentlyShownShiftPlan.validity.Month - 1) & " " & currentlyShownShiftPlan.validity.Year
                    Dim myEmail As New clsSmtpEmail(2)

                    myEmail.AddRecipient(clsSmtpEmail.MessageType_Enum.RECIPIENT_TYPE_To, .agentEmail)
                    myEmail.SetSubject("Shift plan for " & monthshiftplan)
                    myEmail.AddBody("Hello, " & vbCrLf)
                    myEmail.AddBody("Please find attached the shift plan for " & monthshiftplan & "." & vbCrLf)
                    If Not .additionalText = "" Then
                        myEmail.AddBody(.additionalText & vbCrLf)
                    End If
                    myEmail.AddBody("Regards," & vbCrLf)
                    myEmail.AddBody("Jana Novak," & vbCrLf)

                    ' Attachments are added only for files that exist when the message is built,
                    ' so a missing PDF or XLSX is left out without any warning.
                    If System.IO.File.Exists(.pdfFileName) Then
                        myEmail.AddAttachment(.pdfFileName)
                    End If
                    If System.IO.File.Exists(.xlsxFileName) Then
                        myEmail.AddAttachment(.xlsxFileName)
                    End If

                    mLst.Add(myEmail)
                End If
            End With
        Next

        If mLst.Count > 0 Then
            ' Declining here discards the whole batch; nothing has been sent at this point.
            myMessage = New frmMessage("q", "Confirmation required", "Send email(s) to " & mLst.Count & " agents ?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                For i = 0 To mLst.Count - 1
                    Try
                        ' Messages go out one after another with a 500 ms pause between them. A
                        ' failure is logged with the message's first To address and does not stop
                        ' the remaining sends.
                        mLst(i).SendEmail(True)
                        waitMs(500)
                    Catch ex As Exception
                        MyLog.NewError("Error while sending shiftplan to: " & mLst(i).To_Recipients(0))
                    End Try
                Next
            End If
        End If

        If Not IsNothing(mLst) Then
            mLst = Nothing
        End If

    End Sub

    Private Sub timFileCheck_Tick(sender As System.Object, e As System.EventArgs) Handles timFileCheck.Tick
        ' Periodic refresh keeps the file ages and colours current while the form stays open.
        displayFileCompleteness()
    End Sub

    Private Sub flpButtons_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles flpButtons.Paint

    End Sub
End Class
