Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text
Imports System.Buffer


''' <summary>
''' Reads and writes XML files and whole files, optionally encrypted with Rijndael using a key and
''' IV derived from a password by SHA-512. Encrypted data carries a 4-byte length prefix and zero
''' padding up to a multiple of 32 bytes, so decryption can restore the exact original size.
''' </summary>
Public Class clsCryptoStuff

    Private xmlStartS As String = "<?xml"
    Private xmlStartB As Byte() = {&H3C, &H3F, &H78, &H6D, &H6C}
    Private xmlHeaderB As Byte() = {&HEF, &HBB, &HBF}
    Private general32Key As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0,
                                      &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0,
                                      &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0,
                                      &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    Private strFileToEncrypt As String
    Private strFileToDecrypt As String
    Private strOutputEncrypt As String
    Private strOutputDecrypt As String
    Private fsInput As FileStream
    Private fsOutput As FileStream
    ''' <summary>
    ''' msOutput is the one field the byte methods share: each encrypt or decrypt call assigns a new
    ''' stream to it, so two calls on the same instance must not run at the same time.
    ''' </summary>
    Private msInput As MemoryStream
    Private msOutput As MemoryStream


    Function readKeyFromFile(ByVal fileName As String) As String
        Try
            Dim sRead As StreamReader
            Dim sRet As String = ""

            ' Reads the whole file as text with the reader's default encoding detection. Any
            ' failure, such as a missing file, is logged and gives an empty string instead of an
            ' exception.
            sRead = New StreamReader(fileName)
            sRet = sRead.ReadToEnd
            sRead.Close()
            sRead.Dispose()
            Return sRet
        Catch ex As Exception
            MyLog.NewError("Function: readKeyFromFile" _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return ""
        End Try

    End Function
    Function modifyKey(ByRef key As String, ByVal index As Integer) As Boolean
        Try
            Dim keyModified As String = ""
            Dim tempAsc As Integer

            ' Adds index to each character code and wraps it back into 0–255 by subtracting 256.
            ' For example 'z' (122) plus 200 gives 322, which wraps to 66, 'B'. A negative sum is
            ' not wrapped, so Chr throws; the method then returns False and key keeps its old
            ' value.
            For i As Integer = 1 To CInt(Len(key))
                tempAsc = Asc(Mid(key, i, 1)) + index
                Do Until tempAsc <= 255
                    tempAsc = tempAsc - 256
                Loop
                keyModified = keyModified & Chr(tempAsc)
            Next

            key = keyModified

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: modifyKey" _
                         & vbNewLine & "Parameter key = " & key _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function modifyKey(ByRef key As Byte(), ByVal index As Integer) As Boolean
        Try
            Dim keyModified As String = ""
            Dim tempAsc As Integer

            ' Changes the array in place with the same wrap rule as the string version, so 250
            ' plus 10 gives 4. If a negative sum makes CByte throw, the bytes before that one stay
            ' changed and the method returns False.
            For i As Integer = 0 To key.GetUpperBound(0)
                tempAsc = key(i) + index
                Do Until tempAsc <= 255
                    tempAsc = tempAsc - 256
                Loop
                key(i) = CByte(tempAsc)
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: modifyKey" _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function saveXMLfile_start(ByRef memStream As MemoryStream, ByVal memWriter As XmlTextWriter) As Boolean
        ' Writes the XML declaration with standalone set and turns on indentation of 4. memStream
        ' is not used here; the caller then writes its elements through memWriter and finishes
        ' with saveXMLfile_end.
        memWriter.WriteStartDocument(True)
        memWriter.Formatting = Formatting.Indented
        memWriter.Indentation = 4


        Return True
    End Function

    Function saveXMLfile_end(ByRef memStream As MemoryStream, ByVal memWriter As XmlTextWriter, ByVal fileName As String) As Boolean
        ' The writer must be flushed first, or buffered XML would be missing from ToArray. The
        ' writer therefore has to write into memStream, because only the stream's contents reach
        ' the file.
        memWriter.Flush()
        Dim byteInput As Byte() = memStream.ToArray

        memStream.Read(byteInput, 0, Convert.ToInt32(memStream.Length))

        ' When encryptData is set, the bytes get the length prefix, the padding and the
        ' general32Key encryption before writing; otherwise the plain XML is written. readXMLfile
        ' accepts both forms.
        If encryptData Then
            ''encrypt data
            sp_encryptBytes(byteInput)
        End If

        ''write to file
        System.IO.File.WriteAllBytes(fileName, byteInput)

        memStream.Flush()
        memStream.Close()
        ' memStream is passed ByRef, so this also clears the caller's variable.
        memStream = Nothing
        memWriter.Close()
        memWriter = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Same as the overload above, but encrypts with the caller's key. The file must be read back
    ''' with readXMLfile(filename, key) using the same key.
    ''' </summary>
    Function saveXMLfile_end(ByRef memStream As MemoryStream, ByVal memWriter As XmlTextWriter, ByVal fileName As String, ByVal key As Byte()) As Boolean
        memWriter.Flush()
        Dim byteInput As Byte() = memStream.ToArray

        memStream.Read(byteInput, 0, Convert.ToInt32(memStream.Length))

        If encryptData Then
            ''encrypt data
            sp_encryptBytes(byteInput, key)
        End If

        ''write to file
        System.IO.File.WriteAllBytes(fileName, byteInput)

        memStream.Flush()
        memStream.Close()
        memStream = Nothing
        memWriter.Close()
        memWriter = Nothing

        Return True
    End Function


    Function readXMLfile(ByVal filename As String) As XmlDocument
        Dim xdoc As XmlDocument
        Dim readSuccess As Boolean

        xdoc = New XmlDocument()
        ' Clearing the resolver stops Load from fetching external DTDs or entities that the XML
        ' refers to.
        xdoc.XmlResolver = Nothing
        readSuccess = False

        ''try to open as byte(); fallback is the string.
        ''easier for testing if file ist crypted or not
        Dim fileHasRead As Boolean = False
        Try
            ' Returns Nothing for a missing file, which skips the direct-read fallback below. An
            ' empty file gives an empty array, so hasBytesHeader throws and the fallback runs.
            Dim byteInput As Byte() = readFileAsByteArray(filename)


            If IsNothing(byteInput) Then
                Return Nothing
            End If

            If hasBytesHeader(byteInput) Then
                'strip first 3 bytes of xml file
                Array.Copy(byteInput, 3, byteInput, 0, byteInput.Length - 3)
                ReDim Preserve byteInput(byteInput.Length - 4)
            End If

            ' Any file whose first bytes are not the xmlStartB bytes is taken as encrypted. Plain
            ' non-XML data would therefore also be sent to decryption, and that failure lands in
            ' the fallback.
            If areBytesCrypted(byteInput) Then
                sp_decryptBytes(byteInput)
            End If

            Dim myMemStream As New IO.MemoryStream(byteInput)
            myMemStream.Position = 0

            xdoc.Load(myMemStream)

            myMemStream.Close()
            myMemStream.Dispose()

            fileHasRead = True
        Catch ex As Exception
            ''error
            fileHasRead = False

        End Try

        ' Reached after any exception in the byte path, such as a short file, a failed decryption
        ' or invalid XML. Both attempts are logged through NewError, even the successful direct
        ' read.
        If Not fileHasRead Then
            MyLog.NewError("Could not read xml file: " & filename & ". Trying to read directly.")

            '' try direct access if access via byte() fails
            '' its either crypted or not, so we hopfully should be able to read it.
            Try
                xdoc.Load(filename)
                MyLog.NewError("XML direct read successful.")

            Catch ex As Exception
                MyLog.NewError("XML read process failed. Unable to read")
                Return Nothing
            End Try
        End If


        Return xdoc

    End Function
    ''' <summary>
    ''' Same pipeline as readXMLfile(filename), but decrypts with the given key instead of
    ''' general32Key.
    ''' </summary>
    Function readXMLfile(ByVal filename As String, ByVal key As Byte()) As XmlDocument
        Dim xdoc As XmlDocument
        Dim readSuccess As Boolean

        xdoc = New XmlDocument()
        xdoc.XmlResolver = Nothing
        readSuccess = False

        ''try to open as byte(); fallback is the string.
        ''easier for testing if file ist crypted or not
        Dim fileHasRead As Boolean = False
        Try
            Dim byteInput As Byte() = readFileAsByteArray(filename)


            If IsNothing(byteInput) Then
                Return Nothing
            End If

            If hasBytesHeader(byteInput) Then
                'strip first 3 bytes of xml file
                Array.Copy(byteInput, 3, byteInput, 0, byteInput.Length - 3)
                ReDim Preserve byteInput(byteInput.Length - 4)
            End If

            If areBytesCrypted(byteInput) Then
                sp_decryptBytes(byteInput, key)
            End If

            Dim myMemStream As New IO.MemoryStream(byteInput)
            myMemStream.Position = 0

            xdoc.Load(myMemStream)

            myMemStream.Close()
            myMemStream.Dispose()

            fileHasRead = True
        Catch ex As Exception
            ''error
            fileHasRead = False

        End Try

        If Not fileHasRead Then
            MyLog.NewError("Could not read xml file: " & filename & ". Trying to read directly.")

            '' try direct access if access via byte() fails
            '' its either crypted or not, so we hopfully should be able to read it.
            Try
                xdoc.Load(filename)
                MyLog.NewError("XML direct read successful.")

            Catch ex As Exception
                MyLog.NewError("XML read process failed. Unable to read")
                Return Nothing
            End Try
        End If


        Return xdoc

    End Function

    Function hasBytesHeader(ByVal inBytes As Byte()) As Boolean
        ' Compares only the first three bytes. An array shorter than xmlHeaderB throws
        ' IndexOutOfRangeException, which the callers catch.
        For i As Integer = 0 To xmlHeaderB.GetUpperBound(0)
            If inBytes(i) <> xmlHeaderB(i) Then
                Return False
            End If
        Next

        Return True
    End Function
    Function areBytesCrypted(ByVal inbytes As Byte(), Optional ByVal offset As Integer = 0) As Boolean
        ' Returns True on the first byte that differs from xmlStartB, starting at offset. The
        ' array needs at least offset+5 bytes, or indexing throws.
        For i As Integer = 0 To xmlStartB.GetUpperBound(0)
            If inbytes(offset + i) <> xmlStartB(i) Then
                Return True
            End If
        Next

        Return False
    End Function
    Function readFileAsByteArray(ByVal filename As String) As Byte()
        Dim inbyte As Byte() = Nothing

        If System.IO.File.Exists(filename) Then
            Dim fstream As IO.FileStream
            fstream = System.IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read)

            Try
                ' The file length is cut to Integer, so the whole file has to fit in one array. A
                ' zero-length file gives an empty array, not Nothing.
                inbyte = New Byte(CInt(fstream.Length) - 1) {}
                If fstream.Length > 0 Then
                    fstream.Read(inbyte, 0, CInt(fstream.Length))
                End If
            Finally
                fstream.Close()
                fstream = Nothing
            End Try
        End If

        Return inbyte
    End Function

    Private Sub sp_encryptBytes(ByRef data As Byte())
        Dim length As Integer = data.Length
        ' Prefixes the 4-byte length from BitConverter in machine byte order. For example, 100
        ' bytes become 104, are padded with 24 zeros to 128, and are then encrypted with
        ' general32Key.
        Dim lengthBytes As Byte() = BitConverter.GetBytes(length)

        ' Concat builds a new array, and because data is ByRef the caller's variable now points to
        ' it.
        data = lengthBytes.Concat(data).ToArray

        getArrayMultipleof(data, 32)

        encryptBytes(data, general32Key)
    End Sub
    ''' <summary>
    ''' Same framing as the overload above, but encrypts with the caller's key.
    ''' sp_decryptBytes(data, key) with the same key reverses it.
    ''' </summary>
    Private Sub sp_encryptBytes(ByRef data As Byte(), ByVal key As Byte())
        Dim length As Integer = data.Length
        Dim lengthBytes As Byte() = BitConverter.GetBytes(length)

        data = lengthBytes.Concat(data).ToArray

        getArrayMultipleof(data, 32)

        encryptBytes(data, key)
    End Sub
    Private Sub sp_decryptBytes(ByRef data As Byte())
        decryptBytes(data, general32Key)
        ' The first 4 bytes of the plaintext hold the original length written by sp_encryptBytes.
        ' The shift drops them, and the ReDim cuts off the zero padding. For example, 128
        ' decrypted bytes with length 100 give back the 100 original bytes.
        Dim length As Integer = BitConverter.ToInt32(data, 0)

        ''shift array 4 bytes to left
        Array.Copy(data, 4, data, 0, data.Length - 4)

        ''set new redim
        ReDim Preserve data(length - 1)
    End Sub
    ''' <summary>
    ''' Reverses sp_encryptBytes(data, key) and needs the same key to recover the length prefix
    ''' correctly.
    ''' </summary>
    Private Sub sp_decryptBytes(ByRef data As Byte(), ByVal key As Byte())
        decryptBytes(data, key)
        Dim length As Integer = BitConverter.ToInt32(data, 0)

        ''shift array 4 bytes to left
        Array.Copy(data, 4, data, 0, data.Length - 4)

        ''set new redim
        ReDim Preserve data(length - 1)
    End Sub

    ''get filesize in bytes
    Function getFileSize(ByVal fileName As String) As Long
        ' A missing file makes FileInfo.Length throw, so callers get -1. In encryptFile and
        ' decryptFile that -1 reaches ReadBytes, which throws and makes them return False.
        Try
            Dim fso_file As FileInfo = My.Computer.FileSystem.GetFileInfo(fileName)
            Return fso_file.Length

        Catch ex As Exception
            MyLog.NewError("Function: getFileSize" _
                         & vbNewLine & "Parameter fileName = " & fileName _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return -1
        End Try
    End Function

    Private Function CreateKey(ByVal bytPassword As Byte()) As Byte()
        Dim SHA512 As New SHA512Managed
        ' Both CreateKey and CreateIV hash the same password. The key is bytes 0–31 of the 64-byte
        ' SHA-512 hash and the IV is bytes 32–47, so one password always gives the same key and IV
        ' pair.
        Dim bytHash As Byte() = SHA512.ComputeHash(bytPassword)
        Dim bytKey(31) As Byte

        ' A 32-byte key makes Rijndael use 256-bit keys, while the block size stays at its default
        ' of 128 bits.
        Array.Copy(bytHash, 0, bytKey, 0, 32)
        Return bytKey
    End Function
    Private Function CreateIV(ByVal bytPassword As Byte()) As Byte()
        Dim SHA512 As New SHA512Managed
        Dim bytHash As Byte() = SHA512.ComputeHash(bytPassword)
        Dim bytKey(15) As Byte
        Array.Copy(bytHash, 32, bytKey, 0, 16)
        Return bytKey
    End Function


    Function encryptBytes(ByRef inBytes As Byte(), ByRef outBytes As Byte(), ByVal key As Byte()) As Boolean
        Try
            Dim bytKey As Byte() = CreateKey(key)
            Dim bytIV As Byte() = CreateIV(key)

            msOutput = New MemoryStream
            Dim csWriter As CryptoStream

            Dim rijAlg As New RijndaelManaged
            ' With no padding, the input length must be a whole number of 16-byte blocks. Callers
            ' ensure this by padding to a multiple of 32 first.
            rijAlg.Padding = PaddingMode.None
            Dim encryptor As ICryptoTransform = rijAlg.CreateEncryptor(bytKey, bytIV)
            csWriter = New CryptoStream(msOutput, encryptor, CryptoStreamMode.Write)

            ' Leaves inBytes as it is and puts the ciphertext in outBytes. On any exception it
            ' logs, returns False, and leaves outBytes unchanged.
            csWriter.Write(inBytes, 0, inBytes.Length)
            outBytes = msOutput.ToArray
            msOutput.Close()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptBytes" _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function encryptBytes(ByRef bytes As Byte(), ByVal key As Byte()) As Boolean
        Try
            Dim bytKey As Byte() = CreateKey(key)
            Dim bytIV As Byte() = CreateIV(key)

            msOutput = New MemoryStream
            Dim csWriter As CryptoStream

            Dim rijAlg As New RijndaelManaged
            rijAlg.Padding = PaddingMode.None
            Dim encryptor As ICryptoTransform = rijAlg.CreateEncryptor(bytKey, bytIV)
            csWriter = New CryptoStream(msOutput, encryptor, CryptoStreamMode.Write)

            ' Replaces bytes with the ciphertext, which has the same length because padding is
            ' off. On error it logs, returns False, and leaves bytes as they were.
            csWriter.Write(bytes, 0, bytes.Length)
            bytes = msOutput.ToArray
            csWriter.Dispose()
            encryptor.Dispose()
            rijAlg.Clear()
            msOutput.Close()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptBytes" _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function encryptFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal key As Byte()) As Boolean
        Try
            ' Reads the whole source into memory. A size above Integer range makes CInt throw,
            ' which is logged and gives False.
            Dim byteLength As Integer = CInt(getFileSize(sourceFileName))
            Dim bytData As Byte() = Nothing
            ''read bytes
            Dim reader As New BinaryReader(IO.File.Open(sourceFileName, FileMode.Open))
            bytData = reader.ReadBytes(byteLength)
            reader.Close()
            reader.Dispose()


            ''crypt bytes, the length first, as sp_encryptBytes does,
            ''so that decryptFile can drop the padding
            bytData = BitConverter.GetBytes(bytData.Length).Concat(bytData).ToArray
            ' After the 4-byte length prefix, the data is padded to 32 bytes so the no-padding
            ' cipher accepts it. The layout matches sp_encryptBytes, so decryptFile can undo it.
            getArrayMultipleof(bytData, 32)
            If Not encryptBytes(bytData, key) Then Return False

            ''write bytes
            Dim writer As New BinaryWriter(IO.File.Open(destinationFileName, FileMode.Create))
            writer.Write(bytData)
            writer.Close()
            writer.Dispose()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptFile" _
                         & vbNewLine & "Parameter: sourceFilename: " & sourceFileName _
                         & vbNewLine & "Parameter: destinationFilename: " & destinationFileName _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function encryptFile(ByVal fileName As String, ByVal key As Byte()) As Boolean
        Try
            Dim byteLength As Integer = CInt(getFileSize(fileName))
            Dim bytData As Byte() = Nothing

            ''read bytes
            Dim reader As New BinaryReader(IO.File.Open(fileName, FileMode.Open))
            bytData = reader.ReadBytes(byteLength)
            reader.Close()
            reader.Dispose()


            ''crypt bytes, the length first, so that decryptFile can drop the padding
            sp_encryptBytes(bytData, key)


            ' Overwrites the source file with its encrypted form. The read above has already
            ' closed the reader, so the file is no longer locked.
            Dim writer As New BinaryWriter(IO.File.Open(fileName, FileMode.Create))
            writer.Write(bytData)
            writer.Close()
            writer.Dispose()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptFile" _
                         & vbNewLine & "Parameter: filename: " & fileName _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Function decryptFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal key As Byte()) As Boolean
        Try
            Dim byteLength As Integer = CInt(getFileSize(sourceFileName))
            Dim bytData As Byte() = Nothing

            ''read bytes
            Dim reader As New BinaryReader(IO.File.Open(sourceFileName, FileMode.Open))
            bytData = reader.ReadBytes(byteLength)
            reader.Close()
            reader.Dispose()


            ''crypt bytes; sp_decryptBytes reads the length and drops the padding
            getArrayMultipleof(bytData, 32)
            sp_decryptBytes(bytData, key)


            Dim writer As New BinaryWriter(IO.File.Open(destinationFileName, FileMode.Create))
            writer.Write(bytData)
            writer.Close()
            writer.Dispose()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptFile" _
                         & vbNewLine & "Parameter: sourceFilename: " & sourceFileName _
                         & vbNewLine & "Parameter: destinationFilename: " & destinationFileName _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function decryptFile(ByVal fileName As String, ByVal key As Byte()) As Boolean
        Try
            Dim byteLength As Integer = CInt(getFileSize(fileName))
            Dim bytData As Byte() = Nothing

            ''read bytes
            Dim reader As New BinaryReader(IO.File.Open(fileName, FileMode.Open))
            bytData = reader.ReadBytes(byteLength)
            reader.Close()
            reader.Dispose()


            ''crypt bytes; sp_decryptBytes reads the length and drops the padding
            getArrayMultipleof(bytData, 32)
            sp_decryptBytes(bytData, key)


            ' Overwrites the encrypted file with the recovered plaintext, which has the length
            ' read from its prefix.
            Dim writer As New BinaryWriter(IO.File.Open(fileName, FileMode.Create))
            writer.Write(bytData)
            writer.Close()
            writer.Dispose()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: decryptFile" _
                         & vbNewLine & "Parameter: filename: " & fileName _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''resize array, so length of array is a multiple of "multipleOf"
    Private Sub getArrayMultipleof(ByRef dataArray As Byte(), ByVal multipleOf As Integer)
        ' Mod binds tighter than minus, so this is (m - len Mod m) Mod m. For length 104 and m 32
        ' it gives 24; for length 64 it gives 0, and the array is left alone.
        Dim mod1 As Integer = (CInt(multipleOf) - dataArray.Length Mod CInt(multipleOf)) Mod CInt(multipleOf)
        Dim temp As Byte() = Nothing

        ''resize
        If mod1 > 0 Then
            ReDim temp(CInt(mod1) - 1)
            ' Array.Resize fills the new tail with zero bytes, and that zero padding is what
            ' sp_decryptBytes later cuts off.
            Array.Resize(dataArray, dataArray.Length + mod1)
            '' append bytes
            Array.Copy(temp, 0, dataArray, dataArray.Length - mod1, mod1)
        End If
    End Sub

    Function decryptBytes(ByRef inBytes As Byte(), ByRef outBytes As Byte(), ByVal key As Byte()) As Boolean
        Try
            Dim bytKey As Byte() = CreateKey(key)
            Dim bytIV As Byte() = CreateIV(key)

            msOutput = New MemoryStream
            Dim csWriter As CryptoStream

            Dim rijAlg As New RijndaelManaged
            rijAlg.Padding = PaddingMode.None
            Dim decryptor As ICryptoTransform = rijAlg.CreateDecryptor(bytKey, bytIV)
            csWriter = New CryptoStream(msOutput, decryptor, CryptoStreamMode.Write)

            ' Leaves inBytes as it is and puts the plaintext in outBytes. The input must be a
            ' whole number of blocks, because padding is off.
            csWriter.Write(inBytes, 0, inBytes.Length)
            outBytes = msOutput.ToArray
            msOutput.Close()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptBytes" _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    Function decryptBytes(ByRef bytes As Byte(), ByVal key As Byte()) As Boolean
        Try
            Dim bytKey As Byte() = CreateKey(key)
            Dim bytIV As Byte() = CreateIV(key)

            msOutput = New MemoryStream
            Dim csWriter As CryptoStream

            Dim rijAlg As New RijndaelManaged
            rijAlg.Padding = PaddingMode.None
            Dim decryptor As ICryptoTransform = rijAlg.CreateDecryptor(bytKey, bytIV)
            csWriter = New CryptoStream(msOutput, decryptor, CryptoStreamMode.Write)

            ' Replaces bytes with the plaintext. sp_decryptBytes ignores the Boolean result, so if
            ' this fails the bytes stay as ciphertext and the length prefix is read from them.
            csWriter.Write(bytes, 0, bytes.Length)
            bytes = msOutput.ToArray
            msOutput.Close()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: encryptBytes" _
                         & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

End Class
