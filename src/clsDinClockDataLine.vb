''' <summary>
''' Holds one agent's time-clock record for a single day: the date, the shift, a list of clock times
''' and eight totals, with every time kept as an integer count of minutes. A record is filled in one
''' of three ways: from a space-separated text line, from an array of text fields, or from an XML
''' node's attributes. Text and array parsing set hasError instead of throwing. saveAsXMLnode writes
''' the same attribute names that loadfromXMLnode reads, so a record survives a round trip. The list
''' of times is formatted for display in two ways and can be replaced by parsing "h:mm" tokens, and
''' the comparison methods match records either by agent and date or by every field.
''' </summary>
Public Class clsDinClockDataLine
   Public Property hasError As Boolean
   Public Property agentAbbr As String
   Public Property entryDate As Date
   Public Property shift As String
   Public Property times As List(Of Integer)
   Public Property aPrester As Integer
   Public Property just As Integer
   Public Property cet_total As Integer
   Public Property cet_hebdo As Integer
   Public Property pw As Integer
   Public Property cet_plus As Integer
   Public Property cet_minus As Integer
   Public Property just_shift As Integer

   ''' <summary>
   ''' Even indexes are labelled "I:" and odd ones "O:", so the list is read as in/out pairs; {480,
   ''' 1020} gives "I:08:00 O:17:00 " with a trailing space.
   ''' </summary>
   Public ReadOnly Property getTimeString() As String
      Get
         Dim tResult As String = ""
         For i = 0 To times.Count - 1
            tResult = tResult & IIf(i Mod 2 = 0, "I:", "O:") & getTimeFromMinutes(times(i)) & " "
         Next
         Return tResult
      End Get
   End Property

   Public ReadOnly Property getTimesModString() As String
      Get
         Return getModString()
      End Get
   End Property

   ''' <summary>
   ''' Every other constructor chains here first, so times is never Nothing before parsing adds to
   ''' it.
   ''' </summary>
   Sub New()
      times = New List(Of Integer)
   End Sub

   ''' <summary>
   ''' hasError is the inverse of the parser's success flag, so callers must check it; no exception
   ''' escapes.
   ''' </summary>
   Sub New(inLine As String)
      Me.New()
      hasError = Not readDataFromLine(inLine)
   End Sub

   Sub New(inData As String())
      Me.New()
      hasError = Not readDataFromTextArray(inData)
   End Sub

   ''' <summary>
   ''' A failed load is logged and flagged, but any attributes read before the failure keep their
   ''' values.
   ''' </summary>
   Sub New(node As Xml.XmlNode)
      Me.New()
      If Not loadfromXMLnode(node) Then
         MyLog.NewError("Error reading from xml node.")
         hasError = True
      End If
   End Sub

   Sub New(anotherclass As clsDinClockDataLine)
      Me.New()
      Me.hasError = anotherclass.hasError
      Me.agentAbbr = anotherclass.agentAbbr
      Me.entryDate = anotherclass.entryDate
      Me.shift = anotherclass.shift
      ' The times list is copied rather than shared, so editing one record's times leaves the
      ' other unchanged.
      Me.times = New List(Of Integer)(anotherclass.times)
      Me.aPrester = anotherclass.aPrester
      Me.just = anotherclass.just
      Me.cet_total = anotherclass.cet_total
      Me.cet_hebdo = anotherclass.cet_hebdo
      Me.pw = anotherclass.pw
      Me.cet_plus = anotherclass.cet_plus
      Me.cet_minus = anotherclass.cet_minus
      Me.just_shift = anotherclass.just_shift
   End Sub

   ''' <summary>
   ''' Field 0 is ignored, 1 is the date and 2 the shift. Fields 3 to 10 are up to eight clock
   ''' slots, and blank slots are skipped rather than stored. Fields 11 to 18 hold the totals. An
   ''' array shorter than 19 throws, which is returned as False.
   ''' </summary>
   Private Function readDataFromTextArray(inData As String()) As Boolean
      Try
         entryDate = CDate(inData(1))
         shift = inData(2)
         For i = 3 To 10
            If Trim(inData(i)) <> "" Then times.Add(getMinutesFromTime(inData(i)))
         Next
         aPrester = getMinutesFromTime(inData(11))
         just = getMinutesFromTime(inData(12))
         cet_total = getMinutesFromTime(inData(13))
         cet_hebdo = getMinutesFromTime(inData(14))
         pw = getMinutesFromTime(inData(15))
         cet_plus = getMinutesFromTime(inData(16))
         cet_minus = getMinutesFromTime(inData(17))
         just_shift = getMinutesFromTime(inData(18))
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   Private Function readDataFromLine(inLine As String) As Boolean
      Try
         ' The last eight tokens are always the totals, and the variable number of times sits
         ' between the date and the totals. With 14 tokens, tLastDataIndex is 4, so tokens 2 to 5
         ' become times and tokens 6 to 13 become the totals. Fewer than 10 tokens fail.
         Dim tArray() As String = Split(inLine, " ")
         Dim tLastDataIndex = tArray.Count - 10
         If tLastDataIndex < 0 Then Return False

         If Not hasError Then
            entryDate = CDate(tArray(1))
            For i As Integer = 1 To tLastDataIndex
               times.Add(getMinutesFromTime(tArray(i + 1)))
            Next
            aPrester = getMinutesFromTime(tArray(tLastDataIndex + 2))
            just = getMinutesFromTime(tArray(tLastDataIndex + 3))
            cet_total = getMinutesFromTime(tArray(tLastDataIndex + 4))
            cet_hebdo = getMinutesFromTime(tArray(tLastDataIndex + 5))
            pw = getMinutesFromTime(tArray(tLastDataIndex + 6))
            cet_plus = getMinutesFromTime(tArray(tLastDataIndex + 7))
            cet_minus = getMinutesFromTime(tArray(tLastDataIndex + 8))
            just_shift = getMinutesFromTime(tArray(tLastDataIndex + 9))
         End If
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
      Try
         ' Attributes are matched by name, so their order does not matter. An unknown name is only
         ' logged, and the remaining attributes are still read.
         For i = 0 To node.Attributes.Count - 1
            Select Case node.Attributes(i).Name
               Case "entrydate"
                  ' The format matches the one saveAsXMLnode writes. The invariant culture keeps
                  ' parsing the same on any machine.
                  entryDate = Date.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
               Case "agentabbr"
                  agentAbbr = node.Attributes(i).InnerText
               Case "shift"
                  shift = node.Attributes(i).InnerText
               Case "times"
                  times = readTimes(node.Attributes(i).InnerText)
               Case "aprester"
                  aPrester = CInt(node.Attributes(i).InnerText)
               Case "just"
                  just = CInt(node.Attributes(i).InnerText)
               Case "cet_total"
                  cet_total = CInt(node.Attributes(i).InnerText)
               Case "cet_hebdo"
                  cet_hebdo = CInt(node.Attributes(i).InnerText)
               Case "pw"
                  pw = CInt(node.Attributes(i).InnerText)
               Case "cet_plus"
                  cet_plus = CInt(node.Attributes(i).InnerText)
               Case "cet_minus"
                  cet_minus = CInt(node.Attributes(i).InnerText)
               Case "just_shift"
                  just_shift = CInt(node.Attributes(i).InnerText)
               Case Else
                  MyLog.NewError("clsDinClockDataLine.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
            End Select
         Next
         Return True
      Catch ex As Exception
         MyLog.NewError("Function: clsDinClockDataLine.loadfromXMLnode" & vbNewLine &
                        ex.Message & vbNewLine & ex.StackTrace)
         Return False
      End Try
   End Function

   Public Function saveAsXMLnode(xmlWriter As System.Xml.XmlTextWriter) As Boolean
      Try
         xmlWriter.WriteStartElement("dinclockdataline")

         xmlWriter.WriteAttributeString("entrydate", entryDate.ToString("dd.MM.yyyy"))
         xmlWriter.WriteAttributeString("agentabbr", agentAbbr)
         xmlWriter.WriteAttributeString("shift", shift)
         ' Times are stored as raw minute integers, not "hh:mm", which is the form readTimes
         ' expects back.
         xmlWriter.WriteAttributeString("times", getTimesString)
         xmlWriter.WriteAttributeString("aprester", CStr(aPrester))
         xmlWriter.WriteAttributeString("just", CStr(just))
         xmlWriter.WriteAttributeString("cet_total", CStr(cet_total))
         xmlWriter.WriteAttributeString("cet_hebdo", CStr(cet_hebdo))
         xmlWriter.WriteAttributeString("pw", CStr(pw))
         xmlWriter.WriteAttributeString("cet_plus", CStr(cet_plus))
         xmlWriter.WriteAttributeString("cet_minus", CStr(cet_minus))
         xmlWriter.WriteAttributeString("just_shift", CStr(just_shift))

         xmlWriter.WriteEndElement()
         Return True
      Catch ex As Exception
         MyLog.NewError("Function: clsDinClockDataLine.savetoXMLnode" & vbNewLine &
                        ex.Message & vbNewLine & ex.StackTrace)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Parses "h:mm" text into minutes, for example "7:30" gives 450. Text with no colon makes Mid
   ''' get a negative length and throw, and a non-numeric part makes CInt throw. Both cases return
   ''' -1, which readTimesFromString treats as "skip this token".
   ''' </summary>
   Private Function getTimeMinutesFromTime(inTime As String) As Integer
      Try
         Dim pos As Integer = InStr(inTime, ":")
         Dim h As Integer = CInt(Mid(inTime, 1, pos - 1))
         Dim m As Integer = CInt(Mid(inTime, pos + 1))
         Return h * 60 + m
      Catch ex As Exception
         Return -1
      End Try
   End Function

   ''' <summary>
   ''' Integer division gives the hours and Mod gives the minutes, each padded to two digits: 485
   ''' gives "08:05".
   ''' </summary>
   Private Function getTimeFromMinutes(minutes As Integer) As String
      Dim H As String = (minutes \ 60).ToString("00")
      Dim D As String = ":"
      Dim M As String = (minutes Mod 60).ToString("00")
      Return H & D & M
   End Function

   ''' <summary>
   ''' Produces minute values separated by single spaces, such as "480 1020". An empty list gives
   ''' "", which readTimes turns back into an empty list.
   ''' </summary>
   Private Function getTimesString() As String
      Dim tTimes As String = ""
      If times.Count = 0 Then Return ""
      For i = 0 To times.Count - 1
         tTimes = tTimes & times(i) & " "
      Next
      Return Trim(tTimes)
   End Function

   Private Function readTimes(timesString As String) As List(Of Integer)
      Dim res As New List(Of Integer)
      If timesString <> "" Then
         ' Split with no delimiter splits on spaces, matching the format that getTimesString
         ' writes.
         Dim tArray() As String = Split(timesString)
         For i = 0 To tArray.GetUpperBound(0)
            res.Add(CInt(tArray(i)))
         Next
      End If
      Return res
   End Function

   ''' <summary>
   ''' A looser match than isSameAs: two records for the same agent and day match even if their
   ''' times or totals differ.
   ''' </summary>
   Public Function isSameAgentDateAs(anotherclass As clsDinClockDataLine) As Boolean

      If agentAbbr <> anotherclass.agentAbbr Then Return False
      If entryDate <> anotherclass.entryDate Then Return False

      Return True
   End Function

   ''' <summary>
   ''' The times must match in count and in order. hasError is not compared.
   ''' </summary>
   Public Function isSameAs(anotherclass As clsDinClockDataLine) As Boolean

      If agentAbbr <> anotherclass.agentAbbr Then Return False
      If entryDate <> anotherclass.entryDate Then Return False
      If shift <> anotherclass.shift Then Return False
      If times.Count <> anotherclass.times.Count Then Return False
      For i = 0 To times.Count - 1
         If times(i) <> anotherclass.times(i) Then Return False
      Next
      If aPrester <> anotherclass.aPrester Then Return False
      If just <> anotherclass.just Then Return False
      If cet_total <> anotherclass.cet_total Then Return False
      If cet_hebdo <> anotherclass.cet_hebdo Then Return False
      If pw <> anotherclass.pw Then Return False
      If cet_plus <> anotherclass.cet_plus Then Return False
      If cet_minus <> anotherclass.cet_minus Then Return False
      If just_shift <> anotherclass.just_shift Then Return False

      Return True
   End Function

   ''' <summary>
   ''' Only the number of times is shown, not their values.
   ''' </summary>
   Public Overrides Function ToString() As String
      Dim tResult As String = ""
      tResult = tResult & "entryDate = " & entryDate.ToString("dd.MM.yyyy") & "; "
      tResult = tResult & "agent = " & agentAbbr & "; "
      tResult = tResult & "shift = " & shift & "; "
      tResult = tResult & "List times count: " & times.Count & "; "
      tResult = tResult & "aPrester = " & aPrester & "; "
      tResult = tResult & "just = " & just & "; "
      tResult = tResult & "cet_total = " & cet_total & "; "
      tResult = tResult & "cet_hebdo = " & cet_hebdo & "; "
      tResult = tResult & "pw = " & pw & "; "
      tResult = tResult & "cet_plus = " & cet_plus & "; "
      tResult = tResult & "cet_minus = " & cet_minus & "; "
      tResult = tResult & "just_shift = " & just_shift & "; "
      Return tResult
   End Function

   ''' <summary>
   ''' Like getTimeString, but without the I:/O: labels and trimmed, so {480, 1020} gives "08:00
   ''' 17:00".
   ''' </summary>
   Private Function getModString() As String
      Dim tResult As String = ""
      For i = 0 To times.Count - 1
         tResult = tResult & getTimeFromMinutes(times(i)) & " "
      Next
      Return Trim(tResult)
   End Function

   ''' <summary>
   ''' Tokens that fail to parse, including the empty ones produced by doubled spaces, are dropped
   ''' silently. times is replaced only after the whole loop finishes, so if an exception occurs the
   ''' old list is kept and the user is shown a message box.
   ''' </summary>
   Public Sub readTimesFromString(inString As String)
      Try
         Dim tTimes As New List(Of Integer)
         Dim tArray() As String = Split(inString, " ")
         For i = 0 To tArray.GetUpperBound(0)
            Dim tValue As Integer = getTimeMinutesFromTime(tArray(i))
            If tValue <> -1 Then
               tTimes.Add(tValue)
            End If
         Next
         times = New List(Of Integer)(tTimes)
      Catch ex As Exception
         MsgBox("Error in Times String. Please correct.")
      End Try
   End Sub
End Class
