''' <summary>
''' Describes a special occurrence: a named, typed date range with a list of agent names and flags
''' that mark it active, show it in the conge plan, or override shifts or colours. Each public
''' property wraps a private field with a plain getter and setter. The XML constructor runs
''' loadfromXMLnode on a fresh instance, which reads the name, type and dates from attributes and
''' turns the presence of child elements into the boolean flags. saveAsXMLnode writes the same
''' layout back and emits a flag element only when its flag is True. getColors resolves colorString
''' either as an RGB triple or by name against the colour list held in mysett.
''' </summary>
Public Class clsSpecialOccurrence

    Public Property hasError() As Boolean

    Private _isActive As Boolean = False
    Public Property isActive() As Boolean
        Get
            Return Me._isActive
        End Get
        Set(ByVal value As Boolean)
            Me._isActive = value
        End Set
    End Property

    Private _soType As String
    Public Property soType() As String
        Get
            Return Me._soType
        End Get
        Set(ByVal value As String)
            Me._soType = value
        End Set
    End Property

    Private _name As String
    Public Property name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Private _startDate As Date
    Public Property startDate() As Date
        Get
            Return Me._startDate
        End Get
        Set(ByVal value As Date)
            Me._startDate = value
        End Set
    End Property

    Private _endDate As Date
    Public Property endDate() As Date
        Get
            Return Me._endDate
        End Get
        Set(ByVal value As Date)
            Me._endDate = value
        End Set
    End Property

    ''' <summary>
    ''' The parameterless constructor sets this to an empty list, and every other constructor calls
    ''' that one first, so the loader and getAgentString can use it at once. Entries are plain names
    ''' kept in insertion order.
    ''' </summary>
    Private _agentList As List(Of String)
    Public Property agentList() As List(Of String)
        Get
            Return Me._agentList
        End Get
        Set(ByVal value As List(Of String))
            Me._agentList = value
        End Set
    End Property

    Private _shownInCongePlan As Boolean = False
    Public Property shownInCongePlan() As Boolean
        Get
            Return Me._shownInCongePlan
        End Get
        Set(ByVal value As Boolean)
            Me._shownInCongePlan = value
        End Set
    End Property

    ''' <summary>
    ''' The loader sets this whenever an agentshiftoverride element is present; while it is True,
    ''' saveAsXMLnode writes officeOverride and shiftOverride under that element.
    ''' </summary>
    Private _overridesShifts As Boolean = False
    Public Property overridesShifts() As Boolean
        Get
            Return Me._overridesShifts
        End Get
        Set(ByVal value As Boolean)
            Me._overridesShifts = value
        End Set
    End Property

    Private _officeOverride As String
    Public Property officeOverride() As String
        Get
            Return Me._officeOverride
        End Get
        Set(ByVal value As String)
            Me._officeOverride = value
        End Set
    End Property

    Private _shiftOverride As String
    Public Property shiftOverride() As String
        Get
            Return Me._shiftOverride
        End Get
        Set(ByVal value As String)
            Me._shiftOverride = value
        End Set
    End Property

    ''' <summary>
    ''' While this is True, saveAsXMLnode writes colorString as the colorvalue of a coloroverride
    ''' element; getColors reads colorString whatever this flag holds.
    ''' </summary>
    Private _overridesColor As Boolean = False
    Public Property overridesColor() As Boolean
        Get
            Return Me._overridesColor
        End Get
        Set(ByVal value As Boolean)
            Me._overridesColor = value
        End Set
    End Property

    Private _colorString As String
    Public Property colorString() As String
        Get
            Return Me._colorString
        End Get
        Set(ByVal value As String)
            Me._colorString = value
        End Set
    End Property

    ''' <summary>
    ''' The copy constructor copies this, but saveAsXMLnode does not write it and the loader does
    ''' not read it, so it lasts only for the life of the object.
    ''' </summary>
    Private _killed As Boolean = False
    Public Property killed() As Boolean
        Get
            Return Me._killed
        End Get
        Set(ByVal value As Boolean)
            Me._killed = value
        End Set
    End Property

    Public Sub New()
        Me.agentList = New List(Of String)
    End Sub

    ''' <summary>
    ''' A load that throws is logged and sets hasError; fields read before the failure keep their
    ''' values.
    ''' </summary>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    ''' <summary>
    ''' A Nothing source leaves the freshly constructed defaults. The agent list is copied into a
    ''' new list, so adding or removing names on the copy leaves the source's list as it was; the
    ''' other fields are values or strings.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsSpecialOccurrence)
        Me.New()
        If IsNothing(anotherclass) Then : Exit Sub : End If
        Me.hasError = anotherclass.hasError
        Me.isActive = anotherclass.isActive
        Me.soType = anotherclass.soType
        Me.name = anotherclass.name
        Me.startDate = anotherclass.startDate
        Me.endDate = anotherclass.endDate
        Me.agentList = New List(Of String)(anotherclass.agentList)
        Me.shownInCongePlan = anotherclass.shownInCongePlan
        Me.overridesShifts = anotherclass.overridesShifts
        Me.officeOverride = anotherclass.officeOverride
        Me.shiftOverride = anotherclass.shiftOverride
        Me.overridesColor = anotherclass.overridesColor
        Me.colorString = anotherclass.colorString
        Me.killed = anotherclass.killed
    End Sub

    ''' <summary>
    ''' Attributes are read first, then child elements. Flags are only ever set to True here,
    ''' relying on the False defaults of a fresh instance, and agent names are appended to
    ''' agentList, so calling this on an object that is already filled would add to it. Unknown
    ''' attribute or element names are logged and skipped. Any exception, such as one from an
    ''' unparsable date, is logged and returns False.
    ''' </summary>
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            Dim childnode As Xml.XmlNode
            Dim i, j, k As Integer
            Dim splitagent() As String

            For j = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(j).Name
                    Case "name"
                        Me.name = node.Attributes(j).InnerText
                    Case "type"
                        Me.soType = node.Attributes(j).InnerText
                    Case "startdate"
                        ' The dd.MM.yyyy text written by saveAsXMLnode is parsed with that exact
                        ' format, whatever the current culture, and an unparsable date makes the
                        ' whole load return False.
                        Me.startDate = Date.ParseExact(node.Attributes(j).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case "enddate"
                        Me.endDate = Date.ParseExact(node.Attributes(j).InnerText, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture)
                    Case Else
                        MyLog.NewError("clsSpecialOccurrence.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(j).Name)
                End Select
            Next

            ' Flag elements carry no content; their presence alone turns a flag on, which mirrors
            ' saveAsXMLnode writing each one only when its flag is True.
            For Each childnode In node.ChildNodes
                Select Case childnode.Name
                    Case "active"
                        Me.isActive = True
                    Case "agents"
                        Dim attr As Xml.XmlNode
                        For Each attr In childnode.Attributes
                            If attr.Name = "agentnames" Then
                                ' Splitting on commas and trimming undoes the ", " join of
                                ' getAgentString. An empty agentnames attribute yields no
                                ' names. A name containing a comma comes back as two names.
                                If attr.InnerText.Length > 0 Then
                                    splitagent = attr.InnerText.Split(",")
                                    For i = 0 To splitagent.Count - 1
                                        Me.agentList.Add(Trim(splitagent(i)))
                                    Next
                                End If
                            Else
                                MyLog.NewError("clsSpecialOccurrence.loadfromXMLnode: Invalid attribute name found:" & attr.Name)
                            End If
                        Next
                    ' The flag is set even when the element has no officetype or shifttype
                    ' attribute, and in that case those overrides keep their previous values.
                    Case "agentshiftoverride"
                        Me.overridesShifts = True
                        For k = 0 To childnode.Attributes.Count - 1
                            Select Case childnode.Attributes(k).Name
                                Case "officetype"
                                    Me.officeOverride = childnode.Attributes(k).InnerText
                                Case "shifttype"
                                    Me.shiftOverride = childnode.Attributes(k).InnerText
                                Case Else
                                    MyLog.NewError("clsSpecialOccurrence.loadfromXMLnode: Invalid attribute name found:" & childnode.Attributes(k).Name)
                            End Select
                        Next
                    Case "shownincongeplan"
                        Me.shownInCongePlan = True
                    Case "coloroverride"
                        Me.overridesColor = True
                        Dim colorattr As Xml.XmlNode
                        For Each colorattr In childnode.Attributes
                            If colorattr.Name = "colorvalue" Then
                                Me.colorString = colorattr.InnerText
                            Else
                                MyLog.NewError("clsSpecialOccurrence.loadfromXMLnode: Invalid attribute name found:" & colorattr.Name)
                            End If
                        Next
                    Case Else
                        MyLog.NewError("clsSpecialOccurrence.loadfromXMLnode: Invalid subnode name found:" & childnode.Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSpecialOccurrence.loadfromXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Accepts two forms. Text matching RGB followed by three comma-separated parts, such as RGB
    ''' 10,20,30, is cut from the fourth character to give 10,20,30 with a leading space, which CInt
    ''' still reads, and the three numbers become the line colour. A part that is not a number or is
    ''' above 255 makes the conversion throw, which gives black and False. Any other text is looked
    ''' up by name in the settings colour list.
    ''' </summary>
    Public Function getColors(ByRef outforecolor As Color, ByRef outbackcolor As Color, Optional ByRef outlinecolor As Color = Nothing) As Boolean
        If colorString Like "RGB *,*,*" Then
            Dim rgbstr() As String = Mid(colorString, 4).Split(",")
            Try
                outlinecolor = Color.FromArgb(CInt(rgbstr(0)), CInt(rgbstr(1)), CInt(rgbstr(2)))
                Return True
            Catch ex As Exception
                outlinecolor = Color.FromArgb(0, 0, 0)
                Return False
            End Try
        Else
            Dim i As Integer
            Dim found As Boolean = False
            ' The loop does not stop at a match, so when several entries share a name, the last
            ' one supplies the colours.
            For i = 0 To mysett.generalsettings.colors.colors.Count - 1
                If mysett.generalsettings.colors.colors(i).name = colorString Then
                    outforecolor = mysett.generalsettings.colors.colors(i).forecolor
                    outbackcolor = mysett.generalsettings.colors.colors(i).backcolor
                    outlinecolor = mysett.generalsettings.colors.colors(i).linecolor
                    found = True
                End If
            Next
            ' With no match the outputs fall back to black text on white with a black line, and
            ' False tells the caller the name was not found.
            If found Then
                Return True
            Else
                outforecolor = Color.Black
                outbackcolor = Color.White
                outlinecolor = Color.FromArgb(0, 0, 0)
                Return False
            End If
        End If
    End Function

    Private Function readRGB(ByRef incolorString As String, ByRef outforecolor As Color, ByRef outbackcolor As Color, ByRef outlinecolor As Color) As Boolean
        If incolorString Like "RGB *,*,*" Then
            Dim rgbstr() As String = Mid(incolorString, 4).Split(",")
            Try
                outlinecolor = Color.FromArgb(CInt(rgbstr(0)), CInt(rgbstr(1)), CInt(rgbstr(2)))
                Return True
            Catch ex As Exception
                outlinecolor = Color.FromArgb(0, 0, 0)
                Return False
            End Try
        Else
            Dim i As Integer
            Dim found As Boolean = False
            For i = 0 To mysett.generalsettings.colors.colors.Count - 1
                If mysett.generalsettings.colors.colors(i).name = incolorString Then
                    outforecolor = mysett.generalsettings.colors.colors(i).forecolor
                    outbackcolor = mysett.generalsettings.colors.colors(i).backcolor
                    outlinecolor = mysett.generalsettings.colors.colors(i).linecolor
                End If
            Next
            If found Then
                Return True
            Else
                outforecolor = Color.Black
                outbackcolor = Color.White
                outlinecolor = Color.FromArgb(0, 0, 0)
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes in the order the loader expects: the four attributes, then the child elements. The
    ''' agents element is always written, even when its name string is empty, and the loader reads
    ''' that back as no agents. Dates use the same dd.MM.yyyy pattern that the loader parses
    ''' exactly.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("specialoccurrence")
            xmlWriter.WriteAttributeString("name", Me.name)
            xmlWriter.WriteAttributeString("type", Me.soType)
            xmlWriter.WriteAttributeString("startdate", Me.startDate.ToString("dd.MM.yyyy"))
            xmlWriter.WriteAttributeString("enddate", Me.endDate.ToString("dd.MM.yyyy"))

            If Me.isActive Then
                xmlWriter.WriteStartElement("active")
                xmlWriter.WriteEndElement()
            End If

            xmlWriter.WriteStartElement("agents")
            xmlWriter.WriteAttributeString("agentnames", Me.getAgentString)
            xmlWriter.WriteEndElement()

            If Me.overridesShifts Then
                xmlWriter.WriteStartElement("agentshiftoverride")
                xmlWriter.WriteAttributeString("officetype", Me.officeOverride)
                xmlWriter.WriteAttributeString("shifttype", Me.shiftOverride)
                xmlWriter.WriteEndElement()
            End If

            If Me.shownInCongePlan Then
                xmlWriter.WriteStartElement("shownincongeplan")
                xmlWriter.WriteEndElement()
            End If

            If Me.overridesColor Then
                xmlWriter.WriteStartElement("coloroverride")
                xmlWriter.WriteAttributeString("colorvalue", Me.colorString)
                xmlWriter.WriteEndElement()
            End If

            xmlWriter.WriteEndElement() 'element specialoccurrence
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSpecialOccurrence.saveAsXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Joins the names with a comma and a space, so A, B and C give A, B, C. One name is returned
    ''' as it is, and an empty list gives an empty string. The loader splits on the comma and trims,
    ''' so the spaces do not end up in the names.
    ''' </summary>
    Public Function getAgentString() As String
        If Me.agentList.Count = 0 Then Return ""
        If Me.agentList.Count = 1 Then Return Me.agentList(0)
        Dim ret As String = agentList(0)
        Dim i As Integer
        For i = 1 To agentList.Count - 1
            ret &= ", " & agentList(i)
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Gives a short label for lists: the start date without a year, a dash, the end date with its
    ''' year, then a colon and the name, in the form dd.MM. - dd.MM.yyyy: name.
    ''' </summary>
    Public Function getListString() As String
        Return Me.startDate.ToString("dd.MM.") & " - " & Me.endDate.ToString("dd.MM.yyyy") & ": " & Me.name
    End Function

    ''' <summary>
    ''' Diagnostic text that covers only some of the fields. Agents appear as a count, not as names,
    ''' and dates use the default Date to String conversion of the current culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim ret As String = ""
        ret &= "hasError = " & Me.hasError & "; "
        ret &= "isActive = " & Me.isActive & "; "
        ret &= "name = " & Me.name & "; "
        ret &= "startDate = " & Me.startDate & "; "
        ret &= "endDate = " & Me.endDate & "; "
        ret &= "List agntList count: " & Me.agentList.Count & "; "
        ret &= "officeOverride = " & Me.officeOverride & "; "
        ret &= "colorString = " & Me.colorString & "; "
        Return ret
    End Function

End Class
