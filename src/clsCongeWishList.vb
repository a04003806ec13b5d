''' <summary>
''' Pairs a clsCongeList with a clsWishList and reads and writes both as one "congewishlist" XML
''' element through crypter. A file load fills conges and wishes from the element's children and
''' records the file name, which saveToFile reuses when it is called without one. addConge and
''' deleteConge pass straight through to the conge list, with the same position rules.
''' </summary>
Public Class clsCongeWishList
    Private _hasError As Boolean
    Public Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(value As Boolean)
            _hasError = value
        End Set
    End Property

    Private _conges As clsCongeList
    Public Property conges() As clsCongeList
        Get
            Return _conges
        End Get
        Set(value As clsCongeList)
            _conges = value
        End Set
    End Property

    Private _wishes As clsWishList
    Public Property wishes() As clsWishList
        Get
            Return _wishes
        End Get
        Set(value As clsWishList)
            _wishes = value
        End Set
    End Property

    Private _currentFileName As String
    Public Property currentFileName() As String
        Get
            Return _currentFileName
        End Get
        Set(ByVal Value As String)
            _currentFileName = Value
        End Set
    End Property

    Public Sub New()
        ' Both parts exist from the start, so a loaded element that lacks "congelist" or
        ' "wishlist" leaves an empty part rather than Nothing.
        conges = New clsCongeList
        wishes = New clsWishList
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New()
        ' The load returns True unless an exception occurs, so hasError is False here even when no
        ' "congewishlist" element was found.
        hasError = Not loadfromXMLfile(fileName)
        If hasError Then MyLog.NewError("clsCongeWishList: Error reading from conge file: " & fileName)
    End Sub

    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("clsCongeWishList: Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal anotherclass As clsCongeWishList)
        Me.New()
        hasError = anotherclass.hasError
        ' The conge list is copied entry by entry through the clsCongeList copy constructor.
        conges = New clsCongeList(anotherclass.conges)
        wishes = New clsWishList(anotherclass.wishes)
        currentFileName = anotherclass.currentFileName
    End Sub

    Public Function loadfromXMLfile(ByVal fileName As String) As Boolean
        Try
            Dim tempDoc As Xml.XmlDocument = crypter.readXMLfile(fileName)

            ' Only a top-level "congewishlist" element is loaded; if it is missing, both parts
            ' stay empty and the call still succeeds.
            For Each xmlNode As Xml.XmlNode In tempDoc.SelectNodes("*")
                If xmlNode.Name = "congewishlist" Then
                    hasError = Not loadfromXMLnode(xmlNode)
                End If
            Next
            ' Recorded only on the success path, so a failed load keeps the previous name for
            ' saveToFile.
            currentFileName = fileName
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCongeWishList.loadfromXMLfile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function saveToFile(Optional ByVal fileName As String = "") As Boolean
        Try
            ' An empty argument falls back to the last loaded file name, and with neither the save
            ' is refused.
            If fileName = "" Then
                If currentFileName = "" Then
                    MyLog.NewError("clsCongeWishList.saveToFile: No file name given")
                    Return False
                Else
                    fileName = currentFileName
                End If
            End If
            Dim memStream As New IO.MemoryStream()
            ' UTF-8 without a byte order mark; the XML is built in memory and passed to crypter
            ' together with the target file name.
            Dim xmlUTF8 As New System.Text.UTF8Encoding(False)
            Dim xmlWriter As New Xml.XmlTextWriter(memStream, xmlUTF8)

            ' The calls must run in this order: crypter starts the document on the writer, the
            ' element is written, and crypter finishes and writes it to fileName.
            crypter.saveXMLfile_start(memStream, xmlWriter)
            'now save
            saveAsXMLnode(xmlWriter)
            crypter.saveXMLfile_end(memStream, xmlWriter, fileName)
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCongeWishList.saveToFile" & vbNewLine & _
                           "Parameter fileName = " & fileName & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            'Congelist
            xmlWriter.WriteStartElement("congewishlist")
            ' Writes "congelist" before "wishlist", in the form loadfromXMLnode reads back, and
            ' sorts the conge list in place as it does so.
            Call conges.saveAsXMLnode(xmlWriter)
            Call wishes.saveAsXMLnode(xmlWriter)
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCongeWishList.saveAsXMLnode" & vbNewLine & _
                                 ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try

            For Each xmlNode_sub As Xml.XmlNode In node.ChildNodes
                Select Case xmlNode_sub.Name
                    Case "#comment"

                    Case "congelist"
                        ' Each matching child replaces the whole part, so a later duplicate
                        ' element overrides an earlier one; errors inside the new list show in
                        ' conges.hasError, not here.
                        conges = New clsCongeList(xmlNode_sub)
                    Case "wishlist"
                        wishes = New clsWishList(xmlNode_sub)
                    Case Else
                        MyLog.NewError("clsCongeWishList.loadfromXMLnode: Invalid node name found:" & xmlNode_sub.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsCongeWishList.loadfromXMLnode" & vbNewLine & _
                           ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function addConge(ByVal newConge As clsConge, Optional ByVal index As Integer = -1) As Boolean
        Return conges.addConge(newConge, index)
    End Function

    ''' <summary>
    ''' Returns the first wish with this agent and exactly this wishDate, time of day included, or
    ''' -1 if there is none.
    ''' </summary>
    Public Function getAgentWishIndex(ByVal agentAbbr As String, ByVal inDate As Date) As Integer
        For i = 0 To wishes.wish.Count - 1
            If wishes.wish(i).agent = agentAbbr And wishes.wish(i).wishDate = inDate Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Function deleteConge(ByVal index As Integer) As Boolean
        Return conges.deleteConge(index)
    End Function

    Public Overrides Function ToString() As String
        Return "Total conge: " & conges.conge.Count.ToString & " wonge: " & wishes.wish.Count.ToString
    End Function
End Class
