Public Class clsProject
    ''' <summary>
    ''' Set by the XML constructor when loading throws. The copy constructor carries it over, and
    ''' the loader below uses the same flag on child objects to discard them.
    ''' </summary>
    Public Property hasError As Boolean
    Public Property code As String
    Public Property name As String
    Public Property description As String
    Public Property creator As String
    Public Property agents As List(Of String)
    Public Property projectSheets As List(Of clsProjectSheet)
    Public Property actionPoints As List(Of clsProjectActionPoint)
    Public Property created As DateTime
    ''' <summary>
    ''' The deadline value only counts when this is True. Saving writes the deadline attribute only
    ''' then, and loading sets this True only when that attribute is present, so the pair survives a
    ''' save and reload.
    ''' </summary>
    Public Property hasDeadLine As Boolean = False
    Public Property deadline As DateTime
    Public Property document As List(Of clsProjectDocument)

    ''' <summary>
    ''' Computed on every read by comparing each action point's state with entries of
    ''' modDisplay.projectStates. Index 3 wins if any point has it; otherwise index 2 if every point
    ''' has it; otherwise index 0 if every point has it; otherwise index 1. With no action points
    ''' both "every" flags stay True, so index 2 is returned. Example: points in states 2, 2 and 0
    ''' give no index 3, not all index 2 and not all index 0, so the result is index 1.
    ''' </summary>
    Public ReadOnly Property getProjectState As String
        Get
            Dim res As Boolean = False
            Dim isDoneorCanceled As Boolean = True
            Dim isDone As Boolean = True
            For i As Integer = 0 To Me.actionPoints.Count - 1
                If Me.actionPoints(i).state = modDisplay.projectStates(3) Then
                    res = True
                End If
                If Not Me.actionPoints(i).state = modDisplay.projectStates(2) Then
                    isDone = False
                End If
                If Not Me.actionPoints(i).state = modDisplay.projectStates(0) Then
                    isDoneorCanceled = False
                End If
            Next
            If res Then
                Return modDisplay.projectStates(3)
            End If
            If isDone Then
                Return modDisplay.projectStates(2)
            End If
            If isDoneorCanceled Then
                Return modDisplay.projectStates(0)
            End If
            Return modDisplay.projectStates(1)
        End Get
    End Property
    ''' <summary>
    ''' Starts every list empty. Both other constructors chain here first, so loading and copying
    ''' can call Add at once.
    ''' </summary>
    Public Sub New()
        With Me
            .agents = New List(Of String)
            .projectSheets = New List(Of clsProjectSheet)
            .actionPoints = New List(Of clsProjectActionPoint)
            .document = New List(Of clsProjectDocument)
        End With
    End Sub
    ''' <summary>
    ''' Builds from a "project" element of the shape saveAsXMLnode writes. Fields assigned before a
    ''' failure keep their values; a failure only raises hasError and does not reset the object.
    ''' </summary>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("clsProject: Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub
    ''' <summary>
    ''' Scalars are copied directly. Agents gets a new list holding the same strings, and each
    ''' sheet, action point and document is rebuilt through its own copy constructor. Adding or
    ''' removing items in the copy therefore leaves the source's lists unchanged.
    ''' </summary>
    Public Sub New(ByVal anotherclass As clsProject)
        Me.New()
        With Me
            .hasError = anotherclass.hasError
            .code = anotherclass.code
            .name = anotherclass.name
            .description = anotherclass.description
            .creator = anotherclass.creator

            .agents = New List(Of String)(anotherclass.agents)
            For i = 0 To anotherclass.projectSheets.Count - 1
                .projectSheets.Add(New clsProjectSheet(anotherclass.projectSheets(i)))
            Next
            For i = 0 To anotherclass.actionPoints.Count - 1
                .actionPoints.Add(New clsProjectActionPoint(anotherclass.actionPoints(i)))
            Next
            For i = 0 To anotherclass.document.Count - 1
                .document.Add(New clsProjectDocument(anotherclass.document(i)))
            Next
            .created = anotherclass.created
            .hasDeadLine = anotherclass.hasDeadLine
            .deadline = anotherclass.deadline
        End With
    End Sub

    ''' <summary>
    ''' Writes one project element: scalar fields as attributes, then three wrapper elements, each
    ''' holding its children's own elements. It returns False and logs on any exception from the
    ''' writer or the children. A child's False return value is not checked here.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            With xmlWriter
                .WriteStartElement("project")
                .WriteAttributeString("code", Me.code)
                .WriteAttributeString("name", Me.name)
                .WriteAttributeString("description", Me.description)
                .WriteAttributeString("creator", Me.creator)
                .WriteAttributeString("agents", getStringFromListOfString(Me.agents))
                ' Only day, month and four-digit year are written, so any time of day is lost and
                ' the value reloads at midnight.
                .WriteAttributeString("created", Me.created.ToString("dd.MM.yyyy"))
                If Me.hasDeadLine Then
                    .WriteAttributeString("deadline", Me.deadline.ToString("dd.MM.yyyy"))
                End If
                ' The wrapper names written here must match the names loadfromXMLnode looks for,
                ' or reloaded projects would come back with empty lists.
                .WriteStartElement("projectsheets")
                For i = 0 To Me.projectSheets.Count - 1
                    Me.projectSheets(i).saveAsXMLnode(xmlWriter)
                Next
                .WriteEndElement()
                .WriteStartElement("actionpoints")
                For i = 0 To Me.actionPoints.Count - 1
                    Me.actionPoints(i).saveAsXMLnode(xmlWriter)
                Next
                .WriteEndElement()
                .WriteStartElement("documents")
                For i = 0 To Me.document.Count - 1
                    Me.document(i).saveAsXMLnode(xmlWriter)
                Next
                .WriteEndElement()
                .WriteEndElement()
            End With
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unknown attributes are logged and skipped without failing the load. Only an exception, such
    ''' as a date not in dd.MM.yyyy form, makes this return False.
    ''' </summary>
    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        ' Attributes are read first, then child elements. Loading matches by name, so element
        ' order does not matter. Child element names other than the three wrappers fall through
        ' the Select without any log entry.
        Try
            Dim childnode As Xml.XmlNode, projectSheetNode As Xml.XmlNode, projectSheet As clsProjectSheet, actionpointNode As Xml.XmlNode, actionpoint As clsProjectActionPoint, documentsNode As Xml.XmlNode, document As clsProjectDocument
            For i = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(i).Name
                    Case "code"
                        Me.code = node.Attributes(i).InnerText
                    Case "name"
                        Me.name = node.Attributes(i).InnerText
                    Case "description"
                        Me.description = node.Attributes(i).InnerText
                    Case "creator"
                        Me.creator = node.Attributes(i).InnerText
                    Case "agents"
                        ' Replaces the empty list created by the parameterless constructor rather
                        ' than appending to it.
                        Me.agents = getListOfStringFromString(node.Attributes(i).InnerText)
                    Case "created"
                        ' ParseExact with the invariant culture accepts only the exact two-digit
                        ' day, two-digit month, four-digit year form that saveAsXMLnode produces;
                        ' anything else throws and fails the whole load.
                        Me.created = DateTime.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Case "deadline"
                        Me.deadline = DateTime.ParseExact(node.Attributes(i).InnerText, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                        ' A present deadline attribute is the only thing that marks a deadline;
                        ' without it hasDeadLine keeps its False default.
                        Me.hasDeadLine = True
                    Case Else
                        MyLog.NewError("clsProjectActionPoint.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next
            ' Only children named exactly projectsheet, actionpoint or document inside the
            ' matching wrapper are parsed. A child that sets hasError is dropped silently, so one
            ' bad item does not fail the project. A repeated wrapper element appends to the same
            ' list.
            For Each childnode In node.ChildNodes
                Select Case childnode.Name
                    Case "projectsheets"
                        For Each projectSheetNode In childnode.ChildNodes
                            If projectSheetNode.Name = "projectsheet" Then
                                projectSheet = New clsProjectSheet(projectSheetNode)
                                If Not projectSheet.hasError Then
                                    Me.projectSheets.Add(projectSheet)
                                End If
                            End If
                        Next
                    Case "actionpoints"
                        For Each actionpointNode In childnode.ChildNodes
                            If actionpointNode.Name = "actionpoint" Then
                                actionpoint = New clsProjectActionPoint(actionpointNode)
                                If Not actionpoint.hasError Then
                                    Me.actionPoints.Add(actionpoint)
                                End If
                            End If
                        Next
                    Case "documents"
                        For Each documentsNode In childnode.ChildNodes
                            If documentsNode.Name = "document" Then
                                document = New clsProjectDocument(documentsNode)
                                If Not document.hasError Then
                                    Me.document.Add(document)
                                End If
                            End If
                        Next
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsProjectActionPoint.loadfromXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & _
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Diagnostic summary only. It leaves out name and the document count, and prints deadline even
    ''' when hasDeadLine is False.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim res As String = ""
        res &= "hasError = " & Me.hasError & "; "
        res &= "code = " & Me.code & "; "
        res &= "description = " & Me.description & "; "
        res &= "creator = " & Me.creator & "; "
        res &= "List agents count: " & Me.agents.Count & "; "
        res &= "List projectSheets: " & Me.projectSheets.Count & "; "
        res &= "List actionPoints: " & Me.actionPoints.Count & "; "
        res &= "created = " & Me.created & "; "
        res &= "deadline = " & Me.deadline & "; "
        Return res
    End Function


    ''' <summary>
    ''' One file entry of a project, holding just a file name and a description. It is written as a
    ''' "document" element inside the parent's documents wrapper.
    ''' </summary>
    Public Class clsProjectDocument

        Public Property hasError As Boolean
        Public Property filename As String
        Public Property description As String

        ''' <summary>
        ''' There are no list fields, so there is nothing to initialise; the other constructors
        ''' still chain here.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal anotherclass As clsProjectDocument)
            Me.New()
            With Me
                .hasError = anotherclass.hasError
                .filename = anotherclass.filename
                .description = anotherclass.description
            End With
        End Sub
        ''' <summary>
        ''' Follows the same pattern as the project constructor: a failed load sets hasError, which
        ''' makes the parent loader skip this entry.
        ''' </summary>
        Public Sub New(ByVal node As Xml.XmlNode)
            Me.New()
            If Not loadfromXMLnode(node) Then
                MyLog.NewError("clsProjectDocument: Error reading from xml node.")
                Me.hasError = True
            End If
        End Sub
        ''' <summary>
        ''' Description is written before filename. The loader reads by attribute name, so the order
        ''' is free to change.
        ''' </summary>
        Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
            Try
                With xmlWriter
                    .WriteStartElement("document")
                    .WriteAttributeString("description", Me.description)
                    .WriteAttributeString("filename", Me.filename)
                    .WriteEndElement()
                End With
                Return True
            Catch ex As Exception
                MyLog.NewError("clsProjectDocument: saveAsXMLnode" & vbNewLine &
                               ex.Message & vbNewLine &
                               ex.StackTrace)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Unknown attributes are logged and skipped. A missing attribute leaves its field Nothing.
        ''' Only an exception makes this return False.
        ''' </summary>
        Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
            Try
                For i = 0 To node.Attributes.Count - 1
                    Select Case node.Attributes(i).Name
                        Case "description"
                            Me.description = node.Attributes(i).InnerText
                        Case "filename"
                            Me.filename = node.Attributes(i).InnerText
                        Case Else
                            MyLog.NewError("clsProjectActionPointDocument.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                    End Select
                Next
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsProjectActionPoint.loadfromXMLnode" & vbNewLine & _
                               ex.Message & vbNewLine & _
                               ex.StackTrace)
                Return False
            End Try
        End Function
    End Class
End Class
