Imports System.IO

Module modConstants
    ''' <summary>
    ''' Fills the watermark globals declared later in this module; EMSWatermarkSize is left unset
    ''' here.
    ''' </summary>
    Public Sub SetEMSConstants()
        'EMS Constants
        EMSWaterMarkText = "© Jane Doe"
        EMSWaterMarkFont = New Font("Tahoma", 24, FontStyle.Bold)
        EMSWaterMarkColor = Color.FromArgb(10, 10, 10)
        EMSWaterMarkColorOffset = -1
        EMSWatermarkSpace_X = 20
        EMSWatermarkSpace_Y = 55
        EMSWatermarkOffset_X = 45
        EMSWatermarkIsRaised = True
    End Sub
    ''' <summary>
    ''' Measures Stopwatch ticks per millisecond by spinning until more than 10 ms have elapsed and
    ''' dividing the ticks by 10; for instance, 100,005 ticks gives 10,000.5, which CInt rounds to
    ''' 10,000.
    ''' </summary>
    Private Sub setClock()
        Dim sw1 As New Stopwatch
        sw1.Start()
        Do
            ' Messages keep being processed while the loop waits.
            Application.DoEvents()
        Loop Until sw1.ElapsedMilliseconds > 10
        sw1.Stop()
        ticksPerMs = CInt(sw1.ElapsedTicks / 10)
    End Sub
    ''' <summary>
    ''' The whole text of the file becomes whoami, which createFileNames then uses as the per-user
    ''' folder name.
    ''' </summary>
    Public Function readWhoAmI() As Boolean
        If File.Exists(whoAmIFilename) Then
            whoami = File.ReadAllText(whoAmIFilename)
            createFileNames()
            Return True
        Else
            ' When the file is missing, an error frmMessage is built and False is returned;
            ' loadConstantsAndData then calls ExitApplication.
            myMessage = New frmMessage("e", "Idendification file not found", "No identification file was found.", Nothing)
            Return False
        End If
    End Function
    ''' <summary>
    ''' All data paths sit under StartupPath\data\&lt;whoami&gt;\, so whoami must already be set;
    ''' this runs both from readWhoAmI and again from loadConstantsAndData, and both calls produce
    ''' the same paths.
    ''' </summary>
    Public Sub createFileNames()
        recreateShiftPlanPDF_FileName = Application.StartupPath & "\data" & "\" & whoami & "\recreate.txt"
        shiftPlanArchiveFolder = Application.StartupPath & "\data" & "\" & whoami & "\archive"
        shiftPlanBackupFolder = Application.StartupPath & "\data" & "\" & whoami & "\backup"
        pdfOutputFolder = Application.StartupPath & "\data" & "\" & whoami & "\output"
        excelTemplatesFolder = Application.StartupPath & "\data" & "\" & whoami & "\excel templates"
        tempFolder = Application.StartupPath & "\data" & "\" & whoami & "\temp"
        twesFolder = Application.StartupPath & "\data" & "\" & whoami & "\TWES"
        settingsFileName = Application.StartupPath & "\data" & "\" & whoami & "\settings.xml"
        instanceFileName = Application.StartupPath & "\data" & "\" & whoami & "\inst.txt"
        commandFileName = Application.StartupPath & "\data" & "\" & whoami & "\d.exc"
        loggedUsersFileName = Application.StartupPath & "\data" & "\" & whoami & "\usr.lst"
        congeFilename = Application.StartupPath & "\data" & "\" & whoami & "\congewish.xml"
        holidaysFileName = Application.StartupPath & "\data" & "\" & whoami & "\holidays.xml"
        extraSoldesFilename = Application.StartupPath & "\data" & "\" & whoami & "\extrasoldes.xml"
        meetingsFileName = Application.StartupPath & "\data" & "\" & whoami & "\meetings.xml"
        projectsFileName = Application.StartupPath & "\data" & "\" & whoami & "\projects.xml"
        specialOccurrenceFileName = Application.StartupPath & "\data" & "\" & whoami & "\specialOccurrences.xml"
        pwFileName = Application.StartupPath & "\data" & "\" & whoami & "\exClass.dll"
        extraShiftWorkFileName = Application.StartupPath & "\data" & "\" & whoami & "\extraShiftWork.xml"
        dinClockDataFileName = Application.StartupPath & "\data" & "\" & whoami & "\dyncat.dll"
        logfilename = Application.StartupPath & "\data\" & whoami & "\drvSpec.txt"

    End Sub
    ''' <summary>
    ''' These globals are replaced by loadData; the New initializers on myPassList and myDinData
    ''' only give them a value before that runs.
    ''' </summary>
    Public myPassList As New clsPasswordList
    Public myCongeList As clsCongeWishList
    Public temp_myCongeList As clsCongeWishList
    Public myExtraSoldes As clsExtraSoldeList
    Public mysett As clsSettings
    Public myVakanzen As clsVakanzList
    Public myProjects As clsProjectList
    Public myMeetings As clsMeetingList
    Public myExtraShiftWork As clsExtraShiftWorkList
    Public mySpecialOccurrences As clsSpecialOccurrenceList
    Public myDinData As New clsDinClockData
    ''' <summary>
    ''' Loads every data file in a fixed order, with settings first because clearPasswordList needs
    ''' mysett.agents. Each failure adds that file's path to startupError_files, and the function
    ''' returns True only when none failed.
    ''' </summary>
    Public Function loadData() As Boolean
        Dim mysw As New Stopwatch

        mysw.Start()
        ' A fresh list each run means showLoadDataError reports only this run's failures.
        startupError_files = New List(Of String)

        'Load settings
        mysett = New clsSettings(settingsFileName)
        If mysett.hasError Then
            startupError_files.Add(settingsFileName)
            MyLog.NewEvent("Settings file had one more more errors.")
        Else
            MyLog.NewEvent("Settings file loaded sucessfully.")
        End If
        ' When this settings flag is set, the settings are written back at once.
        If mysett.recreateAgentOrderOnShiftPlan Then
            mysett.saveToFile("")
        End If

        'Load Conge wishes
        myCongeList = New clsCongeWishList(congeFilename)
        If myCongeList.hasError Then
            startupError_files.Add(congeFilename)
            MyLog.NewEvent("Conge/Wish file had one more more errors.")
        Else
            MyLog.NewEvent("Conge/Wish file loaded sucessfully.")
        End If

        'Load Holidays
        myVakanzen = New clsVakanzList(holidaysFileName)
        If myVakanzen.hasError Then
            startupError_files.Add(holidaysFileName)
            MyLog.NewEvent("Holidays file had one more more errors.")
        Else
            MyLog.NewEvent("Holidays file loaded sucessfully.")
        End If

        'Load extra soldes
        myExtraSoldes = New clsExtraSoldeList(extraSoldesFilename)
        If myExtraSoldes.hasError Then
            startupError_files.Add(extraSoldesFilename)
            MyLog.NewEvent("Extra soldes file had one more more errors.")
        Else
            MyLog.NewEvent("Extra soldes file loaded sucessfully.")
        End If

        'Load Meetings
        myMeetings = New clsMeetingList(meetingsFileName)
        If myMeetings.hasError Then
            startupError_files.Add(meetingsFileName)
            MyLog.NewEvent("Meetings file had one more more errors.")
        Else
            MyLog.NewEvent("Meetings file loaded sucessfully.")
        End If

        'Load Projects
        myProjects = New clsProjectList(projectsFileName)
        If myProjects.hasError Then
            startupError_files.Add(projectsFileName)
            MyLog.NewEvent("Projects file had one more more errors.")
        Else
            MyLog.NewEvent("Projects file loaded sucessfully.")
        End If

        'Load Special Occurrences
        mySpecialOccurrences = New clsSpecialOccurrenceList(specialOccurrenceFileName)
        If mySpecialOccurrences.hasError Then
            startupError_files.Add(specialOccurrenceFileName)
            MyLog.NewEvent("Special Occurrences file had one more more errors.")
        Else
            MyLog.NewEvent("Special Occurrences file loaded sucessfully.")
        End If

        'Load Password file
        myPassList = New clsPasswordList(pwFileName)
        ' Unlike the other files, a password file that loads without error writes no success log
        ' entry.
        If myPassList.hasError Then
            startupError_files.Add(pwFileName)
            MyLog.NewEvent("Password file had one more more errors.")
        End If
        ' Runs even when the password file reported an error.
        Call clearPasswordList()

        'Load Extra Shift work file
        myExtraShiftWork = New clsExtraShiftWorkList(extraShiftWorkFileName)
        If myExtraShiftWork.hasError Then
            startupError_files.Add(extraShiftWorkFileName)
            MyLog.NewEvent("Extra Shift Work file had one more more errors.")
        Else
            MyLog.NewEvent("Extra Shift Work file loaded sucessfully.")
        End If

        'Load Din clock data file
        myDinData = New clsDinClockData(dinClockDataFileName, dinKey)
        If myDinData.hasError Then
            startupError_files.Add(dinClockDataFileName)
            MyLog.NewEvent("Din Clock data file had one more more errors.")
        Else
            MyLog.NewEvent("Din Clock data file loaded sucessfully.")
        End If
        ' The elapsed ticks are read before the stopwatch is stopped.
        MyLog.NewEvent("All settings loaded in: " & getLazyMicros(mysw.ElapsedTicks))
        mysw.Stop()
        mysw = Nothing

        ' loadConstantsAndData ignores this result and relies on showLoadDataError to report
        ' failures.
        Return Not (startupError_files.Count > 0)

    End Function
    ''' <summary>
    ''' Removes every password whose agentAbbr is not found in mysett.agents, then saves the list
    ''' even when nothing was removed.
    ''' </summary>
    Public Sub clearPasswordList()
        Dim i As Integer, agNa As String, x1 As Integer
        i = 0
        ' Count is read again on each pass, and i only advances when an entry is kept, because
        ' RemoveAt shifts the next entry into slot i. With A, X, B where X is unknown: A is kept
        ' (i=1), X is removed and B moves to slot 1, then B is kept (i=2) and the loop ends.
        Do While i <= myPassList.passwords.Count - 1
            agNa = myPassList.passwords(i).agentAbbr
            x1 = mysett.agents.getAgentIndex(agNa)

            If x1 = -1 Then
                myPassList.passwords.RemoveAt(i)
            Else
                i += 1
            End If
        Loop
        myPassList.saveToFile("")
    End Sub
    Public Sub showLoadDataError()
        Dim errorFiles As String
        If startupError_files.Count > 0 Then
            errorFiles = ""

            For i = 0 To startupError_files.Count - 1
                ' A line break goes before every file name except the first.
                errorFiles = errorFiles & IIf(i > 0, vbCrLf, "") & startupError_files(i)

            Next

            ' Built only when at least one file failed; with no failures nothing is shown.
            myMessage = New frmMessage("e", "No login possible", "The program could not read one or more files properly, " & vbCrLf &
                              "therefore a login is not possible. Files concerned:" & vb2CrLf &
                              errorFiles & vb2CrLf &
                              "Please check with your Administrator about an potential" & vbCrLf &
                              "access right issue.", Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Replaces dataKey with a new 32-byte array; loadConstantsAndData calls this before
    ''' readWhoAmI.
    ''' </summary>
    Public Sub createKey()
        Dim i As Integer
        dataKey = New Byte(31) {}
        For i = 0 To 31
            dataKey(i) = CByte(i)
        Next
    End Sub
    ''' <summary>
    ''' Builds the five holiday dates whose wishes are shown. In January the year is moved back by
    ''' one, so running in January of year Y gives Dec 24, 25, 26 and 31 of Y−1 plus Jan 1 of Y; in
    ''' any other month it gives December of the current year and Jan 1 of the next.
    ''' </summary>
    Public Sub createWorkingWishesList()
        Dim yy As Integer

        yy = System.DateTime.Now.Year
        If System.DateTime.Now.Month = 1 Then
            yy -= 1
        End If

        workingwishesDays = New List(Of Date)
        workingwishesDays.Add(New Date(yy, 12, 24))
        workingwishesDays.Add(New Date(yy, 12, 25))
        workingwishesDays.Add(New Date(yy, 12, 26))
        workingwishesDays.Add(New Date(yy, 12, 31))
        workingwishesDays.Add(New Date(yy + 1, 1, 1))
        ' setClock blocks for just over 10 ms to set ticksPerMs.
        Call setClock()

    End Sub
    ''' <summary>
    ''' Steps that do not depend on whoami (hot folders, key, wish dates) run first; paths and data
    ''' files are handled only after readWhoAmI succeeds. The later calls, such as createGrid on
    ''' mysett.shiftStatistics, come after loadData.
    ''' </summary>
    Public Sub loadConstantsAndData()

        myHotFolders = New clsHotFolder
        Call createKey()
        Call createWorkingWishesList()

        If Not readWhoAmI() Then
            Call ExitApplication()
        Else
            Call createFileNames()
            Call readRecreatedShiftPlanPDF()
            Call loadData()
            Call showLoadDataError()
        End If

        ' The printer check runs on its own thread and is not waited for, so it overlaps the calls
        ' that follow.
        Dim pdfPrinterCheck_Thread As New Threading.Thread(AddressOf Shift_plan.doPdfPrinterCheck)
        pdfPrinterCheck_Thread.Start()

        Call frmAgentSettings.createAgentLikes()
        Call doVersionCheck()
        Call doCompetenceAssessmentChecks()
        Call frmShiftStatisticsSettings.createGrid(mysett.shiftStatistics)
    End Sub
    Public whoami As String = ""
    Public noValue As Integer = -99999999
    Public EMSWaterMarkText As String
    Public EMSWaterMarkFont As Font
    Public EMSWaterMarkColor As Color
    Public EMSWaterMarkColorOffset As Integer
    Public EMSWatermarkSize As SizeF
    Public EMSWatermarkSpace_X As Integer
    Public EMSWatermarkSpace_Y As Integer
    Public EMSWatermarkOffset_X As Integer
    Public EMSWatermarkIsRaised As Boolean
    Public isExtraSoldeManagerAvailable As Boolean = True
    Public isSpecialOccurrenceAvailable As Boolean = True
    Public isCongeManagerAvailable As Boolean = True
    Public isShiftPlanManagerAvailable As Boolean = True
    Public isProjectManagerAvailable As Boolean = False
    Public isPrimesCalculatorAvailable As Boolean = False
    Public isExtraShiftWorkAvailable As Boolean = False
    ''' <summary>
    ''' Times are in minutes since midnight: 1320 for the night start and 360 for its end, so the
    ''' night period crosses midnight.
    ''' </summary>
    Public nightMinutesStart As Integer = 22 * 60
    Public nightMinutesEnd As Integer = 6 * 60
    ''' <summary>
    ''' 390 minutes after midnight.
    ''' </summary>
    Public horMob_EarliestLogin As Integer = 6 * 60 + 30
    ''' <summary>
    ''' These are 570, 690, 870 and 930 minutes after midnight.
    ''' </summary>
    Public horMob_obligInTime() As Integer = {9 * 60 + 30, 11 * 60 + 30, 14 * 60 + 30, 15 * 60 + 30}
    Public horMob_LunchMinDuration As Integer = 30
    Public dinKey() As Byte = New Byte(31) {} 'Set the 32-byte data key here
    Public pdfPrinterName As String = "PDFCreator"
    ''' <summary>
    ''' Read once from the application settings when the module is initialized.
    ''' </summary>
    Public pdfCreatorOutputFileName As String = My.Settings.pdfCreatorOutputFileName
    Public pdfPrinterIsAvailable As Boolean = False
    Public recreateShiftPlanPDF As List(Of String)
    Public recreateShiftPlanPDF_FileName As String
    Public shiftPlanArchiveFolder As String
    Public pdfOutputFolder As String
    Public excelTemplatesFolder As String
    Public tempFolder As String
    Public shiftPlanBackupFolder As String
    Public twesFolder As String
    Public workingwishesDays As List(Of Date)
    Public earliestPossibleCongeDay As Date
    Public CC_Conge As List(Of Date)
    Public agentOrder_dateBreak As String = "*date*"
    ''' <summary>
    ''' This path is fixed rather than built from whoami, because whoami is read from this file.
    ''' </summary>
    Public whoAmIFilename As String = Application.StartupPath & "\data\whoami.txt"
    Public settingsFileName As String
    Public instanceFileName As String
    Public commandFileName As String
    Public loggedUsersFileName As String
    Public congeFilename As String
    Public holidaysFileName As String
    Public extraSoldesFilename As String
    Public meetingsFileName As String
    Public projectsFileName As String
    Public specialOccurrenceFileName As String
    Public pwFileName As String
    Public extraShiftWorkFileName As String
    Public dinClockDataFileName As String
    Public logfilename As String
    Public encryptData As Boolean = True
    Public Const ProgramName As String = "Shift Plan"
    ''' <summary>
    ''' Two line breaks, used to separate paragraphs in message text.
    ''' </summary>
    Public Const vb2CrLf As String = vbCrLf & vbCrLf
End Module
