''' <summary>
''' Checks time-clock entries pasted into rtbDataIn against the shift plan, imports them into the
''' shared myDinData store and exports the resulting report as a text file. The read click parses
''' the text, runs night-shift correction and writes one report line per problem into tbOutput. It
''' also leaves dataHasError and addedDinData set, and the import click depends on both, so a read
''' must come before an import. The import merges the parsed data, sorts the store and saves it to
''' XML, encrypted with dinKey when encryptData is set. The export click writes the current report
''' to a file and opens it.
''' </summary>
Public Class frmMyDinClockMaster
    ''' <summary>
    ''' Set only by the read click; while it is True, the import click refuses to run.
    ''' </summary>
    Dim dataHasError As Boolean = False
    ''' <summary>
    ''' Holds the most recently read data and stays Nothing until the first read.
    ''' </summary>
    Dim addedDinData As clsDinClockData

    Private Sub btnReadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadData.Click
        Dim output As String

        ' Each read replaces any earlier parsed data, so an import always uses the latest read.
        addedDinData = New clsDinClockData(rtbDataIn.Lines)
        output = addedDinData.comments
        addedDinData.correctNightShifts()
        ' The flag is taken after correctNightShifts has run, so it reflects the corrected data.
        dataHasError = addedDinData.hasError

        If dataHasError Then
            ' On error the parser's comments are discarded and only this message is shown.
            output = "There was an error while importing."
        Else
            For y As Integer = 0 To addedDinData.dinAgentShift.Count - 1
                Dim dinLine As clsDinClockDataLine = addedDinData.dinAgentShift.Item(y)
                If dinLine.times.Count <> 0 Then
                    ' A lookup by abbreviation and date; Nothing means no planned shift, so time
                    ' checks are skipped.
                    Dim agentShift As clsAgentShift = getAgentShift(dinLine.agentAbbr, dinLine.entryDate)
                    If IsNothing(agentShift) Then
                        output += dinLine.entryDate.ToString("dd.MM.yyyy") + ", " + dinLine.agentAbbr + ": No shiftplan shift found." + vbCrLf
                    Else
                        ' A single entry is reported only for a shift ending beyond minute 1440
                        ' (24×60), i.e. after midnight.
                        If dinLine.times.Count Mod 2 = 1 Then
                            ' ODD NUMBER OF TIMES
                            If dinLine.times.Count = 1 Then
                                ' SINGLE ENTRY
                                If agentShift.getEndMin > 1440 Then
                                    output += dinLine.entryDate.ToString("dd.MM.yyyy") + ", " + dinLine.agentAbbr + ": Night shift times needs to be adjusted." + vbCrLf
                                End If
                            Else
                                ' MORE THAN 1 ENTRY BUT NOT EVEN
                                output += dinLine.entryDate.ToString("dd.MM.yyyy") + ", " + dinLine.agentAbbr + ": Odd number of din clock entries." + vbCrLf
                            End If

                        Else
                            ' EVEN NUMBER OF TIMES
                            If agentShift.getEndMin > 1440 Then
                                ' NIGHT SHIFT
                                If dinLine.times.Count > 2 Then
                                    output += dinLine.entryDate.ToString("dd.MM.yyyy") + ", " + dinLine.agentAbbr + ": More than 2 din clock entries for night shift." + vbCrLf
                                Else
                                    ' Two night-shift times are expected in falling order,
                                    ' clocking out on the next morning: 1320 then 360 passes, 360
                                    ' then 1320 is reported.
                                    If dinLine.times.Item(0) < dinLine.times.Item(1) Then
                                        output += dinLine.entryDate.ToString("dd.MM.yyyy") + ", " + dinLine.agentAbbr + ": Night shift times needs to be adjusted." + vbCrLf
                                    End If
                                End If
                            Else
                                ' DAY SHIFT
                                Dim notChrono As Boolean = False
                                ' Any drop between neighbours marks the list: 480, 720, 700, 1020
                                ' is flagged at 700, and the line is still reported only once.
                                Dim prevTime As Integer = dinLine.times.Item(0)
                                For x As Integer = 1 To dinLine.times.Count - 1
                                    If dinLine.times.Item(x) < prevTime Then
                                        notChrono = True
                                    End If
                                    prevTime = dinLine.times.Item(x)
                                Next
                                If notChrono Then
                                    output += dinLine.entryDate.ToString("dd.MM.yyyy") + ", " + dinLine.agentAbbr + ": Din Clock Entries not chronological." + vbCrLf
                                End If
                            End If
                        End If
                    End If


                End If
                dinLine = Nothing
            Next
        End If

        tbOutput.Text = output
    End Sub

    Private Sub btnImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportData.Click
        Dim importCount As Integer

        ' Import relies on the flag and data from the most recent read.
        If dataHasError Then
            myMessage = New frmMessage("e", "Unable to import", "No way I'm importing data with error.", Nothing)
        ElseIf IsNothing(addedDinData) Then
            myMessage = New frmMessage("e", "Unable to import", "No data has been read yet.", Nothing)
        Else
            Dim comment As String = ""
            Dim overwrite As Boolean = cbOverwrite.Checked
            ' The checkbox value is passed through and decides whether existing entries are
            ' replaced.
            importCount = myDinData.importDinClockData(addedDinData, comment, overwrite)

            ' The total counts every parsed line, including lines with no times.
            myMessage = New frmMessage("i", "Import done", CStr(importCount) + " of " + CStr(addedDinData.dinAgentShift.Count) + " entries have been imported.", Nothing)

            ' The store is sorted before saving so the XML file is written in order.
            myDinData.sortData()
            If encryptData Then
                myDinData.saveToXmlFile("", dinKey)
            Else
                myDinData.saveToXmlFile("", Nothing)
            End If
        End If
    End Sub

    Private Sub btnExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportData.Click
        ' A fixed path that is overwritten by each export; the data\temp folder must already exist
        ' or the write throws.
        Dim tempTextPath As String = Application.StartupPath + "\data\temp\Modifications.txt"
        IO.File.WriteAllLines(tempTextPath, tbOutput.Lines)
        startWithShell(tempTextPath)
    End Sub
End Class
