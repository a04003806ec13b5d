' Calculates each agent's primes over a date range and shows them in a grid, then exports that
' grid to Excel. The date constructor sets the period, and Load builds the seven columns that the
' calculate handler fills by index. For each agent, each day that has both a shift and a DIN clock
' entry has its primes added to a per-agent accumulator. Each agent total is rounded before it
' goes into a grand total, which ends the grid as its last row.
Imports System.Math
Imports System.IO
Public Class frmMyDinClockMonthlyPrimes
    Dim startDate As Date
    Dim endDate As Date

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Runs the parameterless constructor first so the designer controls, including lblPeriod,
    ''' exist before the period label is written.
    ''' </summary>
    Public Sub New(ByVal inStartDate As Date, _
                           ByVal inEndDate As Date)
        MyClass.New()
        startDate = inStartDate
        endDate = inEndDate
        lblPeriod.Text = startDate.ToString("dd.MM.yyyy") + " - " + endDate.ToString("dd.MM.yyyy")
    End Sub

    Private Sub btnCalculate_Click(sender As Object, e As EventArgs) Handles btnCalculate.Click
        Dim mainPrimes As New clsPrimes
        Dim totalPrimes As New clsPrimes.clsPrimesDetail
        Dim tempPrimes As clsPrimes.clsPrimesDetail
        ' The loop below runs from 0 to this value inclusive, so both end dates are covered; 1st
        ' to 31st gives 30 and 31 iterations.
        Dim nbrOfDays As Long = DateAndTime.DateDiff(DateInterval.Day, startDate, endDate)
        Dim ds As clsAgentShift
        Dim dayIndex As Integer
        Dim nbrOfDay As Integer = 0
        Dim nbrOfErrorDays As Integer = 0
        Dim errorDays As String = ""
        Dim myRow As DataGridViewRow

        ' Clearing stops repeated clicks from appending a second set of rows.
        dgvMonthlyPrimes.Rows.Clear()
        For agentNbr = 0 To mysett.agents.agents.Count - 1
            nbrOfErrorDays = 0
            errorDays = ""
            nbrOfDay = 0
            ' A fresh accumulator per agent keeps one agent's primes out of the next agent's row.
            tempPrimes = New clsPrimes.clsPrimesDetail

            For x = 0 To nbrOfDays
                ds = getAgentShift(mysett.agents.agents(agentNbr).abbreviation, startDate.AddDays(x))
                dayIndex = myDinData.getDailyDinClockEntry(mysett.agents.agents(agentNbr).abbreviation, startDate.AddDays(x))
                If Not IsNothing(ds) And dayIndex <> -1 Then
                    Dim tempDayPrimes As clsPrimes.clsPrimesDetail = mainPrimes.getPrimes(ds, myDinData.dinAgentShift(dayIndex))
                    mainPrimes.addPrimes(tempPrimes, tempDayPrimes)
                    ' Only days flagged as DIN clock shifts are counted, so matched days without
                    ' that flag still add primes but do not raise the shift count.
                    If tempDayPrimes.dinClockShift Then
                        nbrOfDay += 1
                    End If
                    If tempDayPrimes.dinClockDataMissing Then
                        nbrOfErrorDays += 1
                        ' Records the zero-based day offset from startDate, giving a list like "0.
                        ' 3. " for the first and fourth days.
                        errorDays += x.ToString + ". "
                    End If
                End If
            Next

            ' Add primes for the agent for enitre period!
            ' First Round up agents primes!
            If nbrOfDay > 0 Then
                ' Rounding happens per agent before totalling, so the grand total is the sum of
                ' already rounded agent values. Agents with no counted shift days get no row and
                ' add nothing.
                mainPrimes.roundupPrimes(tempPrimes, 15)
                mainPrimes.addPrimes(totalPrimes, tempPrimes)
                myRow = dgvMonthlyPrimes.Rows(dgvMonthlyPrimes.Rows.Add(1))
                myRow.Cells(0).Value = mysett.agents.agents(agentNbr).getFullName
                myRow.Cells(1).Value = nbrOfDay.ToString()
                ' 1st primes type
                myRow.Cells(2).Value = getDurationString(tempPrimes.p1TDI, False)
                myRow.Cells(3).Value = getDurationString(tempPrimes.p1TFE, False)
                myRow.Cells(4).Value = getDurationString(tempPrimes.p1TNU, False)
                myRow.Cells(5).Value = getDurationString(tempPrimes.p1TSA, False)

                If nbrOfErrorDays > 0 Then
                    myRow.Cells(6).Value = nbrOfErrorDays.ToString + ": (" + errorDays + ")"
                End If
                myRow = Nothing
            End If
        Next
        ' The total row is added even when no agent rows were produced.
        myRow = dgvMonthlyPrimes.Rows(dgvMonthlyPrimes.Rows.Add(1))
        myRow.Cells(0).Value = ""
        myRow.Cells(1).Value = "Total:"
        ' 1st primes type
        myRow.Cells(2).Value = getDurationString(totalPrimes.p1TDI, False)
        myRow.Cells(3).Value = getDurationString(totalPrimes.p1TFE, False)
        myRow.Cells(4).Value = getDurationString(totalPrimes.p1TNU, False)
        myRow.Cells(5).Value = getDurationString(totalPrimes.p1TSA, False)
        myRow = Nothing
    End Sub

    ''' <summary>
    ''' Calculate writes cells 0 to 6 by index, so this column order must match it.
    ''' </summary>
    Private Sub frmMyDinClockMonthlyPrimes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With dgvMonthlyPrimes
            .Columns.Clear()
            With .Columns
                .Add("clmName", "Agent Name")
                .Add("clmShifts", "DIN Clock shifts")
                .Add("clm1TSA", "1TDI")
                .Add("clm1TNU", "1TFE")
                .Add("clm1TDI", "1TNU")
                .Add("clm1TFE", "1TSA")
                .Add("clmMissing", "missing Din Clock data?")
            End With
            .Columns(0).Width = 120
            .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
            .Columns(1).Width = 120
            .Columns(2).Width = 72
            .Columns(3).Width = 72
            .Columns(4).Width = 72
            .Columns(5).Width = 72
            .Columns(6).Width = 200
        End With
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim excelFile As String

        ' An empty return marks a failed export.
        excelFile = modInputOutput.createPrimesExcelFile(dgvMonthlyPrimes, startDate)

        If excelFile <> "" Then
            Dim myFilePath As String = Path.GetDirectoryName(excelFile)
            myMessage = New frmMessage("i", "File created. Open folder?", "The Excel file can be found in the folder: " + pdfOutputFolder + vbCrLf + "Do you want to open that folder ?", {"Yes", "No"})
            ' The answer is read straight after the frmMessage is constructed.
            If myMessage.answer = "Yes" Then
                startWithShell(myFilePath)
            End If
        Else
            myMessage = New frmMessage("e", "CET creation error", "An error accurred while creating the excel primes file.", Nothing)
        End If
    End Sub
End Class
