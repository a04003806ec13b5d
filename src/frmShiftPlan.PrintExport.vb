' Creates new shift plans and runs the form's shift-plan menu commands: clear all shifts, save,
' print or preview, export to PDF or Excel (optionally emailed to the logged-in agent), produce
' the CET, primes and nuits prestées workbooks, and import Excel or congé data. Most handlers act
' on the shared currentlyShownShiftPlan and first stop with an error message when it is Nothing.
' The logged-in agent is found through mysett.agents.agents(loginIndex). Output type is chosen by
' the owner string passed on: the agent's abbreviation gives the personal plan, an empty string
' the general plan, and "MASTER" the master plan. New plans go into the myShiftPlans package whose
' validity range matches, and each changed package is written back with saveToFile.
Partial Public Class frmShiftPlan
    Inherits System.Windows.Forms.Form

#Region "shift plan creation"
    ''' <summary>
    ''' Builds a new plan from the frmNewShiftplan dialog. It re-links successor plans to the new
    ''' plan, fills the new plan (from scratch or from a template), files it in the matching
    ''' package, then saves and shows it. Nothing happens unless the dialog sets create and returns
    ''' a non-empty full name.
    ''' </summary>
    Private Sub createNewShiftPlan()
        Dim newShiftplan As clsShiftPlan
        Dim validity As Date
        Dim spPackageIndex As Integer
        Dim shiftplanIndex As Integer

        frmNewShiftplan.ShowDialog()

        If frmNewShiftplan.create = True Then

            If frmNewShiftplan.shiftplanFullName <> "" Then
                ' Index 0 holds the new plan's name. Indexes 1 onward hold the names of existing
                ' plans with the same validity and a lower shiftPlanType, which the new plan will
                ' stand in for as a predecessor.
                Dim allShiftplanNames As New List(Of String)

                allShiftplanNames.Add(frmNewShiftplan.shiftplanFullName)

                ' Scans every plan in every package. Example: creating "B" of type 2 when "A" of
                ' type 1 exists for the same month adds "A" at index 1.
                For spPackageIndex = 0 To myShiftPlans.Count - 1
                    For shiftplanIndex = 0 To myShiftPlans(spPackageIndex).shiftplans.shiftPlans.Count - 1
                        validity = frmNewShiftplan.validity
                        If myShiftPlans(spPackageIndex).shiftplans.shiftPlans(shiftplanIndex).validity = validity Then
                            If myShiftPlans(spPackageIndex).shiftplans.shiftPlans(shiftplanIndex).shiftPlanType < frmNewShiftplan.shiftplanType Then
                                allShiftplanNames.Add(myShiftPlans(spPackageIndex).shiftplans.shiftPlans(shiftplanIndex).name)
                            End If
                        End If
                    Next
                Next

                Dim j As Integer, k As Integer
                Dim saveData As Boolean

                For i As Integer = 0 To myShiftPlans.Count - 1
                    saveData = False
                    For j = 0 To myShiftPlans(i).shiftplans.shiftPlans.Count - 1
                        ' k starts at 1 so the new name at index 0 is never compared with itself.
                        ' Any plan whose precedingPlanName was one of the lower-type names now
                        ' points at the new plan, so "C" that followed "A" now follows "B".
                        For k = 1 To allShiftplanNames.Count - 1
                            If myShiftPlans(i).shiftplans.shiftPlans(j).precedingPlanName = allShiftplanNames(k) Then
                                myShiftPlans(i).shiftplans.shiftPlans(j).precedingPlanName = allShiftplanNames(0)
                                saveData = True
                            End If
                        Next
                    Next
                    ' Only packages where at least one predecessor link changed are written to
                    ' disk.
                    If saveData = True Then
                        myShiftPlans(i).saveToFile("")
                    End If
                Next

                ' Without a template plan, the constructor builds an empty plan from validity,
                ' name and predecessor. Otherwise the plan is built from the template plan.
                If IsNothing(frmNewShiftplan.dataShiftplan) = True Then
                    newShiftplan = New clsShiftPlan(frmNewShiftplan.validity, frmNewShiftplan.shiftplanFullName, frmNewShiftplan.precedingShiftplan)
                Else
                    newShiftplan = New clsShiftPlan(frmNewShiftplan.dataShiftplan)
                End If
                ' The name is set after construction either way, so a template-based plan does not
                ' keep the template's name.
                newShiftplan.name = frmNewShiftplan.shiftplanFullName
                ' An empty precedingPlanName marks a plan with no predecessor.
                If IsNothing(frmNewShiftplan.precedingShiftplan) = True Then
                    newShiftplan.precedingPlanName = ""
                Else
                    newShiftplan.precedingPlanName = frmNewShiftplan.precedingShiftplan.name
                End If
                newShiftplan.shiftPlanType = frmNewShiftplan.shiftplanType
                ' New plans always start hidden.
                newShiftplan.isHidden = True

                ' Only plans built without a template get starting balances and default shifts;
                ' template-based plans keep the template's contents.
                If IsNothing(frmNewShiftplan.dataShiftplan) = True Then
                    'we propose a starting congé of C the first sp of a new year
                    If newShiftplan.validityStart.Month = 1 Then
                        'The shiftplan is not based on another shiftplan
                        'we set the starting congé hours
                        Dim usIndex As Integer, congeHours As Integer
                        ' Runs only when the plan starts in January. Each user's old congé balance
                        ' is set from getAgentCongeHours for that start year, and the old yearly
                        ' CET balance is reset to 0.
                        With newShiftplan.soldes
                            For usIndex = 0 To .usersoldes.Count - 1

                                congeHours = getAgentCongeHours(.usersoldes(usIndex).agentAbbr, newShiftplan.validityStart.Year)
                                .usersoldes(usIndex).setSolde(clsSoldeDetail.SoldeType.SoldeType_Conge, clsSoldeDetail.SoldeAmountType.SoldeAmountType_Old, congeHours)

                                'we set the starting cet to 0
                                .usersoldes(usIndex).setSolde(clsSoldeDetail.SoldeType.SoldeType_YearlyCet, clsSoldeDetail.SoldeAmountType.SoldeAmountType_Old, 0)
                            Next
                        End With
                    End If

                    Dim myAgentList As List(Of String)
                    ' The agent list built for the new plan is stored as the saved agent order and
                    ' also sets the row order of the default shifts below.
                    myAgentList = createShiftPlanAgentStringList(newShiftplan, False)
                    mysett.shiftplanagentorder.setShiftPlanAgentOrder(myAgentList)

                    Dim dayIndex As Integer, userIndex As Integer
                    With newShiftplan
                        For dayIndex = 0 To .days.days.Count - 1
                            For userIndex = 0 To myAgentList.Count - 1
                                ' Every day gets one "Fre" shift with "-" per agent in list order.
                                ' For example, 31 days and 12 agents add 372 shift entries.
                                Dim newAgentShift As New clsAgentShift(myAgentList(userIndex), "Fre", "-", .days.days(dayIndex).validity)
                                .days.days(dayIndex).agentshifts.agentshifts.Add(newAgentShift)
                            Next
                        Next
                    End With
                End If


                ' -1 means no package with the new plan's exact start and end was found. The loop
                ' does not stop early, so if several match, the last one wins.
                shiftplanIndex = -1
                For spPackageIndex = 0 To myShiftPlans.Count - 1
                    If myShiftPlans(spPackageIndex).validityStart = newShiftplan.validityStart And myShiftPlans(spPackageIndex).validityEnd = newShiftplan.validityEnd Then
                        shiftplanIndex = spPackageIndex
                    End If
                Next

                ' With no matching package, a new complete plan is built from the dialog's
                ' validity and appended, and its index becomes the target.
                If shiftplanIndex = -1 Then
                    Dim newCSP As clsCompleteShiftPlan
                    newCSP = createNewCompleteShiftPlan(frmNewShiftplan.validity)
                    myShiftPlans.Add(newCSP)
                    shiftplanIndex = myShiftPlans.Count - 1
                End If

                ' Dependency balances are updated on the new plan object before it is added and
                ' saved, so the saved package includes those changes.
                updateDependenciesSoldes(newShiftplan, getShiftPlanDependencies(newShiftplan.name))

                myShiftPlans(shiftplanIndex).shiftplans.shiftPlans.Add(newShiftplan)
                myShiftPlans(shiftplanIndex).saveToFile("")
                ' The tree entry is added last, after the plan is in its package and on disk. The
                ' manager flag is passed through to the tree.
                addShiftPlantoTreeview(tvShiftPlans, newShiftplan, isShiftplanManager())
            End If
        End If
    End Sub
#End Region

#Region " Menu Items"
    ''' <summary>
    ''' Replaces every day of the shown plan with a fresh clsShiftPlanDay dated validityStart plus
    ''' the day index, dropping all shifts. The change is only displayed and flagged as unsaved, not
    ''' written to disk.
    ''' </summary>
    Private Sub mnuShiftplan_DeleteAll_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_DeleteAll.Click
        Dim dayIndex As Integer

        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to delete data")
            Exit Sub
        End If

        ' frmMessage is read for its answer straight after construction; only "Yes" goes ahead.
        myMessage = New frmMessage("i", "Confirmation required", "Do you really want to delete all shifts from this shift plan?", {"Yes", "No"})
        If myMessage.answer = "Yes" Then
            With currentlyShownShiftPlan.days
                For dayIndex = 0 To .days.Count - 1
                    ' Day dates are rebuilt from the index, so day 0 is validityStart and day 5 is
                    ' five days later.
                    .days(dayIndex) = New clsShiftPlanDay(DateAdd(DateInterval.Day, dayIndex, currentlyShownShiftPlan.validityStart))
                Next
            End With

            displayShiftPlan(currentlyShownShiftPlan)
            changesNotSaved = True
        End If
    End Sub

    ''' <summary>
    ''' Serves both the menu item and the toolbar save button, passing True to saveChanges.
    ''' </summary>
    Private Sub mnuShiftplan_Save_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_Save.Click, btnSave.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to save data")
            Exit Sub
        End If
        saveChanges(True)
    End Sub

#Region "print shiftplans"
    ''' <summary>
    ''' Personal preview: the logged-in agent's abbreviation selects the personal layout, in preview
    ''' mode.
    ''' </summary>
    Private Sub mnuShiftplan_U_PrintPreview_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_U_PrintPreview.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to preview a shiftplan")
            Exit Sub
        End If
        log("Shift plan: Created personal print preview.")
        printShiftPlan(currentlyShownShiftPlan, mysett.agents.agents(loginIndex).abbreviation, printModeEnum.printMode_Preview, sp_ps_normal)
    End Sub

    ''' <summary>
    ''' Same as the personal preview but sent to the printer.
    ''' </summary>
    Private Sub mnuShiftplan_U_Print_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_U_Print.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to print a shiftplan")
            Exit Sub
        End If
        log("Shift plan: Printed personal plan.")
        printShiftPlan(currentlyShownShiftPlan, mysett.agents.agents(loginIndex).abbreviation, printModeEnum.printMode_Printer, sp_ps_normal)
    End Sub


    ''' <summary>
    ''' Personal PDF saved to a chosen file; createPDFfile does the loaded-plan check.
    ''' </summary>
    Private Sub CreatePDFFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreatePDFFileToolStripMenuItem.Click
        createPDFfile(currentlyShownShiftPlan, False)
    End Sub

    ''' <summary>
    ''' Personal PDF written to the temp folder and emailed to the logged-in agent.
    ''' </summary>
    Private Sub CreateAndSendPDFFileToYourEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateAndSendPDFFileToYourEmailToolStripMenuItem.Click
        createPDFfile(currentlyShownShiftPlan, True)
    End Sub

    ''' <summary>
    ''' Makes the logged-in agent's personal PDF. When emailing, the file goes to tempFolder under
    ''' the generated name. Otherwise a save dialog opened in the startup data\temp folder supplies
    ''' the path, and cancelling ends the routine without creating anything.
    ''' </summary>
    Private Sub createPDFfile(ByRef sp As clsShiftPlan, emailPDFfile As Boolean)
        If IsNothing(sp) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create a PDF file")
            Exit Sub
        End If
        log("Shift plan: Created personal plan PDF.")

        Dim cancelPDF As Boolean = False
        Dim pdfCreationCheck As Boolean
        Dim pdfFileName As String = ""
        Dim pdfCreated As Boolean

        If emailPDFfile Then
            pdfFileName = tempFolder & "\" & getShiftPlanPDFfilename(sp, mysett.agents.agents(loginIndex).abbreviation)
        Else

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.InitialDirectory() = Application.StartupPath & "\data\temp"
            saveFileDialog1.FileName = System.IO.Path.GetFileName(getShiftPlanPDFfilename(sp, mysett.agents.agents(loginIndex).abbreviation))
            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                pdfFileName = saveFileDialog1.FileName
            Else
                cancelPDF = True
            End If
        End If

        If cancelPDF = True Then
            Exit Sub
        End If

        ' If this creation returns False, an error is shown and the routine stops before any email
        ' or folder prompt.
        pdfCreationCheck = createPDFshiftplan(currentlyShownShiftPlan, mysett.agents.agents(loginIndex).abbreviation, pdfFileName)
        If pdfCreationCheck = False Then
            myMessage = New frmMessage("i", "PDF Creation error", "Unable to create pdf file, and to send email.")
            Exit Sub
        End If
        pdfCreated = createPDFshiftplan(sp, mysett.agents.agents(loginIndex).abbreviation, pdfFileName)

        If pdfCreated = True Then
            If emailPDFfile Then
                Dim validityStr As String

                Dim myEmail As New clsSmtpEmail(2)

                ' monthStr is indexed from zero, so March (Month 3) reads monthStr(2) and the text
                ' is that entry, a space and the year.
                validityStr = monthStr(sp.validity.Month - 1) & " " & sp.validity.Year

                myEmail.AddRecipient(clsSmtpEmail.MessageType_Enum.RECIPIENT_TYPE_To, mysett.agents.agents(loginIndex).emailAddress)
                myEmail.SetSubject("Shift plan for " & validityStr)
                myEmail.AddBody("Hello, " & vbCrLf)
                myEmail.AddBody("Please find attached the shift plan for " & validityStr & "." & vbCrLf)
                myEmail.AddBody("Regards," & vbCrLf)
                myEmail.AddBody(mysett.agents.agents(loginIndex).getFullName & ", " & vbCrLf)
                ' The attachment is added only when the file exists on disk; the email is sent
                ' either way.
                If System.IO.File.Exists(pdfFileName) Then
                    myEmail.AddAttachment(pdfFileName)
                End If
                myEmail.SendEmail(True)
            Else
                ' Without email, the user is offered the PDF's folder, with an extra warning when
                ' that folder equals tempFolder.
                Dim shiftPlanFolderName As String
                shiftPlanFolderName = System.IO.Path.GetDirectoryName(pdfFileName)
                Dim openExplorerInfoStr As String = "The pdf file can be found in the folder: " & vbCrLf & vbCrLf & shiftPlanFolderName & vbCrLf & vbCrLf & "Do you want to open that folder ?"
                If shiftPlanFolderName = tempFolder Then
                    openExplorerInfoStr = openExplorerInfoStr & vbCrLf & vbCrLf & "!!!! All files in this folder are deleted when the program closes !!!!"
                End If

                ' This local myMessage hides the form-level field of the same name for the rest of
                ' the block.
                Dim myMessage As frmMessage = New frmMessage("i", "File location information", openExplorerInfoStr, {"Yes", "No"})

                If myMessage.answer = "Yes" Then
                    startWithShell(shiftPlanFolderName)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The four Excel handlers differ only in showAllData (full data set or not) and emailExcelfile
    ''' (email or save dialog).
    ''' </summary>
    Private Sub CretaeExcelFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CretaeExcelFileToolStripMenuItem.Click
        createExcelFile(currentlyShownShiftPlan, False, False)
    End Sub

    Private Sub CreateExcelFileAndSendToYourEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateExcelFileAndSendToYourEmailToolStripMenuItem.Click
        createExcelFile(currentlyShownShiftPlan, False, True)
    End Sub

    Private Sub CreateExcelFileWithAllDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateExcelFileWithAllDataToolStripMenuItem.Click
        createExcelFile(currentlyShownShiftPlan, True, False)
    End Sub

    Private Sub CreateExcelFileWithAllDataemailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateExcelFileWithAllDataemailToolStripMenuItem.Click
        createExcelFile(currentlyShownShiftPlan, True, True)
    End Sub

    ''' <summary>
    ''' Makes the logged-in agent's Excel file. When emailing, excelFileName holds only the
    ''' generated file name and the temp folder is added later. Otherwise the save dialog returns a
    ''' full path and cancelling stops the routine.
    ''' </summary>
    Private Sub createExcelFile(ByRef sp As clsShiftPlan, showAllData As Boolean, emailExcelfile As Boolean)
        If IsNothing(sp) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create an Excel file")
            Exit Sub
        End If
        log("Shift plan: Created personal plan Excel.")

        Dim cancelExcel As Boolean = False
        Dim excelFileName As String = ""
        Dim excelCreationCheck As Boolean


        If emailExcelfile Then
            excelFileName = getShiftPlanXLSXfilename(sp, mysett.agents.agents(loginIndex).abbreviation)
        Else

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.InitialDirectory() = Application.StartupPath & "\data\temp"
            saveFileDialog1.FileName = System.IO.Path.GetFileName(getShiftPlanXLSXfilename(sp, mysett.agents.agents(loginIndex).abbreviation))
            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                excelFileName = saveFileDialog1.FileName
            Else
                cancelExcel = True
            End If
        End If

        If cancelExcel = True Then
            Exit Sub
        End If

        ' IIf adds tempFolder and a backslash only in the email case. For example, name X.xlsx
        ' becomes tempFolder\X.xlsx, while a dialog path is used as is.
        excelCreationCheck = createExcelShiftPlan(currentlyShownShiftPlan, mysett.agents.agents(loginIndex).abbreviation, IIf(emailExcelfile, tempFolder & "\", "") & excelFileName, showAllData)
        If excelCreationCheck = False Then
            myMessage = New frmMessage("i", "Excel Creation error", "Unable to create excel file, and to send email.")
            Exit Sub
        End If

        If emailExcelfile Then
            Dim validityStr As String

            ' The email object is built with a different constructor than in the PDF path.
            Dim myEmail As New clsSmtpEmail(True, False)

            validityStr = monthStr(sp.validity.Month - 1) & " " & sp.validity.Year

            myEmail.AddRecipient(clsSmtpEmail.MessageType_Enum.RECIPIENT_TYPE_To, mysett.agents.agents(loginIndex).emailAddress)
            myEmail.SetSubject("Shift plan for " & validityStr)
            myEmail.AddBody("Hello, " & vbCrLf)
            myEmail.AddBody("Please find attached the shift plan for " & validityStr & "." & vbCrLf)
            myEmail.AddBody("Regards," & vbCrLf)
            myEmail.AddBody(mysett.agents.agents(loginIndex).getFullName & ", " & vbCrLf)
            ' The attachment path is tempFolder joined with the file name by a forward slash; the
            ' file is attached only if it exists, and the email is sent either way.
            If System.IO.File.Exists(tempFolder & "/" & excelFileName) Then
                myEmail.AddAttachment(tempFolder & "/" & excelFileName)
            End If
            myEmail.SendEmail(True)
        Else
            ' Offers to open the folder of the chosen path, warning when it is tempFolder.
            Dim shiftPlanFolderName As String
            shiftPlanFolderName = System.IO.Path.GetDirectoryName(excelFileName)
            Dim openExplorerInfoStr As String = "The excel file can be found in the folder: " & vbCrLf & vbCrLf & shiftPlanFolderName & vbCrLf & vbCrLf & "Do you want to open that folder ?"
            If shiftPlanFolderName = tempFolder Then
                openExplorerInfoStr = openExplorerInfoStr & vbCrLf & vbCrLf & "!!!! All files in this folder are deleted when the program closes !!!!"
            End If

            Dim myMessage As frmMessage = New frmMessage("i", "File location information", openExplorerInfoStr, {"Yes", "No"})

            If myMessage.answer = "Yes" Then
                startWithShell(shiftPlanFolderName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' General-plan preview: an empty owner string selects the plan for all agents.
    ''' </summary>
    Private Sub mnuShiftplan_G_PrintPreview_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_G_PrintPreview.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to preview a shiftplan")
            Exit Sub
        End If
        log("Shift plan: Created general plan print preview.")
        printShiftPlan(currentlyShownShiftPlan, "", printModeEnum.printMode_Preview, sp_ps_normal)
    End Sub

    ''' <summary>
    ''' General plan sent straight to the printer.
    ''' </summary>
    Private Sub mnuShiftplan_G_Print_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_G_Print.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to print a shiftplan")
            Exit Sub
        End If
        log("Shift plan: Printed general plan.")
        printShiftPlan(currentlyShownShiftPlan, "", printModeEnum.printMode_Printer, sp_ps_normal)
    End Sub

    ''' <summary>
    ''' General-plan PDF goes straight into the folder from getShiftPlanFolderName with no save
    ''' dialog. The file name is built with an empty owner, and the folder is offered only when
    ''' creation succeeds.
    ''' </summary>
    Private Sub mnuShiftplan_G_PDF_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_G_PDF.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create a PDF file")
            Exit Sub
        End If
        log("Shift plan: Created general plan PDF.")
        Dim pdfCreated As Boolean
        Dim shiftPlanFolderName As String
        Dim pdfFileName As String

        shiftPlanFolderName = getShiftPlanFolderName(currentlyShownShiftPlan, False)
        pdfFileName = getShiftPlanPDFfilename(currentlyShownShiftPlan, "")


        pdfCreated = createPDFshiftplan(currentlyShownShiftPlan, "", shiftPlanFolderName & "\" & pdfFileName)
        If pdfCreated = True Then
            myMessage = New frmMessage("i", "File created. Open folder?", "The PDF file can be found in the folder: " & shiftPlanFolderName & vbCrLf & "Do you want to open that folder ?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                startWithShell(shiftPlanFolderName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Master-plan preview selected by the "MASTER" owner string; unlike the personal and general
    ''' handlers, nothing is logged.
    ''' </summary>
    Private Sub mnuShiftplan_M_PrintPreview_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_PrintPreview.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to preview a shiftplan")
            Exit Sub
        End If
        printShiftPlan(currentlyShownShiftPlan, "MASTER", printModeEnum.printMode_Preview, sp_ps_normal)
    End Sub

    ''' <summary>
    ''' Master plan sent to the printer; not logged.
    ''' </summary>
    Private Sub mnuShiftplan_M_Print_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_Print.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to print a shiftplan")
            Exit Sub
        End If
        printShiftPlan(currentlyShownShiftPlan, "MASTER", printModeEnum.printMode_Printer, sp_ps_normal)
    End Sub

    ''' <summary>
    ''' Master-plan PDF: the default name comes from "Mas", the dialog starts in tempFolder, and the
    ''' content is rendered for "MASTER".
    ''' </summary>
    Private Sub mnuShiftplan_M_PDF_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_PDF.Click
        Dim pdfFileName As String
        Dim pdfCreated As Boolean
        Dim pdfFileFolder As String
        Dim openExplorerInfoStr As String

        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create a PDF file")
            Exit Sub
        End If

        pdfFileName = getShiftPlanPDFfilename(currentlyShownShiftPlan, "Mas")

        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.InitialDirectory() = tempFolder
        saveFileDialog1.FileName = System.IO.Path.GetFileName(pdfFileName)
        ' Cancelling the dialog aborts without creating the PDF.
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            pdfFileName = saveFileDialog1.FileName
        Else
            Exit Sub
        End If

        ' A False result shows an error and skips the folder prompt.
        pdfCreated = createPDFshiftplan(currentlyShownShiftPlan, "MASTER", pdfFileName)
        If pdfCreated = False Then
            myMessage = New frmMessage("i", "PDF Creation error", "Unable to create PDF file, and to send email.")
            Exit Sub
        End If

        ' Offers the folder of the chosen file, warning when it is tempFolder.
        pdfFileFolder = System.IO.Path.GetDirectoryName(pdfFileName)
        openExplorerInfoStr = "The pdf file can be found in the folder: " & vbCrLf & vbCrLf & pdfFileFolder & vbCrLf & vbCrLf & "Do you want to open that folder ?"
        If pdfFileFolder = tempFolder Then
            openExplorerInfoStr = openExplorerInfoStr & vbCrLf & vbCrLf & "!!!! All files in this folder are deleted when the program closes !!!!"
        End If

        myMessage = New frmMessage("i", "File location information", openExplorerInfoStr, {"Yes", "No"})

        If myMessage.answer = "Yes" Then
            startWithShell(pdfFileFolder)
        End If

    End Sub

    ''' <summary>
    ''' Opens the dialog for emailing the plan, modally, once a plan is loaded.
    ''' </summary>
    Private Sub mnuShiftplan_M_Email_all_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_Email_all.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create a PDF file")
            Exit Sub
        End If

        frmEmailShiftPlan.ShowDialog()

    End Sub
#End Region


#Region " creation of excel file CET"

    ''' <summary>
    ''' createCetExcelFile returns the created file's path, and an empty string means failure. The
    ''' folder opened is the directory of that returned path.
    ''' </summary>
    Private Sub mnuShiftplan_M_Cet_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_Cet.Click
        Dim createCet As String
        Dim shiftPlanFolderName As String

        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create an Excel file")
            Exit Sub
        End If
        createCet = createCetExcelFile(currentlyShownShiftPlan, "", True)
        If createCet <> "" Then
            shiftPlanFolderName = System.IO.Path.GetDirectoryName(createCet)
            ' The message text names pdfOutputFolder, while the folder opened is the one derived
            ' from the returned path.
            myMessage = New frmMessage("i", "File created. Open folder?", "The Excel file can be found in the folder: " & pdfOutputFolder & vbCrLf & "Do you want to open that folder ?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                startWithShell(shiftPlanFolderName)
            End If
        Else
            myMessage = New frmMessage("e", "CET creation error", "An error accurred while creating the excel CET file.")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the primes workbook: a non-empty returned path means success, and its
    ''' directory is offered for opening.
    ''' </summary>
    Private Sub mnuShiftplan_M_Prim_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_Prim.Click
        Dim createPrimes As String
        Dim shiftPlanFolderName As String

        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create an Primes Excel file")
            Exit Sub
        End If
        createPrimes = createPrimesExcelFile(currentlyShownShiftPlan, True)
        If createPrimes <> "" Then
            shiftPlanFolderName = System.IO.Path.GetDirectoryName(createPrimes)
            myMessage = New frmMessage("i", "File created. Open folder?", "The Excel file can be found in the folder: " & pdfOutputFolder & vbCrLf & "Do you want to open that folder ?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                startWithShell(shiftPlanFolderName)
            End If
        Else
            myMessage = New frmMessage("e", "CET creation error", "An error accurred while creating the excel primes file.")
        End If
    End Sub

    ''' <summary>
    ''' The nuits prestées workbook takes only the shown plan's validity year, not the plan itself.
    ''' </summary>
    Private Sub mnuShiftplan_M_Nuits_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_M_Nuits.Click
        Dim createNuits As String
        Dim shiftPlanFolderName As String

        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to create an Nuits prestées Excel file")
            Exit Sub
        End If
        createNuits = createNuitsPresteesExcelFile(currentlyShownShiftPlan.validity.Year, True)
        If createNuits <> "" Then
            shiftPlanFolderName = System.IO.Path.GetDirectoryName(createNuits)
            myMessage = New frmMessage("i", "File created. Open folder?", "The Excel file can be found in the folder: " & pdfOutputFolder & vbCrLf & "Do you want to open that folder ?", {"Yes", "No"})
            If myMessage.answer = "Yes" Then
                startWithShell(shiftPlanFolderName)
            End If
        Else
            myMessage = New frmMessage("e", "Nuits prestées creation error", "An error accurred while creating the Nuits prestées excel file.")
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Closes the form through the normal close path.
    ''' </summary>
    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuShiftplan_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the Excel import dialog modally once a plan is loaded.
    ''' </summary>
    Private Sub mnuImportExcel_Click(sender As Object, e As EventArgs) Handles mnuImport_Excel.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to import Excel data")
            Exit Sub
        End If
        frmExcelImport.ShowDialog()
    End Sub

    ''' <summary>
    ''' Re-imports congé into the shown plan. The lock check applies only to shift plan managers, so
    ''' for other users a locked plan is not blocked here.
    ''' </summary>
    Private Sub mnuImportConge_Click(sender As Object, e As EventArgs) Handles mnuImport_Conge.Click
        If IsNothing(currentlyShownShiftPlan) Then
            myMessage = New frmMessage("e", "No shiftplan loaded", "You have to load a shiftplan first in order to import congé data")
            Exit Sub
        End If

        If isShiftplanManager() = True Then
            If currentlyShownShiftPlan.isLocked = True Then
                myMessage = New frmMessage("i", "Shiftplan locked", "This shiftplan is locked for editing. Please unlock before doing any changes.")
                Exit Sub
            End If
        End If

        ' Both calls work on the same plan in this order. Requirement comments are then redrawn
        ' and the grid repainted, and the result is only flagged unsaved, not written to disk.
        killConge(currentlyShownShiftPlan)
        reimportConge(currentlyShownShiftPlan)
        displaAllRequirementComments(currentlyShownShiftPlan)
        dgvShiftPlan.Invalidate()
        changesNotSaved = True
    End Sub

#End Region

End Class
