''' <summary>
''' Keeps a list of folder paths read from a text file, one path per line, and copies files into
''' every folder in that list that exists. Each constructor first loads the standard list file; the
''' file-name and copy constructors then replace the fields they set. The copy methods all lead to
''' SafeFileCopy, which keeps calling tryFileCopy with pauses from wait until a copy succeeds or the
''' timeout passes. Failures are logged through MyLog and reported as False rather than thrown.
''' </summary>
Public Class clsHotFolder
    Private _hasError As Boolean
    Private _hotFolderFileName As String
    Private _hotFolder As List(Of String)
    Private standardHotFolderFileName As String = Application.StartupPath & "\..\hotfolder.txt"

    ''' <summary>
    ''' True as soon as one listed path exists as a directory; a missing or empty list gives False.
    ''' </summary>
    Public ReadOnly Property isOneFolderAvailable() As Boolean
        Get
            If IsNothing(hotFolder) Then Return False
            If hotFolder.Count = 0 Then Return False
            For Each fol As String In hotFolder
                If IO.Directory.Exists(fol) Then Return True
            Next
            Return False
        End Get
    End Property
    Public Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property
    Public Property hotFolderFileName() As String
        Get
            Return _hotFolderFileName
        End Get
        Set(ByVal value As String)
            _hotFolderFileName = value
        End Set
    End Property
    Public Property hotFolder() As List(Of String)
        Get
            Return _hotFolder
        End Get
        Set(ByVal value As List(Of String))
            _hotFolder = value
        End Set
    End Property


    Public Sub New()
        'Abfrage Standarddatei
        If Not readhotFoldersFromStandardFile() Then
            MyLog.NewError("No standard hot folder description file found." & vbNewLine & _
                           "Requested file: " & standardHotFolderFileName)
        End If
    End Sub


    ''' <summary>
    ''' The default constructor has already loaded the standard list; if fileName does not exist,
    ''' readhotFoldersFromFile returns False before touching the list, so the standard list stays
    ''' and hasError becomes True.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Me.New() 'default constructor
        'lese Datei ein
        Me.hasError = Not readhotFoldersFromFile(fileName)
    End Sub


    ''' <summary>
    ''' The list is copied into a new List, so later changes to one object's list do not affect the
    ''' other.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsHotFolder)
        Me.New() 'default constructor
        Me.hasError = anotherclass.hasError
        Me.hotFolderFileName = anotherclass.hotFolderFileName
        If IsNothing(anotherclass.hotFolder) Then Me.hotFolder = Nothing Else Me.hotFolder = New List(Of String)(anotherclass.hotFolder)
    End Sub


    Public Function readhotFoldersFromStandardFile() As Boolean
        Return readhotFoldersFromFile(Application.StartupPath & "\..\hotfolder.txt")
    End Function


    ''' <summary>
    ''' The list is replaced before reading, so an exception partway through leaves only the lines
    ''' read so far, and hotFolderFileName keeps its old value. Blank lines are added too and are
    ''' later skipped because Directory.Exists is False for them.
    ''' </summary>
    Private Function readhotFoldersFromFile(ByVal fileName As String) As Boolean
        Try
            If Not IO.File.Exists(fileName) Then Return False
            hotFolder = New List(Of String)
            Using objReader As System.IO.StreamReader = System.IO.File.OpenText(fileName)
                Dim sLine As String = Nothing
                Do While objReader.Peek <> -1
                    sLine = objReader.ReadLine()
                    hotFolder.Add(sLine)
                Loop
            End Using
            hotFolderFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: readhotFoldersFromFile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The result of SafeFileCopy is not checked; the method returns False only when an exception
    ''' escapes the loop. The copy is made with overwrite True, the SafeFileCopy default. Example:
    ''' filename C:\in\a.txt with prefix "App_" goes to &lt;folder&gt;\App_a.txt.
    ''' </summary>
    Public Function addFileToHotFolders(ByVal filename As String, Optional ByVal fileNamePreFix As String = "", _
                                        Optional ByVal timeoutMs As Integer = 10000, _
                                        Optional ByVal deletefile As Boolean = False) As Boolean
        Try
            Dim name As String = System.IO.Path.GetFileName(filename)
            For i As Integer = 0 To hotFolder.Count - 1
                If System.IO.Directory.Exists(hotFolder(i)) Then
                    SafeFileCopy(filename, hotFolder(i) & "\" & fileNamePreFix & name, timeoutMs)
                    MyLog.NewEvent("File was moved to hotfolder " & i & ": " & name)
                Else
                    MyLog.NewError("Hotfolder not found: " & hotFolder(i))
                End If
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: addFileToHotFolders" & vbNewLine & _
                           "Parameter filename = " & filename & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function


    Public Function addFolderToHotFolder(ByVal foldername As String, _
                                         Optional ByVal wildcard As String = "*", _
                                         Optional ByVal deletefiles As Boolean = False) As Boolean
        Try
            ' Every top-level file is listed and then filtered with the VB Like operator, whose
            ' case handling follows the Option Compare setting. No prefix is passed on, so files
            ' keep their names.
            For Each filename As String In My.Computer.FileSystem.GetFiles(foldername, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                Dim name As String = System.IO.Path.GetFileName(filename)
                If name Like wildcard Then
                    addFileToHotFolders(filename, , , deletefiles)
                Else
                    MyLog.NewEvent("Filename (" & name & ") did not match wildcard (" & wildcard & ") and was ignored.")
                End If
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: addFolderToHotFolder" & vbNewLine & _
                           "Parameter foldername = " & foldername & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function


    Public Function SafeFileCopy(ByVal Filename As String, ByVal NewFileName As String, Optional ByVal TimeOutInMs As Integer = 10000, Optional ByVal overwrite As Boolean = True) As Boolean
        ' Masking with Integer.MaxValue drops the sign bit of TickCount, so the start and current
        ' values are never negative.
        Dim StartTime As Integer = Environment.TickCount And Integer.MaxValue
        Dim CurrentTime As Integer
        Dim Successful As Boolean
        Dim WaitTime As Integer = 1000

        ' Each failed attempt waits about a second before the elapsed time is checked. With the
        ' 10000 ms default, attempts run at roughly 0, 1, ..., 9 seconds; after the tenth failure
        ' about 10 seconds have passed, the loop ends and a timeout is logged.
        Do
            Successful = tryFileCopy(Filename, NewFileName, overwrite)
            If Successful Then Return True
            wait(WaitTime)
            CurrentTime = Environment.TickCount And Integer.MaxValue
        Loop Until Successful Or CurrentTime - StartTime > TimeOutInMs
        MyLog.NewError("Error copying file. Timeout." & vbNewLine & _
                       "Filename: " & Filename & vbNewLine & _
                       "NewFileName:" & NewFileName & vbNewLine & _
                       "Timeout:" & Str(TimeOutInMs))
        Return False
    End Function


    Public Sub wait(ByVal Milliseconds As Integer)
        Dim StartTime As Integer = Environment.TickCount And Integer.MaxValue
        Dim CurrentTime As Integer
        ' Application.DoEvents is called on every pass, so the UI keeps processing messages while
        ' the caller waits.
        Do
            Application.DoEvents()
            CurrentTime = Environment.TickCount And Integer.MaxValue
        Loop Until CurrentTime - StartTime > Milliseconds
    End Sub


    Public Function tryFileCopy(ByVal Filename As String, ByVal NewFileName As String, Optional ByVal overwrite As Boolean = False) As Boolean
        Try
            ' Every exception from File.Copy (missing source, locked file, existing target without
            ' overwrite) becomes a logged False, which lets SafeFileCopy retry.
            System.IO.File.Copy(Filename, NewFileName, overwrite)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: tryFileCopy" & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function


    Public Function copyEventsFileToHotFolder(ByRef logClass As cls_LogAndError) As Boolean
        Try
            ' The prefix is the executable name without its extension plus an underscore, so
            ' App.exe turns events.log into App_events.log in each hot folder.
            Dim preFix As String = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "_"
            Return addFileToHotFolders(logClass.currentEventFileName, preFix)
        Catch ex As Exception
            MyLog.NewError("Function: copyEventsFileToHotFolder" & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Gives a one-line summary for logs: the error flag, the list file name, and the list count or
    ''' Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim output As String = ""
        output = output & "hasError = " & Me.hasError & "; "
        output = output & "hotFolderFileName = " & Me.hotFolderFileName & "; "
        If IsNothing(Me.hotFolder) Then output = output & "List hotFolder: Nothing; " Else output = output & "List hotFolder count: " & Me.hotFolder.Count & "; "
        Return output
    End Function
End Class
