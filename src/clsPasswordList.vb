Option Strict Off
Imports Microsoft.VisualBasic
Imports System

'    class for password storage

Public Class clsPasswordList

    '    has error switch
    Private _hasError As Boolean
    ''' <summary>
    ''' Path of the last file read or written; saveToFile falls back to it when called without a
    ''' name, and changePassword relies on it being set.
    ''' </summary>
    Private _currentFileName As String
    '    collection of passwords
    Private _passwords As List(Of clsPassword)

    Public Property currentFileName() As String
        Get
            currentFileName = _currentFileName
        End Get
        Set(ByVal value As String)
            _currentFileName = value
        End Set
    End Property

    Public Property hasError() As Boolean
        Get
            hasError = _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Public Property passwords() As List(Of clsPassword)
        Get
            passwords = _passwords
        End Get
        Set(ByVal value As List(Of clsPassword))
            _passwords = value
        End Set
    End Property

    Public Sub New()
        _hasError = False
        _currentFileName = ""
        _passwords = Nothing

        passwords = New List(Of clsPassword)
    End Sub

    ''' <summary>
    ''' Starts from an empty list and fills it from the file. A failed load does not throw: it
    ''' leaves hasError set, so callers must check that flag.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Me.New()

        If Not loadfromfile(fileName) Then
            MyLog.NewError("Error reading password file: " & fileName)
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the flag and file name, then builds a new clsPassword from each source entry, so
    ''' adding or removing entries here leaves the source list unchanged.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsPasswordList)
        Me.New()

        hasError = anotherclass.hasError
        currentFileName = anotherclass.currentFileName

        For i As Integer = 0 To anotherclass.passwords.Count - 1
            passwords.Add(New clsPassword(anotherclass.passwords(i)))
        Next

    End Sub

    ''' <summary>
    ''' An empty fileName means reuse currentFileName, and a given name becomes the new
    ''' currentFileName. FileMode.Create truncates any existing file, so the file holds exactly the
    ''' current entries, written back to back with no header or count.
    ''' </summary>
    Function saveToFile(Optional ByVal fileName As String = "") As Boolean

        Try

            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsPasswordList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If

            ' Set before the write, so the stored name changes even when the write below then
            ' fails.
            currentFileName = fileName

            Using fs As New IO.BinaryWriter(IO.File.Open(fileName, IO.FileMode.Create))
                For i As Integer = 0 To passwords.Count - 1
                    fs.Write(passwords(i).getOutputByteArray)
                Next
            End Using

            saveToFile = True

        Catch ex As Exception
            MyLog.NewError("Function: saveToFile" & vbNewLine _
             & "Parameter fileName = " & fileName & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends to whatever the list already holds rather than replacing it.
    ''' </summary>
    Function loadfromfile(ByVal fileName As String) As Boolean

        Try

            ' FileShare.ReadWrite lets the file open even while another handle has it open for
            ' writing.
            Using fs As New IO.BinaryReader(IO.File.Open(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
                ' Reads fixed 64-byte records until the stream ends. For example, a 192-byte file
                ' gives three records; a shorter final read returns fewer bytes, which are still
                ' handed to clsPassword, so saved records must be 64 bytes each.
                While fs.BaseStream.Position < fs.BaseStream.Length
                    ' An exception on one record drops only that record, and the loop goes on to
                    ' the next 64 bytes.
                    Try
                        Dim res As Byte()
                        Dim item As clsPassword

                        res = fs.ReadBytes(64)
                        item = New clsPassword(res)
                        ' Records whose constructor sets hasError are skipped without any log
                        ' entry.
                        If Not item.hasError Then
                            passwords.Add(item)
                        End If
                    Catch ex As Exception
                    End Try

                End While
                fs.Close()
                fs.Dispose()
            End Using

            ' Assigned only after a successful read, so a failed load keeps the previous name.
            currentFileName = fileName
            loadfromfile = True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromfile" & vbNewLine _
             & "Parameter fileName = " & fileName & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does not check for an existing entry with the same abbreviation and does not write the file;
    ''' saveToFile must be called to keep the new user.
    ''' </summary>
    Function addNewUser(ByVal userAbbr As String, ByVal password As String) As Boolean

        Try
            Dim newUser As clsPassword

            newUser = New clsPassword(userAbbr, password)
            passwords.Add(newUser)
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: addNewUser" & vbNewLine _
             & "Parameter userAbbr = " & userAbbr & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Updates every entry whose abbreviation and current password both match, not only the first.
    ''' It returns False without saving if nothing matched; otherwise it returns saveToFile's result
    ''' for currentFileName, which is False when no file name was ever set, while the change stays
    ''' in memory.
    ''' </summary>
    Function changePassword(ByVal agentAbbreviation As String, ByVal password As String, ByVal newPassword As String) As Boolean

        Try
            Dim changed As Boolean = False
            For i As Integer = 0 To passwords.Count - 1
                With passwords(i)
                    If .agentAbbr = agentAbbreviation Then
                        If .password = password Then
                            .password = newPassword
                            changed = True
                        End If
                    End If
                End With
            Next
            If Not changed Then
                Return False
            End If
            Return saveToFile()

        Catch ex As Exception
            MyLog.NewError("Function: changePassword" & vbNewLine _
             & "Parameter agentAbbreviation = " & agentAbbreviation & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function

    Overrides Function ToString() As String
        Dim msg As String = ""

        msg &= "hasError = " & hasError & "; "
        msg &= "List passwords: " & passwords.Count & "; "

        Return msg
    End Function
End Class
