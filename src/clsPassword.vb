Option Strict On

''' <summary>
'''class clsPassword represents one password which contains entries in Byte format and in clear-text format.
''' The byte format can be either written to a userdatafile or just returned if some other class asks for it
''' </summary>
''' <remarks></remarks>
Public Class clsPassword
    Private key As String = "<ENCRYPTION_KEY_PLACEHOLDER>"

    Public Property hasError As Boolean = False
    Private _password As String = ""
    Public Property password As String
        Set(ByVal value As String)
            _password = value
            _passwordLenght = Len(value)
        End Set
        Get
            Return _password
        End Get
    End Property
    Public Property agentAbbr As String = ""
    Public Property passwordLenght As Integer = 0

    ''' <summary>
    ''' empty constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' read password from 64 byte array and return it as a new object
    ''' </summary>
    ''' <param name="inbytes"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal inbytes As Byte())
        Me.New()

        ' decrypt the password
        If inbytes.Count <> 64 Then
            MyLog.NewError("Error reading password line.")
            Me.hasError = True
            Exit Sub
        End If

        Dim passString As String

        Dim stringbytes() As Byte = Text.Encoding.UTF8.GetBytes(key)

        crypter.decryptBytes(inbytes, stringbytes)

        ' convert back to string and split it to parts
        passString = Text.Encoding.UTF8.GetString(inbytes)
        Me.agentAbbr = (Trim(Mid(passString, 1, 4)))
        Me.passwordLenght = Asc(Mid(passString, 5, 1))
        Me.password = Mid(passString, 6, Me.passwordLenght)

    End Sub

    ''' <summary>
    ''' create new password from string and string
    ''' </summary>
    ''' <param name="newAgentAbbr"></param>
    ''' <param name="newPassword"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal newAgentAbbr As String, ByVal newPassword As String)
        Me.New()
        Me.agentAbbr = newAgentAbbr
        Me.password = newPassword
        If Len(Me.password) > 59 Then Me.password = Left$(Me.password, 59)
        Do While Text.Encoding.UTF8.GetByteCount(Me.password) > 59
            Me.password = Left$(Me.password, Len(Me.password) - 1)
        Loop
        Me.passwordLenght = Len(Me.password)
    End Sub

    ''' <summary>
    ''' copy class to new class
    ''' </summary>
    ''' <param name="anotherclass"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal anotherclass As clsPassword)
        ' Copy new class
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.password = anotherclass.password
        Me.passwordLenght = anotherclass.passwordLenght
        Me.agentAbbr = anotherclass.agentAbbr
    End Sub

    ''' <summary>
    ''' Make the string at least reqSize long by filling it with the ascii value of fillAscii at its end
    ''' </summary>
    ''' <param name="inString">The string to examine (string by ref)</param>
    ''' <param name="reqSize">The wanted minimum length of the string</param>
    ''' <param name="fillAscii">The fill value</param>
    ''' <remarks>The string will have reqSize characters minimum after the function. If it was already longer, than leave as it is</remarks>
    Private Sub setSize(ByRef inString As String, Optional ByVal reqSize As Integer = 32, Optional ByVal fillAscii As Integer = 0)
        Dim i As Integer
        For i = 1 To reqSize - Len(inString)
            inString = inString & Chr(fillAscii)
        Next
    End Sub

    ''' <summary>
    ''' return the output as encrypted byte array
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getOutputByteArray() As Byte()
        ' returns the encrypted byte array

        Dim outstring As String = ""

        Call Me.setSize(Me.agentAbbr, 4, 32)
        If Me.agentAbbr.Length > 4 Then Me.agentAbbr = Left(Me.agentAbbr, 4)

        ' form the entry string including password lenght
        outstring = Me.agentAbbr & Chr(Me.passwordLenght) & Me.password

        Me.agentAbbr = Trim(Me.agentAbbr)

        ' pad with Chr(1) characters
        Me.setSize(outstring, 64 - (Text.Encoding.UTF8.GetByteCount(outstring) - Len(outstring)), 1)

        ' convert to bytes
        Dim outstringBytes() As Byte = Text.Encoding.UTF8.GetBytes(outstring)

        ' now encrypt the bytes
        Dim crypt0 As New clsCryptoStuff()
        crypt0.encryptBytes(outstringBytes, Text.Encoding.UTF8.GetBytes(Me.key))

        Return outstringBytes
    End Function


    Public Overrides Function ToString() As String

        Dim returnstring As String = ""

        returnstring = returnstring & "hasError = " & CStr(Me.hasError) & "; "
        returnstring = returnstring & "password = " & Me.password & "; "
        returnstring = returnstring & "agentAbbr = " & Me.agentAbbr & "; "

        Return returnstring

    End Function

End Class
