''' <summary>
''' Folds integers and strings into a running 32-bit checksum kept in the Int64 _tempChecksum. The
''' constructor and reset start that value at 1, and every step reduces it modulo maxValue.
''' addObjects and addObject send each argument to addInteger, addString or addDate according to its
''' runtime type, so the result depends on the order of additions as well as on the data. The
''' checksum property maps the running value into 0..2^32-1, and setting it reseeds the value. Each
''' add method logs any exception through MyLog.NewError and returns False instead of throwing.
''' </summary>
Public Class cls_Checksum
    ' Some stuff for calculating the checksum
    Private maxValue As Long = 2 ^ 32			' = 0x1 0000 0000 = 4,294,967,296
    Private multiplier As Long = 2 ^ 23			' = 0x80 0000 = 8,388,608
    Private multiadder As Long = 17458
    Private intCount As Integer = 0				' Count of Integers added

    Private _checksum As UInt32
    Private _tempChecksum As Long				' Use Int64!!
    Public Property checksum As UInt32
        Get
            Dim res As Long
            ' The result is determined by modulus it with maxValue (=0x1 0000 0000)
            res = ((_tempChecksum Mod maxValue) + maxValue) Mod maxValue
            Return res
        End Get
        Set(value As UInt32)
            _checksum = value
            ' The seed replaces the running value directly, so later additions continue from it
            ' rather than from 1.
            _tempChecksum = value
        End Set
    End Property
    Public ReadOnly Property checksumHex As String
        Get
            Dim h As String
            ' X8 gives eight upper-case hex digits with leading zeros, so 255 becomes 000000FF.
            h = checksum.ToString("X8")
            Return h
        End Get
    End Property
    Public Sub New()
        initiateCheckSum()
    End Sub
    Public Sub initiateCheckSum()
        _tempChecksum = 1
    End Sub
    Public Sub reset()
        initiateCheckSum()
    End Sub
    Public Function addObjects(newObject As Object, Optional newObject2 As Object = Nothing, Optional newObject3 As Object = Nothing, Optional newObject4 As Object = Nothing, Optional newObject5 As Object = Nothing, Optional newObject6 As Object = Nothing) As Boolean
    Try
        addObject(newObject)
        ' Optional arguments left as Nothing are skipped, while newObject is always passed on;
        ' addObject ignores Nothing because it matches no TypeOf case.
        If Not IsNothing(newObject2) Then addObject(newObject2)
        If Not IsNothing(newObject3) Then addObject(newObject3)
        If Not IsNothing(newObject4) Then addObject(newObject4)
        If Not IsNothing(newObject5) Then addObject(newObject5)
        If Not IsNothing(newObject6) Then addObject(newObject6)
        Return True
    Catch ex As Exception
        MyLog.NewError("Function: cls_Checksum.addObjects" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        Return False
    End Try
    End Function

    Public Function addObject(newObject As Object) As Boolean
        Try
            ' Values of any other type, including Double, Long and Nothing, fall through the
            ' Select and leave the checksum unchanged.
            Select Case True
                ' we do not handle numbers, because they have the type: Double
                Case TypeOf (newObject) Is Integer
                    addInteger(newObject)
                Case TypeOf (newObject) Is String
                    addString(newObject)
                Case TypeOf (newObject) Is Date
                    addDate(newObject)
            End Select
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: cls_Checksum.addObject" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function addString(newString As String) As Boolean
    Try
        Dim icount As Integer
        Dim adr As Integer
        For icount = 1 To newString.Length
            adr = Asc(newString(icount - 1))
            ' Each character code is weighted by multiplier plus multiadder times its 1-based
            ' position, so the same letters in another order give another sum. "A" (65) at
            ' position 1 adds 65 * 8,406,066 = 546,394,290, which takes a fresh 1 to 546,394,291.
            _tempChecksum += adr * (multiplier + (multiadder * icount))
            _tempChecksum = _tempChecksum Mod maxValue
        Next

        Return True
    Catch ex As Exception
        MyLog.NewError("Function: cls_Checksum.addString" & vbCrLf & "Parameter newString = " & newString & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        Return False
    End Try

    End Function

    Public Function addInteger(newInteger As Integer) As Boolean
    Try
        ' reset does not clear intCount, so the n-th integer added since construction is scaled by
        ' n. A zero argument makes the running value 0, and an overflow in the product throws,
        ' which is logged and returns False with intCount already raised.
        intCount += 1
        _tempChecksum = _tempChecksum * (newInteger * intCount)
        _tempChecksum = _tempChecksum Mod maxValue
        Return True
    Catch ex As Exception
        MyLog.NewError("Function: cls_Checksum.addInteger" & vbCrLf & "Parameter newInteger = " & newInteger & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        Return False
    End Try
    End Function

    Public Function addDate(newDate As Date) As Boolean
    Try
        Dim looseDays As Long
        Dim yearDays As Long
        Dim monthDays As Long

        looseDays = DateDiff(DateInterval.Hour, New Date(2000, 1, 1), newDate)
        yearDays = DateDiff(DateInterval.Hour, New Date(newDate.Year, 1, 1), newDate)
        monthDays = DateDiff(DateInterval.Hour, New Date(newDate.Year, newDate.Month, 1), newDate)

        Return True
    Catch ex As Exception
        MyLog.NewError("Function: cls_Checksum.addDate" & vbCrLf & "Parameter newDate = " & newDate & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        Return False
    End Try
    End Function

End Class
