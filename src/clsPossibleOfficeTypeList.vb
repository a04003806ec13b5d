Option Strict Off
Imports Microsoft.VisualBasic
Imports System

Public Class clsPossibleOfficeType
    '    has error switch
    Private _hasError As Boolean
    ''' <summary>
    ''' The element text and the only data this type holds; the list class uses it as the key for
    ''' matching.
    ''' </summary>
    Private _officeAbbr As String

    Public Property hasError() As Boolean
        Get
            hasError = _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Public Property officeAbbr() As String
        Get
            officeAbbr = _officeAbbr
        End Get
        Set(ByVal value As String)
            _officeAbbr = value
        End Set
    End Property

    Public Sub New()
        hasError = False
        officeAbbr = ""
    End Sub

    ''' <summary>
    ''' Any failure in loading leaves hasError set, for the owning list to check.
    ''' </summary>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()

        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(ByVal abbreviation As String)
        Me.New()

        officeAbbr = abbreviation
    End Sub

    Public Sub New(ByVal anotherClass As clsPossibleOfficeType)
        Me.New()

        hasError = anotherClass.hasError
        officeAbbr = anotherClass.officeAbbr
    End Sub

    ''' <summary>
    ''' Writes one possibleofficetype element whose text is the abbreviation; loadfromXMLnode reads
    ''' it back through InnerText, so the two must stay in step.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean

        Try

            xmlWriter.WriteStartElement("possibleofficetype")
            xmlWriter.WriteString(officeAbbr)
            xmlWriter.WriteEndElement()

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try

    End Function

    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean

        Try

            ' InnerText gathers all nested text, so an element with child markup is flattened into
            ' one string.
            officeAbbr = node.InnerText

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine _
             & ex.Message & vbNewLine _
             & ex.StackTrace)
            Return False
        End Try
    End Function
End Class

Public Class clsPossibleOfficeTypeList
    '    has error switch
    Private _hasError As Boolean
    ''' <summary>
    ''' After a load each abbreviation appears once, because loading filters duplicates; entries
    ''' added through the property are not checked.
    ''' </summary>
    Private _possibleOffices As List(Of clsPossibleOfficeType)

    Public Property hasError() As Boolean
        Get
            hasError = _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Public Property possibleOffices() As List(Of clsPossibleOfficeType)
        Get
            possibleOffices = _possibleOffices
        End Get
        Set(ByVal value As List(Of clsPossibleOfficeType))
            _possibleOffices = value
        End Set
    End Property

    Public Sub New()
        hasError = False

        possibleOffices = New List(Of clsPossibleOfficeType)
    End Sub

    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()

        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Creates new clsPossibleOfficeType objects for each entry, so the two lists do not share
    ''' entries.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsPossibleOfficeTypeList)
        Me.New()

        hasError = anotherClass.hasError

        For i As Integer = 0 To anotherClass.possibleOffices.Count - 1
            possibleOffices.Add(New clsPossibleOfficeType(anotherClass.possibleOffices(i)))
        Next

    End Sub

    ''' <summary>
    ''' Wraps all entries in one possibleofficetypes element, which is the node shape
    ''' loadfromXMLnode expects.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean

        Try
            xmlWriter.WriteStartElement("possibleofficetypes")
            For i As Integer = 0 To possibleOffices.Count - 1
                possibleOffices(i).saveAsXMLnode(xmlWriter)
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

    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean

        Try

            Dim current As Xml.XmlNode
            Dim item As clsPossibleOfficeType

            ' Only direct children are visited. Any other element name is logged and skipped, and
            ' the load still returns True.
            For Each current In node.ChildNodes
                Select Case current.Name

                    Case "possibleofficetype"
                        item = New clsPossibleOfficeType(current)
                        ' A faulty entry marks the whole list as in error but does not stop the
                        ' remaining entries from loading.
                        If item.hasError Then
                            hasError = True
                        Else
                            ' For example, children with text A, B, A give two entries, A and B;
                            ' the second A is dropped.
                            If doesOfficeExist(item.officeAbbr) = False Then
                                possibleOffices.Add(item)
                            End If
                        End If


                    Case Else
                        MyLog.NewError("clsPossibleOfficeTypes.loadfromXMLnode: Invalid node name found:" & current.Name)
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
    ''' A linear scan comparing abbreviations with =, called only while loading.
    ''' </summary>
    Private Function doesOfficeExist(ByVal office As String) As Boolean
        For i As Integer = 0 To possibleOffices.Count - 1
            If possibleOffices(i).officeAbbr = office Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The same scan as doesOfficeExist, made public for callers; an empty list makes every
    ''' abbreviation impossible.
    ''' </summary>
    Function isOfficePossible(ByVal abbr As String) As Boolean

        For i As Integer = 0 To possibleOffices.Count - 1
            If possibleOffices(i).officeAbbr = abbr Then Return True
        Next

        Return False
    End Function


End Class
