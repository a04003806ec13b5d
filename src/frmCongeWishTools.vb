Public Class frmCongeWishTools
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '#################################################################################################
        '#
        '#  1. get a Period maked by the dates, if using date filter
        '#  2. check the agent index, if using agent user filter
        '#
        '#################################################################################################
        Dim startSearch As Date = #1/1/2000#   'arbitrary dates here
        Dim endSearch As Date = #12/31/2200#
        Dim activeFilterPeriod As Boolean = False
        ' SelectedIndex is -1 when nothing is chosen in the combo. With cbUser checked, that makes
        ' every entry fail the agent test.
        Dim activeAgentIndex As Integer = -1 'by default, none for agent filtering.

        Dim congeFoundIndexList As New List(Of Integer)
        Dim wishFoundIndexList As New List(Of Integer)

        '#################################################################################################
        '#
        '#  first. Set the agent filter, used if checked: cbUser.Checked = True
        '#
        '#################################################################################################
        activeAgentIndex = cmbCongeToolsAgents.SelectedIndex

        '#################################################################################################
        '#
        '#  second Set the Period for wish/conge filtering, if checked: cbPeriod.Checked = True 
        '#
        '#################################################################################################
        '
        If cbPeriod.Checked = True Then
            Try
                If Not IsDate(tbPeriodStart.Text) Then tbPeriodStart.Text = ""
                If Not IsDate(tbPeriodEnd.Text) Then tbPeriodEnd.Text = ""
                If tbPeriodStart.Text = "" Then startSearch = New Date(2000, 1, 1) Else startSearch = CDate(tbPeriodStart.Text)
                ' Invalid text was blanked above, so a blank or invalid field leaves that side
                ' open at 1.1.2000 or 31.12.2200.
                If tbPeriodEnd.Text = "" Then endSearch = New Date(2200, 12, 31) Else endSearch = CDate(tbPeriodEnd.Text)
            Catch ex As Exception
                myMessage = New frmMessage("e", "Date error", "Date error. Please check the formats", Nothing)
                ' This flag is only set when parsing fails. The period tests below then reject
                ' every entry, so the result list comes out empty instead of unfiltered.
                activeFilterPeriod = True
            End Try
        Else
        End If
        ' The result box is cleared before the new matches are appended.
        rtbQueryResults.Text = ""

        '#################################################################################################
        '#
        '#  now we begin with the sorting of the list.
        '#
        '#################################################################################################
        With temp_myCongeList
            If chkConge.Checked Then

                With .conges
                    For congeCounter As Integer = 0 To .conge.Count - 1
                        Dim foundIsValid As Boolean = False
                        Dim foundIsPeriod As Boolean = False
                        Dim foundIsLenght As Boolean = False

                        '############## three tests to see if the found congé is interesting or not
                        If cbUser.Checked Then
                            If activeAgentIndex = -1 Then
                                'some error, return false
                                foundIsValid = False
                            Else
                                ' The combo index is used directly as an index into
                                ' mysett.agents.agents, so the combo must be filled in that same
                                ' order.
                                If mysett.agents.agents(cmbCongeToolsAgents.SelectedIndex).abbreviation = .conge.Item(congeCounter).agent Then
                                    foundIsValid = True
                                Else
                                End If
                            End If
                        Else  'no selection of a agent
                            foundIsValid = True
                        End If

                        If cbPeriod.Checked Then
                            If activeFilterPeriod Then
                                foundIsPeriod = False
                            Else
                                If doPeriodsInterfere(startSearch, endSearch, .conge.Item(congeCounter).startDate, .conge.Item(congeCounter).endDate) Then foundIsPeriod = True
                            End If
                        Else
                            foundIsPeriod = True
                        End If

                        If cbLenght.Checked Then
                            Try
                                'get the values
                                Dim tempLen As Integer = .conge.Item(congeCounter).lenght
                                ' The bounds are parsed once per congé. Empty or non-numeric text
                                ' throws, which is caught below, so nothing matches.
                                Dim tempLenStart As Integer = CInt(tbLenStart.Text)
                                Dim tempLenEnd As Integer = CInt(tbLenEnd.Text)
                                ' Both ends are inclusive: 3 to 5 matches lengths 3, 4 and 5. A
                                ' start above the end matches nothing.
                                If tempLen >= tempLenStart And tempLen <= tempLenEnd Then foundIsLenght = True
                            Catch ex As Exception
                                foundIsLenght = False
                            End Try
                        Else
                            foundIsLenght = True
                        End If

                        '############## three tests to see if the found congé is interesting or not
                        If foundIsValid And foundIsPeriod And foundIsLenght Then
                            'ok, congé is valid, OK, so ok...lets look if it is in the period
                            congeFoundIndexList.Add(congeCounter)  'add the index of the search list to the 
                        End If
                    Next
                End With
            End If

            ' Wishes have no length test. Each wish is a single date checked against the search
            ' range.
            If chkWishes.Checked Then
                With .wishes
                    For wishCounter As Integer = 0 To .wish.Count - 1
                        Dim foundIsValid As Boolean = False
                        Dim foundIsPeriod As Boolean = False
                        Dim foundIsLenght As Boolean = False

                        '############## three tests to see if the found congé is interesting or not
                        If cbUser.Checked Then
                            If activeAgentIndex = -1 Then
                                'some error, return false
                                foundIsValid = False
                            Else
                                If mysett.agents.agents(cmbCongeToolsAgents.SelectedIndex).abbreviation = .wish.Item(wishCounter).agent Then
                                    foundIsValid = True
                                Else
                                End If
                            End If
                        Else  'no selection of a agent
                            foundIsValid = True
                        End If

                        If cbPeriod.Checked Then
                            If activeFilterPeriod Then
                                foundIsPeriod = False
                            Else
                                If isdayInPeriod(.wish.Item(wishCounter).wishDate, startSearch, endSearch) Then foundIsPeriod = True
                            End If
                        Else
                            foundIsPeriod = True
                        End If

                        '############## three tests to see if the found congé is interesting or not
                        If foundIsValid And foundIsPeriod Then
                            'ok, congé is valid, OK, so ok...lets look if it is in the period
                            wishFoundIndexList.Add(wishCounter)  'add the index of the search list to the 
                        End If
                    Next
                End With
            End If

            'ok
            'now we have the lists, lets show them, shall we
            For listinsert As Integer = 0 To congeFoundIndexList.Count - 1
                ' The found indices point into temp_myCongeList, the same list that was searched.
                With temp_myCongeList.conges.conge(congeFoundIndexList(listinsert))
                    rtbQueryResults.AppendText("Congé: " & .agent & ": " & .startDate.ToString("dd.MM.yyyy") & " - " & .endDate.ToString("dd.MM.yyyy") & ", days: " & .lenght & ", entered: " & .entryDate.ToString("dd.MM.yyyy") & vbCrLf)
                End With
            Next

            For listinsert As Integer = 0 To wishFoundIndexList.Count - 1
                With temp_myCongeList.wishes.wish(wishFoundIndexList(listinsert))
                    rtbQueryResults.AppendText("Wish: " & .agent & ": " & .wishDate.ToString("dd.MM.yyyy") & " - " & .pasDeOutputString() & ", entré le " & .entryDate.ToString("dd.MM.yyyy") & vbCrLf)
                End With
            Next
        End With

        'shall we print number of hits?.. yes, nice
        lblEntries.Text = "(" & congeFoundIndexList.Count + wishFoundIndexList.Count & " results)"

        '#################################################################################################
        '#
        '#  radio buttons, what to do with the query results                      rtbQuerryResults
        '#
        '#################################################################################################
        Dim sthHadHappened As Boolean = False
        If radKill.Checked Then
            myMessage = New frmMessage("q", "Confirmation required", "Do you really want to kill the displayed entries?", {"Yes", "No"})
            ' Entries are removed only on an explicit "Yes". Any other answer leaves the lists
            ' unchanged.
            If myMessage.answer = "Yes" Then
                'from the shown query result, which part was wishes, which was congés?
                'First, the congés from the end, to make sure the arraylogic works
                With temp_myCongeList
                    ' Indices were collected in ascending order, so removing from the last one
                    ' backwards keeps the earlier indices pointing at the same entries. Removing
                    ' forwards would shift every later entry down by one. Congés and wishes are
                    ' separate lists, so their indices do not affect each other.
                    For i1 As Integer = congeFoundIndexList.Count - 1 To 0 Step -1
                        .conges.conge.RemoveAt(congeFoundIndexList(i1))
                        sthHadHappened = True
                    Next
                    For i1 As Integer = wishFoundIndexList.Count - 1 To 0 Step -1
                        .wishes.wish.RemoveAt(wishFoundIndexList(i1))
                        sthHadHappened = True
                    Next
                End With
            End If
        Else
        End If

        '#################################################################################################
        '#
        '#  in the case the files have been manipulated, lets redraw the background of the months
        '#
        '#################################################################################################
        If sthHadHappened Then
            ' The months are redrawn only when at least one entry was removed.
            frmCongeWish.myMonth1.reDrawMonthBackgroundImage()
            frmCongeWish.myMonth2.reDrawMonthBackgroundImage()
            frmCongeWish.myMonth3.reDrawMonthBackgroundImage()
        End If

        '#################################################################################################
        '#
        '#  in the case the files have been deleted, save the modified list
        '#
        '#################################################################################################
        myCongeList = New clsCongeWishList(temp_myCongeList)
        ' This runs on every OK, including "show" and "copy into new archive", so the main list
        ' file is rewritten each time, not only after a deletion.
        myCongeList.saveToFile("")


        '#################################################################################################
        '#
        '#  save the results into a new list
        '#
        '#################################################################################################
        If radBackup.Checked Then
            'lets get a new file and safe that stuff
            Dim dialog As New SaveFileDialog
            dialog.InitialDirectory = Application.StartupPath & "\data"
            dialog.ShowDialog()
            ' If the dialog is cancelled, FileName stays empty and no archive is written.
            If Not dialog.FileName = "" Then
                Dim tempList As New clsCongeWishList
                tempList.currentFileName = dialog.FileName

                'inside conges
                For i1 As Integer = 0 To congeFoundIndexList.Count - 1
                    ' The indices were gathered on temp_myCongeList and are read from it, since
                    ' saving has re-sorted myCongeList. This relies on no deletion having run,
                    ' which holds because radKill and radBackup share one panel and only one can
                    ' be checked.
                    tempList.conges.conge.Add(temp_myCongeList.conges.conge(congeFoundIndexList(i1)))
                Next

                For i1 As Integer = 0 To wishFoundIndexList.Count - 1
                    tempList.wishes.wish.Add(myCongeList.wishes.wish(wishFoundIndexList(i1)))
                Next

                ' The archive holds only the matches and is saved under the chosen name.
                If tempList.saveToFile("") = True Then
                    myMessage = New frmMessage("i", "File creation successful", "The file was created.", Nothing)
                Else
                    myMessage = New frmMessage("e", "Error occurred", "Error while creating conge ouput file!", Nothing)
                End If
            End If
        Else
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' There are 5 pixels per millimetre. The page sizes below are A4 in millimetres: 210 x
        ' 297.
        Dim pixFactor As Integer = 5    'dieser faktor multiplizert meine rechnungen, um in pixel umzurechnen
        Dim pixBorder As Integer = 10   '10 mm border on the print thingy
        Dim pixWidth As Integer = 0 'pixwidth and pixheight are linked to the orientation of the paper. choosen by rad/print radios
        Dim pixHeight As Integer = 0


        Dim monthsArchiveClass As New cls_XPrinter("")
        monthsArchiveClass.IniPrinter()

        Dim firstMonth As DateTime
        Try
            ' "01." turns "12.2018" into "01.12.2018". CDate parses with the current culture, so
            ' the day.month order depends on it.
            firstMonth = CDate("01." & tbFirstMonth.Text)
        Catch ex As Exception
            myMessage = New frmMessage("e", "Date error", "Date error", Nothing)
            Exit Sub
        End Try

        'calculate sizes here

        Dim theOri As cls_XPrinter.xPrintOrientation = cls_XPrinter.xPrintOrientation.xp_ORI_NOTSET
        Dim printRects As New List(Of RectangleF)


        ' rad1 starts checked and shares a panel with rad3, so one branch runs. With neither
        ' checked, printRects stays empty and the bitmap size is zero.
        If rad1.Checked Then
            theOri = cls_XPrinter.xPrintOrientation.xp_ORI_PORTRAIT
            ' Portrait: (210 - 20) * 5 = 950 px wide and (297 - 20) * 5 = 1385 px high.
            pixWidth = (210 - 2 * pixBorder) * pixFactor
            pixHeight = (297 - 2 * pixBorder) * pixFactor

            ' The rectangles are in millimetres, like pixBorder. The pixel sizes are used only for
            ' the bitmap.
            printRects.Add(New RectangleF(pixBorder, pixBorder, 210 - pixBorder * 2, 297 - pixBorder * 2))
        ElseIf rad3.Checked Then
            theOri = cls_XPrinter.xPrintOrientation.xp_ORI_LANDSCAPE
            'lets calculate the thing here
            Dim sWidth As Single = ((297 - pixBorder * 4) / 3)
            Dim sHeight As Single = (210 - pixBorder * 2)
            pixWidth = CInt(sWidth * pixFactor)
            pixHeight = CInt(sHeight * pixFactor)

            printRects.Add(New RectangleF(pixBorder, pixBorder, sWidth, sHeight))
            printRects.Add(New RectangleF(pixBorder * 2 + sWidth, pixBorder, sWidth, sHeight))
            ' The x positions are 10, 105.67 and 201.33 mm. The last box ends at 287 mm, which
            ' leaves the 10 mm right border.
            printRects.Add(New RectangleF(pixBorder * 3 + sWidth * 2, pixBorder, sWidth, sHeight))
        End If

        monthsArchiveClass.ChangePageOrientation(theOri)
        Dim mybitmap As New Bitmap(pixWidth, pixHeight)
        monthsArchiveClass.ChangeDrawingSettings(cls_XPrinter.XPrint_DrawStyle.xPrnt_Drawstyle_quarterSolid, 0, Color.Black, cls_XPrinter.XPrint_FillStyle.xPrnt_Transparent, Color.White)
        'in printRects stehen jetzt die rechtecke wo sie hin wollen
        For iP As Integer = 0 To printRects.Count - 1
            ' Months follow on from the first: 12.2018 gives December 2018, January 2019 and
            ' February 2019, because AddMonths rolls the year.
            Dim tMD As New clsMonthDisplay(firstMonth.AddMonths(iP), mybitmap, myCongeList, mySpecialOccurrences, myVakanzen, -1, clsMonthDisplay.clsMonthDisplay_CongeDisplay.conge_Display_All)
            ' The returned bitmap replaces mybitmap. The next month is drawn into it, with the
            ' size taken from it.
            mybitmap = tMD.getBitmap(mybitmap.Width, mybitmap.Height)
            monthsArchiveClass.PrintImageInBox(mybitmap, cls_XPrinter.RectangleFToBox(printRects(iP)), -1, -1, cls_XPrinter.xPrint_HorizontalAlignment.xP_HA_CENTER, cls_XPrinter.xPrint_VerticalAlignment.xP_VA_CENTER, True)
            monthsArchiveClass.PrintRectangleF(printRects(iP))
        Next

        monthsArchiveClass.StartThePrinting()

    End Sub
End Class
