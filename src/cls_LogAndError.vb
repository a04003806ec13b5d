' Writes timestamped event and error messages to a per-run text file under the application's Log
' folder, and copies each message into any registered TextBox or RichTextBox. Every constructor
' runs FileCreation first, which builds the dated path and records host, user, domain and address
' details as the first events. NewEvent and NewError format text through GetMessageString and pass
' it to AddToLogFile. When the file cannot be written, AddToLogFile keeps the text in logBuffer
' and writes that buffer ahead of the next successful write. When the string-named constructor
' enables it, NewError also writes to a shared General Log file beside the application folder.
' writeLogFile gates file output and text box output alike.
Imports System.IO

Public Class cls_LogAndError
    ' Log file names
    Private Const GeneralFolder As String = "Log"
    Private Const EventFileName As String = "Events"

    Public currentEventFileName As String = Nothing
    Public Property ShowDebug As Boolean = True
    Public ShowMessagesInTextBoxes As New List(Of TextBox)  ' list of Text boxes to add log and error, and event messages to.
    Public ShowMessagesInRichTextBoxes As New List(Of RichTextBox)  ' list of Rich Text boxes to add log and error, and event messages to.

    Public CallingProgramName As String = "<No Program name given>"
    Public createGeneralLogFile As Boolean = False
    Public GeneralLogFile As String = ""
    Public logBuffer As String = ""

    Public Property writeLogFile As Boolean = True
    ' *******************
    ' Constructor creates FolderStructure
    ' *******************
    Public Sub New()
        FileCreation()
    End Sub
    ' *******************
    ' Constructor creates FolderStructure
    ' and sets the Text Box datafield
    ' *******************
    Public Sub New(tb As TextBox)
        Me.New()
        ShowMessagesInTextBoxes.Add(tb)
    End Sub
    ' *******************
    ' Constructor creates FolderStructure
    ' and sets the Rich Text Box datafield
    ' *******************
    Public Sub New(rtb As RichTextBox)
        Me.New()
        ShowMessagesInRichTextBoxes.Add(rtb)
    End Sub
    '' This private function creates the necessary file-structure and folders
    Private Sub FileCreation()
        Dim EventFolder As String
        Dim currentEventFolder As String
        Dim EventFile As String
        Dim CompName As String
        Dim UserName As String
        Dim DomainName As String
        Dim ActualDate As Date
        Dim theAddress As Integer

        ' First: we define where we should create the log and event files
        ActualDate = Date.Now
        ' Folders nest by year, then month-year, then full date, and the file name adds the start
        ' time to the second. Instances created in different seconds get separate files, while two
        ' created in the same second append to one.
        EventFolder = Format(ActualDate.Year, "0000") & "\" & Format(ActualDate.Month, "00") & "-" & Format(ActualDate.Year, "0000") & "\" & Format(ActualDate, "dd.MM.yyyy")
        EventFile = "Events " & Format(ActualDate, "dd.MM.yyyy") & " " & Format(ActualDate.Hour, "00") & "_" & Format(ActualDate.Minute, "00") & "_" & Format(ActualDate.Second, "00") & ".txt"

        ' Create the log-folder, if it does not exists
        currentEventFolder = Application.StartupPath & "\" & GeneralFolder

        ' writeLogFile still holds its initializer value True here, because FileCreation runs
        ' inside the constructor before any caller can change it.
        If writeLogFile Then
            Directory.CreateDirectory(currentEventFolder)
            Directory.CreateDirectory(currentEventFolder & "\" & EventFolder)
        End If
        currentEventFileName = currentEventFolder & "\" & EventFolder & "\" & EventFile
        ' Events can be appended only from this point, because AddToLogFile opens
        ' currentEventFileName, which is set just above.
        NewEvent("Log and Error Class created successfully.")

        ' We can now continue adding data...
        CompName = System.Net.Dns.GetHostName()
        UserName = System.Environment.UserName
        DomainName = System.Environment.UserDomainName
        NewEvent("Computer name: " & CompName)
        NewEvent("User name: " & UserName)
        NewEvent("Domain name: " & DomainName)
        ' GetHostEntry is resolved again for the loop bound and for each address, and a resolution
        ' failure here propagates out of the constructor.
        For theAddress = 0 To System.Net.Dns.GetHostEntry(CompName).AddressList.GetUpperBound(0)
            NewEvent("Address (" & theAddress & "): " & System.Net.Dns.GetHostEntry(CompName).AddressList(theAddress).ToString())
        Next
    End Sub

    Public Sub New(ProgramName As String, Optional AddToGeneralLogFile As Boolean = False)
        ' Me.New() runs FileCreation first, so the header events are written before
        ' CallingProgramName and createGeneralLogFile take their new values.
        Me.New()

        CallingProgramName = ProgramName
        createGeneralLogFile = AddToGeneralLogFile
        If createGeneralLogFile Then
            ' If it does not exist, create the Directory for the common error log file
            Directory.CreateDirectory(Application.StartupPath & "\..\" & "General Log")
        End If
        ' The path is set even when the general log is disabled, because AddToGeneralLogFile
        ' checks createGeneralLogFile before using it.
        GeneralLogFile = Application.StartupPath & "\..\General Log\General Log.txt"
        
    End Sub
    Public Sub NewEventFromFile(Filename As String)
        Dim FilePart As String = ""

        If Not writeLogFile Then
            Exit Sub
        End If

        ' A missing file logs nothing. Lines are joined with CRLF and no trailing break, so
        ' GetMessageString then indents each one under the event header.
        If File.Exists(Filename) Then
            Dim sr As New StreamReader(Filename)
            While sr.Peek() <> -1
                FilePart = FilePart & sr.ReadLine()
                If sr.Peek() <> -1 Then FilePart = FilePart & vbCrLf
            End While
            sr.Close()
            sr.Dispose()

            NewEvent("Data from file: " & Filename & ":" & vbCrLf & FilePart)
        End If

    End Sub
    ' *******************
    ' addTextBox
    ' This method adds a TextBox as output for the Log and Event. The function returns the index of the new TextBox.
    ' *******************
    Public Function addTextBox(newTextBox As TextBox) As Integer
        ShowMessagesInTextBoxes.Add(newTextBox)
        Return ShowMessagesInTextBoxes.Count - 1
    End Function
    Public Function addRichTextBox(newRichTextBox As RichTextBox) As Integer
        ShowMessagesInRichTextBoxes.Add(newRichTextBox)
        Return ShowMessagesInRichTextBoxes.Count - 1
    End Function

    Public Function GetMessageString(NewText As String, Tag As String) As String
        Dim FirstHead As String
        Dim FirstHeadSpace As String
        Dim LineEntries() As String
        Dim i As Integer
        Dim TextToAdd As String


        FirstHead = Format(Date.Now, "dd.MM.yyyy-HH:mm:ss") & " " & Tag & ": "
        ' The header is a 19-character timestamp, a space, the tag and ": ", which makes 27
        ' characters for the tag Event. Continuation lines are trimmed and prefixed with that many
        ' spaces so they line up under the first.
        FirstHeadSpace = Space(Len(FirstHead))

        ' Only CRLF splits lines. Empty text still yields one element, which gives a header with
        ' nothing after it.
        LineEntries = Split(NewText, vbCrLf)
        TextToAdd = FirstHead & LineEntries(0) & vbCrLf
        For i = 1 To LineEntries.GetUpperBound(0)
            TextToAdd = TextToAdd & FirstHeadSpace & Trim(LineEntries(i)) & vbCrLf
        Next
        ' Take away the last ", vbCrLf"
        TextToAdd = Left(TextToAdd, Len(TextToAdd) - 2)

        Return TextToAdd
    End Function
    Public Sub NewEvent(NewEvent As String)
        Dim TextToAdd As String

        If Not writeLogFile Then
            Exit Sub
        End If

        TextToAdd = GetMessageString(NewEvent, "Event")
        ' Only the first literal <Tag> in the formatted text, if there is one, is replaced.
        TextToAdd = Replace(TextToAdd, "<Tag>", "Event", 1, 1)

        AddToLogFile(TextToAdd)
        If Not ShowDebug Then Exit Sub
    End Sub
    Public Sub NewError(NewError As String)
        Dim TextToAdd As String

        If Not writeLogFile Then
            Exit Sub
        End If

        TextToAdd = GetMessageString(NewError, "Error")

        AddToLogFile(TextToAdd)

        If createGeneralLogFile Then
            ' The shared file's copy carries the calling program's name in its tag. When this
            ' branch runs, the text boxes receive the message twice, once from each write method.
            TextToAdd = GetMessageString(NewError, "<" & CallingProgramName & "> " & "Error")
            AddToGeneralLogFile(TextToAdd)
        End If

        If Not ShowDebug Then Exit Sub

    End Sub

    Public Sub AddToLogFile(TextToAdd As String)
        Try
            Dim sw As StreamWriter

            If Not writeLogFile Then
                Exit Sub
            End If

            sw = New StreamWriter(currentEventFileName, True)
            Try
                ' The buffer is written before the new text, so lines that failed earlier stay
                ' ahead of it in the file.
                emptyBuffer(sw)
                sw.Write(TextToAdd & vbCrLf)
            Finally
                sw.Close()
                sw.Dispose()
            End Try
        Catch ex As Exception
            ' Any failure opening or writing the file keeps the text in logBuffer for the next
            ' successful call, and the text boxes are still updated below.
            logBuffer = logBuffer & TextToAdd & vbCrLf
        End Try
        AddToTextBoxes(TextToAdd)
    End Sub
    Private Function emptyBuffer(ByRef wri As StreamWriter) As Boolean
        Try
            wri.Write(logBuffer)
            ' The buffer is cleared only after Write returns, so if Write fails its contents
            ' remain for a later attempt.
            logBuffer = ""
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub AddToGeneralLogFile(TextToAdd As String)
        Try
            If Not createGeneralLogFile Then
                Exit Sub
            End If
            ' Failures opening or writing the shared file are discarded without buffering, and the
            ' text still reaches the text boxes.
            Dim sw As New StreamWriter(GeneralLogFile, True)
            Try
                sw.Write(TextToAdd & vbCrLf)
            Finally
                sw.Close()
                sw.Dispose()
            End Try
        Catch ex As Exception

        End Try
        AddToTextBoxes(TextToAdd)
    End Sub
    Private Sub AddToTextBoxes(TextToAdd As String)
        Dim i As Integer

        If Not writeLogFile Then
            Exit Sub
        End If

        If ShowMessagesInTextBoxes.Count > 0 Then
            For i = 0 To ShowMessagesInTextBoxes.Count - 1
                ShowMessagesInTextBoxes(i).AppendText(TextToAdd & vbCrLf)
            Next
        End If
        If ShowMessagesInRichTextBoxes.Count > 0 Then
            For i = 0 To ShowMessagesInRichTextBoxes.Count - 1
                ShowMessagesInRichTextBoxes(i).AppendText(TextToAdd & vbCrLf)
            Next
        End If
    End Sub

    Public Sub copyFileTo(destinationfolder As String, Optional prefix As String = "")
        Try
            If Not writeLogFile Then
                Exit Sub
            End If
            If Directory.Exists(destinationfolder) Then
                ' File.Copy does not overwrite, so if the destination file already exists the
                ' exception is discarded by the empty Catch. If the destination folder is missing,
                ' nothing is copied.
                File.Copy(currentEventFileName, destinationfolder & "\" & prefix & System.IO.Path.GetFileName(currentEventFileName))
            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
