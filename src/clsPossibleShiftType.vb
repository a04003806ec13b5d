Option Strict Off
Imports Microsoft.VisualBasic
Imports System

Public Class clsPossibleShiftType
    '    has error switch
    Private _hasError As Boolean
    ''' <summary>
    ''' Days on which this shift type may be planned. They are saved as semicolon-separated integers
    ''' and checked by isWeekdayPossible and isDatePossible.
    ''' </summary>
    Private _weekdays As List(Of DayOfWeek)
    ''' <summary>
    ''' Serves as the key: list lookups match on it, and it is saved as the name attribute.
    ''' </summary>
    Private _name As String
    Private _displayed As String
    Private _printed As String
    ''' <summary>
    ''' Only R, G and B are saved for both colors, so any alpha value is lost on a save and reload.
    ''' </summary>
    Private _backColor As Color
    Private _foreColor As Color

    Public Property hasError() As Boolean
        Get
            hasError = _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Public Property weekdays() As List(Of DayOfWeek)
        Get
            weekdays = _weekdays
        End Get
        Set(ByVal value As List(Of DayOfWeek))
            _weekdays = value
        End Set
    End Property

    Public Property name() As String
        Get
            name = _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property displayed() As String
        Get
            displayed = _displayed
        End Get
        Set(ByVal value As String)
            _displayed = value
        End Set
    End Property

    Public Property printed() As String
        Get
            printed = _printed
        End Get
        Set(ByVal value As String)
            _printed = value
        End Set
    End Property

    Public Property backColor() As Color
        Get
            backColor = _backColor
        End Get
        Set(ByVal value As Color)
            _backColor = value
        End Set
    End Property

    Public Property foreColor() As Color
        Get
            foreColor = _foreColor
        End Get
        Set(ByVal value As Color)
            _foreColor = value
        End Set
    End Property

    ''' <summary>
    ''' Only weekdays is given a value here; the strings and colors keep their defaults until they
    ''' are loaded or set.
    ''' </summary>
    Public Sub New()
        hasError = False
        weekdays = New List(Of DayOfWeek)
    End Sub

    ''' <summary>
    ''' A failed load, such as a non-numeric color or weekday, sets hasError, and
    ''' clsPossibleShiftTypeList then leaves this entry out.
    ''' </summary>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()

        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' weekdays is copied into a new list, so editing one object's days does not change the
    ''' other's. Colors are structures and are copied by value.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsPossibleShiftType)
        Me.New()

        hasError = anotherClass.hasError
        weekdays = New List(Of DayOfWeek)(anotherClass.weekdays)
        name = anotherClass.name
        displayed = anotherClass.displayed
        printed = anotherClass.printed
        backColor = anotherClass.backColor
        foreColor = anotherClass.foreColor

    End Sub


    ''' <summary>
    ''' Writes a possibleshifttype element with a name attribute and display, printed, weekdays,
    ''' forecolor and backcolor children, the names loadfromXMLnode matches. It returns False if
    ''' saveWeekdays reported a failure, although the element is still closed.
    ''' </summary>
    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Dim resultcode As Boolean
        Try
            resultcode = True

            xmlWriter.WriteStartElement("possibleshifttype")

            xmlWriter.WriteAttributeString("name", name)

            xmlWriter.WriteStartElement("display")
            xmlWriter.WriteString(displayed)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("printed")
            xmlWriter.WriteString(printed)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("weekdays")
            ' Using And on the two Booleans keeps resultcode False once any step has failed.
            resultcode = resultcode And saveWeekdays(xmlWriter)
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("forecolor")
            ' For example, R 255, G 128, B 0 gives RGB="255,128,0", which the reader splits on
            ' commas.
            xmlWriter.WriteAttributeString("RGB", foreColor.R.ToString("0") & "," & foreColor.G.ToString("0") & "," & foreColor.B.ToString("0"))
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("backcolor")
            xmlWriter.WriteAttributeString("RGB", backColor.R.ToString("0") & "," & backColor.G.ToString("0") & "," & backColor.B.ToString("0"))
            xmlWriter.WriteEndElement()

            xmlWriter.WriteEndElement()

            Return resultcode

        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each day as its DayOfWeek integer, with Sunday as 0, joined by semicolons; Monday,
    ''' Wednesday and Friday give "1;3;5". With no days nothing is written, so the weekdays element
    ''' stays empty.
    ''' </summary>
    Private Function saveWeekdays(ByVal xmlwriter As Xml.XmlTextWriter) As Boolean
        Try
            Dim msg As String
            If weekdays.Count > 0 Then

                msg = CInt(weekdays(0)).ToString("0")
                For i As Integer = 1 To weekdays.Count - 1
                    msg &= ";" & CInt(weekdays(i)).ToString("0")
                Next

                xmlwriter.WriteString(msg)

            End If

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveWeekdays" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Attributes and child elements are matched by exact name, and unknown ones are logged and
    ''' skipped without failing. Any value that fails to convert throws, and the outer Catch turns
    ''' that into a False result.
    ''' </summary>
    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean

        Try

            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "name"
                        name = node.Attributes(i).InnerText

                    Case Else
                        MyLog.NewError("clsPossibleShiftType.loadfromXMLnode: Invalid attribute name found: " & node.Attributes(i).Name)
                End Select
            Next

            Dim current As Xml.XmlNode


            For Each current In node.ChildNodes
                Select Case current.Name
                    Case "weekdays"
                        Dim values As String
                        Dim vals() As String

                        values = current.InnerText
                        ' An empty element splits into one empty string, which the check below
                        ' skips, so a shift with no days loads back as an empty list. Days are
                        ' appended, so a repeated weekdays element adds its days again.
                        vals = Split(values, ";")
                        For j As Integer = 0 To vals.GetUpperBound(0)
                            ' CInt throws on text that is not a number, which fails the whole
                            ' load.
                            If vals(j) <> "" Then weekdays.Add(getDayOfWeek(CInt(vals(j))))
                        Next

                    Case "display"
                        displayed = current.InnerText

                    Case "printed"
                        printed = current.InnerText

                    Case "backcolor"
                        For j As Integer = 0 To current.Attributes.Count - 1
                            Select Case current.Attributes(j).Name
                                Case "RGB"
                                    Dim rgbs() As String
                                    rgbs = Split(current.Attributes(j).InnerText, ",")

                                    ' Exactly three parts are required: "255,128,0" splits with
                                    ' upper bound 2, while "255,128" is logged and the color is
                                    ' left as it was.
                                    If rgbs.GetUpperBound(0) = 2 Then
                                        ' FromArgb with three values gives an opaque color and
                                        ' throws if any part is outside 0 to 255, which fails the
                                        ' load.
                                        backColor = Color.FromArgb(CInt(rgbs(0)), CInt(rgbs(1)), CInt(rgbs(2)))
                                    Else
                                        MyLog.NewError("clsPossibleShiftType.loadfromXMLnode: Invalid color code found: " & current.Attributes(j).InnerText)
                                    End If

                                Case Else
                                    MyLog.NewError("clsPossibleShiftType.loadfromXMLnode: Invalid attribute name found: " & current.Attributes(j).Name)
                            End Select
                        Next

                    Case "forecolor"
                        For j As Integer = 0 To current.Attributes.Count - 1
                            Select Case current.Attributes(j).Name
                                Case "RGB"
                                    Dim rgbs() As String
                                    rgbs = Split(current.Attributes(j).InnerText, ",")

                                    If rgbs.GetUpperBound(0) = 2 Then
                                        ' The same parsing and checks as for backcolor.
                                        foreColor = Color.FromArgb(CInt(rgbs(0)), CInt(rgbs(1)), CInt(rgbs(2)))
                                    Else
                                        MyLog.NewError("clsPossibleShiftType.loadfromXMLnode: Invalid color code found: " & current.Attributes(j).InnerText)
                                    End If

                                Case Else
                                    MyLog.NewError("clsPossibleShiftType.loadfromXMLnode: Invalid attribute name found: " & current.Attributes(j).Name)
                            End Select
                        Next

                    Case Else
                        MyLog.NewError("clsPossibleShiftType.loadfromXMLnode: Invalid node name found: " & current.Name)
                End Select

            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A plain membership test; an empty weekdays list makes every day impossible.
    ''' </summary>
    Function isWeekdayPossible(ByVal wd As DayOfWeek) As Boolean
        For i As Integer = 0 To weekdays.Count - 1
            If weekdays(i) = wd Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Dates that getDaytype returns as free days are treated like Sundays: they are allowed only
    ''' when Sunday is in weekdays, whatever their real weekday. For example, with days 1;3;5 a free
    ''' Wednesday gives False and an ordinary Wednesday gives True.
    ''' </summary>
    Function isDatePossible(ByVal querydate As Date) As Boolean
        If getDaytype(querydate) = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
            If weekdays.Contains(DayOfWeek.Sunday) Then Return True
        Else
            Return isWeekdayPossible(querydate.DayOfWeek)
        End If
        Return False
    End Function

    Overrides Function ToString() As String
        Return "Possible shift type: " & name
    End Function
End Class

Public Class clsPossibleShiftTypeList
    '    has error switch
    Private _hasError As Boolean
    Private _possibleShiftTypes As List(Of clsPossibleShiftType)

    Public Property hasError() As Boolean
        Get
            hasError = _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Public Property possibleShiftTypes() As List(Of clsPossibleShiftType)
        Get
            possibleShiftTypes = _possibleShiftTypes
        End Get
        Set(ByVal value As List(Of clsPossibleShiftType))
            _possibleShiftTypes = value
        End Set
    End Property

    Public Sub New()
        hasError = False

        possibleShiftTypes = New List(Of clsPossibleShiftType)

    End Sub

    ''' <summary>
    ''' Faulty child entries only set hasError on the list. A failure of the load itself also logs a
    ''' message.
    ''' </summary>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()

        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If

    End Sub

    ''' <summary>
    ''' Builds new clsPossibleShiftType copies, each with its own weekdays list.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsPossibleShiftTypeList)
        Me.New()

        hasError = anotherClass.hasError

        For i As Integer = 0 To anotherClass.possibleShiftTypes.Count - 1
            possibleShiftTypes.Add(New clsPossibleShiftType(anotherClass.possibleShiftTypes(i)))
        Next

    End Sub

    Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean

        Try

            xmlWriter.WriteStartElement("possibleshifttypes")

            For i As Integer = 0 To possibleShiftTypes.Count - 1
                possibleShiftTypes(i).saveAsXMLnode(xmlWriter)
            Next

            xmlWriter.WriteEndElement()

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Unlike the office list, this does not filter entries with the same name, so name lookups
    ''' return the first match.
    ''' </summary>
    Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean

        Try

            Dim current As Xml.XmlNode
            Dim item As clsPossibleShiftType

            For Each current In node.ChildNodes
                ' Any other child name is logged and skipped, and the load still returns True.
                If current.Name = "possibleshifttype" Then

                    item = New clsPossibleShiftType(current)
                    If item.hasError = True Then
                        hasError = True
                    Else
                        possibleShiftTypes.Add(item)
                    End If

                Else
                    MyLog.NewError("clsPossibleShiftTypeList.loadfromXMLnode: Invalid node name found: " & current.Name)
                End If
            Next

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try

    End Function

    Function isShiftPossible(ByVal abbr As String) As Boolean
        For i As Integer = 0 To possibleShiftTypes.Count - 1
            If possibleShiftTypes(i).name = abbr Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the position of the first entry whose name matches, or -1 when none does;
    ''' getShiftTyeDisplayString treats -1 as not found.
    ''' </summary>
    Function getPossibleShiftIndex(ByVal abbr As String) As Integer
        For i As Integer = 0 To possibleShiftTypes.Count - 1
            If possibleShiftTypes(i).name = abbr Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' An unknown abbreviation returns an empty string, the same result as a known shift whose
    ''' display text is empty.
    ''' </summary>
    Function getShiftTyeDisplayString(ByVal shiftAbbr As String) As String
        Dim index As Integer

        index = getPossibleShiftIndex(shiftAbbr)
        If index = -1 Then
            Return ""
        Else
            Return possibleShiftTypes(index).displayed
        End If

    End Function

    Overrides Function ToString() As String
        Return "Possible shift types count: " & possibleShiftTypes.Count
    End Function

End Class
