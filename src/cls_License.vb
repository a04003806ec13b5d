''' <summary>
''' Decides whether a licence file is usable and keeps its last-checked date current. A constructor
''' reads either the path it is given or licence.lic, searched for in the startup folder and then
''' its parent. CheckLicenceState decodes the file's two lines, the expiry date and the last-checked
''' date, and maps them to LicenceStateEnum. isvalid is True only for Ok and NearExpiry. In that
''' case the file is rewritten with the decoded expiry and today's date, so the next run compares
''' against this one. EncodeDate, DecodeDate and CreateCheckSum define the 29-character line format
''' used for both reading and writing, and ReturnMessage turns the state into the text stored in
''' message.
''' </summary>
Public Class cls_License

    Public Enum LicenceStateEnum
        LICENCE_Ok = 0
        LICENCE_NearExpiry
        ''' <summary>
        ''' Later members count on from 11, giving Expired = 12 and so on up to TimeError = 15.
        ''' </summary>
        LICENCE_FileNotFound = 11
        LICENCE_Expired
        LICENCE_FileCorrupt
        LICENCE_Error
        LICENCE_TimeError
    End Enum

    Public Const LicenceNearExpiryDays As Int32 = 90

    Public Property licensefilename As String = Nothing
    Public Property licensestate As LicenceStateEnum = LicenceStateEnum.LICENCE_Ok
    Public Property licenseValidUntil As Date = Nothing
    Public Property licenseLastChecked As Date = Nothing
    Public Property isvalid As Boolean = False

    Public Property message As String = Nothing


    Public Sub New(ByVal newLicenseFilename As String)
        licensestate = CheckLicenceState(newLicenseFilename)
        isvalid = (licensestate = LicenceStateEnum.LICENCE_Ok Or licensestate = LicenceStateEnum.LICENCE_NearExpiry)
        If isvalid Then
            CreateLicenceFileForDate(licenseValidUntil)
        End If
        message = ReturnMessage()


    End Sub

    Public Sub New()
        Dim searchedFile As String = SearchForLicenseFile()
        ' When neither location has the file, it is reported as not found without attempting to
        ' read anything.
        If searchedFile = "" Then
            licensestate = LicenceStateEnum.LICENCE_FileNotFound
            isvalid = False
        Else
            licensestate = CheckLicenceState(SearchForLicenseFile())
            isvalid = (licensestate = LicenceStateEnum.LICENCE_Ok Or licensestate = LicenceStateEnum.LICENCE_NearExpiry)
        End If

        If isvalid Then
            CreateLicenceFileForDate(licenseValidUntil)
        End If
        message = ReturnMessage()

    End Sub

    ''' <summary>
    ''' Copies the stored results without touching the file system.
    ''' </summary>
    Public Sub New(ByVal anotherclass As cls_License)
        licensefilename = anotherclass.licensefilename
        licensestate = anotherclass.licensestate
        licenseValidUntil = anotherclass.licenseValidUntil
        licenseLastChecked = anotherclass.licenseLastChecked
        isvalid = anotherclass.isvalid
        message = anotherclass.message
    End Sub

    Public Function SearchForLicenseFile() As String
        Dim s As String
        'first check wd
        s = Application.StartupPath & "\licence.lic"
        If System.IO.File.Exists(s) Then
            Return s
        End If

        'and parent dir
        s = Application.StartupPath & "\..\licence.lic"
        If System.IO.File.Exists(s) Then
            Return s
        End If

        Return ""
    End Function

    Public Function ReturnMessage() As String
        Select Case licensestate

            Case LicenceStateEnum.LICENCE_Ok
                Return "Licence file: OK."

            Case LicenceStateEnum.LICENCE_FileNotFound
                Return "Your licence file was not found."

            Case LicenceStateEnum.LICENCE_NearExpiry
                ' Str puts a leading space before a positive number, which supplies the gap after
                ' "in". For example, 60 days gives "expires in 60 days."
                Return "Your licence expires in" & Str(DateDiff(DateInterval.Day, Date.Now, licenseValidUntil)) & " days." & vbCrLf &
                "The program will continue working, but consider a licence update."

            Case LicenceStateEnum.LICENCE_Expired
                Return "Your licence has expired."

            Case LicenceStateEnum.LICENCE_FileCorrupt
                Return "Your licence file is corrupt."

            Case LicenceStateEnum.LICENCE_Error
                Return "An error occured while checking your licence."

            Case LicenceStateEnum.LICENCE_TimeError
                Return "Travelling back in time does not solve your licence problems." & vbCrLf & vbCrLf &
                "Furthermore, time travelling (especially to the past) is forbidden." & vbCrLf & vbCrLf & "You have been reported to the TTCF."

            Case Else
                Return "Unknown license state. What are you doing?"

        End Select
    End Function

    ''' <summary>
    ''' Each call encodes with fresh random factors, so the file's text changes on every run even
    ''' when the dates stay the same.
    ''' </summary>
    Public Sub CreateLicenceFileForDate(ByVal Indate As Date)
        Dim s1 As String
        Dim s2 As String
        Dim c As IO.StreamWriter

        s1 = EncodeDate(Indate)
        s2 = EncodeDate(Date.Today)
        c = New IO.StreamWriter(licensefilename)
        c.WriteLine(s1)
        c.WriteLine(s2)
        c.Close()
        c.Dispose()
    End Sub

    ''' <summary>
    ''' Any exception other than a missing file, including non-digit text, a bad checksum date or an
    ''' impossible day or month, is reported as FileCorrupt. A missing line reads as Nothing, fails
    ''' the length test in DecodeDate and ends up there too.
    ''' </summary>
    Public Function CheckLicenceState(Filename As String) As LicenceStateEnum
        Dim s As String
        Dim c As IO.StreamReader

        Try
            licensefilename = Filename
            c = New IO.StreamReader(licensefilename)
            s = c.ReadLine()
            licenseValidUntil = DecodeDate(s)
            s = c.ReadLine()
            licenseLastChecked = DecodeDate(s)
            c.Close()
            c.Dispose()
        Catch FnfEx As IO.FileNotFoundException
            Return LicenceStateEnum.LICENCE_FileNotFound
        Catch Ex As Exception
            Return LicenceStateEnum.LICENCE_FileCorrupt
        End Try

        ' DecodeDate returns Nothing, the minimum Date, for any line it rejects, which is how a
        ' failed decode is detected here.
        If licenseValidUntil = Nothing Or licenseLastChecked = Nothing Then
            Return LicenceStateEnum.LICENCE_FileCorrupt
        End If

        ' This fires only when the last check lies more than two days after now. For example, last
        ' checked on the 10th and now the 7th gives -3, which is a TimeError.
        If DateDiff(DateInterval.Day, licenseLastChecked, Date.Now) < -2 Then
            Return LicenceStateEnum.LICENCE_TimeError
        End If

        ' A result below 0 means expired, 0 to 90 means near expiry and anything above 90 is OK.
        ' For example, an expiry 60 days ahead gives NearExpiry.
        Dim d As Long = DateDiff(DateInterval.Day, Date.Now, licenseValidUntil)

        If d < 0 Then
            Return LicenceStateEnum.LICENCE_Expired
        End If

        If d >= 0 AndAlso d <= LicenceNearExpiryDays Then
            Return LicenceStateEnum.LICENCE_NearExpiry
        End If

        If d > LicenceNearExpiryDays Then
            Return LicenceStateEnum.LICENCE_Ok
        End If

        Return LicenceStateEnum.LICENCE_FileCorrupt
    End Function

    Public Function EncodeDate(ByVal Indate As Date) As String
        Dim EncodedString As String = ""
        ' Rnd lies in [0, 1), so MaxDay falls between 100 and 600 and EncAddition between 30000
        ' and 80000. That keeps the fixed-width fields below from overflowing: 31 × 600 + 80000 =
        ' 98600 fits in five digits.
        Dim MaxDay As Int32 = CInt(Math.Ceiling(Rnd() * 500)) + 100
        Dim EncAddition As Int32 = CInt(Math.Ceiling(Rnd() * 50000)) + 30000

        '3 chars Multiplier
        EncodedString = EncodedString & Format(MaxDay, "000")
        '5 chars Addition
        EncodedString = EncodedString & Format(EncAddition, "00000")

        '5 chars day
        EncodedString = EncodedString & Format((Indate.Day * MaxDay) + EncAddition, "00000")
        '5 chars month
        EncodedString = EncodedString & Format((Indate.Month * MaxDay) + EncAddition, "00000")
        '7 chars year
        EncodedString = EncodedString & Format((Indate.Year * MaxDay) + EncAddition, "0000000")

        ' The checksum covers only the first 25 characters. Because it is taken Mod 10000, it
        ' always fits the four-digit field, giving 29 characters in total.
        Dim Checksum As Long = CreateCheckSum(EncodedString)

        EncodedString = EncodedString & Format(Checksum, "0000")
        '4 chars checksum
        Return EncodedString

    End Function

    ''' <summary>
    ''' Reverses EncodeDate. With MaxDay 200 and addition 40000, a day field of 43000 gives (43000 −
    ''' 40000) / 200 = 15.
    ''' </summary>
    Public Function DecodeDate(ByVal EncodedString As String) As Date
        Dim Day As Long
        Dim Month As Long
        Dim Year As Long

        If Len(EncodedString) <> 29 Then
            Return Nothing
        End If

        ' The first 25 characters are exactly what EncodeDate checksummed, so the checksum
        ' recomputed here can be compared with the stored one.
        Dim ToCheckString As String = Mid(EncodedString, 1, 25)

        Dim MaxDay As Long = CLng(Mid(ToCheckString, 1, 3))
        Dim EncAddition As Long = CLng(Mid(ToCheckString, 4, 5))
        Dim DayString As Long = CLng(Mid(ToCheckString, 9, 5))
        Dim MonthString As Long = CLng(Mid(ToCheckString, 14, 5))
        Dim YearString As Long = CLng(Mid(ToCheckString, 19, 7))

        Dim Checksum As Long = CLng(Mid(EncodedString, 26, 4))

        Dim MyCheckSum As Long = CreateCheckSum(ToCheckString)

        If Checksum <> MyCheckSum Then
            Return Nothing
        End If

        Day = ((DayString - EncAddition) / MaxDay)
        Month = ((MonthString - EncAddition) / MaxDay)
        Year = ((YearString - EncAddition) / MaxDay)

        Dim Thedate As New Date(Year, Month, Day)
        Return Thedate

    End Function

    ''' <summary>
    ''' Walks the digits one position at a time. Odd positions multiply the running value by the
    ''' digit plus 1, and even positions append the digit. For "123": 0 × 2 = 0, then 0 × 10 + 2 =
    ''' 2, then 2 × 4 = 8, giving 8.
    ''' </summary>
    Public Function CreateCheckSum(ByVal Txt As String) As Long
        Dim i As Integer
        Dim c As Long
        Dim low As Long
        Dim high As Long
        Dim cs As Integer

        c = 0
        For i = 1 To Len(Txt)
            ' Implicit conversion of the single character to an Integer throws on any non-digit.
            cs = Mid(Txt, i, 1)
            If i Mod 2 = 0 Then
                c = (c * 10) + cs
            Else
                c = (c * (cs + 1))
            End If

            ' Folding large values into their low four digits plus the rest keeps the running
            ' value bounded.
            If c > 10000000 Then
                low = c Mod 10000
                high = (c \ 10000)
                c = low + high
            End If
        Next
        low = c Mod 10000
        high = (c \ 10000)
        ' The final fold and Mod keep the result between 0 and 9999.
        c = (low + high) Mod 10000
        Return c
    End Function


End Class
