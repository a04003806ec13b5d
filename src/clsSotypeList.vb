Option Explicit On
Option Strict On

Imports System.Xml

''' <summary>
''' Master list of special occurrence types, looked up by name or abbreviation.
''' </summary>
Public Class clsSotypeList
    Public Property hasError As Boolean
    Public Property soTypes As List(Of clsSotype)

#Region "Construction"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        soTypes = New List(Of clsSotype)
    End Sub

    ''' <summary>
    ''' Construct with XML node
    ''' </summary>
    Public Sub New(node As XmlNode)
        ' Runs the default constructor first, so soTypes is never Nothing, even when loading
        ' fails.
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub


    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    '''<param name="anotherclass">Right hand side list to be copied to this object</param>
    Public Sub New(ByVal anotherclass As clsSotypeList)
        ' Builds new clsSotype objects from the source entries. Adding or removing entries here
        ' leaves the source list unchanged.
        Me.New()
        hasError = anotherclass.hasError

        For idx As Integer = 0 To anotherclass.soTypes.Count - 1
            soTypes.Add(New clsSotype(anotherclass.soTypes.Item(idx)))
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Expects the "specialoccurrencetypes" wrapper element and reads its children. Appends without
    ''' clearing. Rejected entries and unknown nodes are logged or flagged, and the method still
    ''' returns True.
    ''' </summary>
    Public Function loadfromXMLnode(node As System.Xml.XmlNode) As Boolean
        Try
            For Each sub1 As Xml.XmlNode In node.ChildNodes
                Select Case sub1.Name
                    Case "#comment"
                    Case "specialoccurrencetype"
                        Dim so As New clsSotype(sub1)
                        If so.hasError Then
                            Me.hasError = True
                        Else
                            soTypes.Add(so)
                        End If
                    Case Else
                        MyLog.NewError("clsSotypeList.loadfromXMLnode: Invalid node name found:" & sub1.Name)
                End Select
            Next
            Return True

        Catch ex As Exception
            MyLog.NewError("Function: clsSotypeList.loadfromXMLnode" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            ' The wrapper element whose children loadfromXMLnode reads back.
            xmlWriter.WriteStartElement("specialoccurrencetypes")

            For index As Integer = 0 To soTypes.Count - 1
                soTypes.Item(index).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()

            Return True

        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine &
                           ex.Message & vbNewLine &
                           ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Get a So type from the master list of So types.
    ''' </summary>
    ''' <param name="queryString">Either the name or the abbreviation</param>
    ''' <returns>Null if not found, else the clsSotype object</returns>
    Public Function getSo(queryString As String) As clsSotype
        ' The first entry whose name or abbreviation equals the query wins. A name that equals
        ' another entry's abbreviation returns whichever comes first. The stored object is
        ' returned, so changes to it change the list.
        For index As Integer = 0 To Me.soTypes.Count - 1
            If Me.soTypes.Item(index).name = queryString Or
               Me.soTypes.Item(index).abbr = queryString Then
                Return soTypes.Item(index)

            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Get an index of a So type from the master list of So types.
    ''' </summary>
    ''' <param name="queryString">Either the name or the abbreviation</param>
    ''' <returns>-1 if not found, else the list index</returns>
    Public Function getSoIndex(queryString As String) As Integer
        ' Uses the same match rule as getSo, so a found index always points at the entry getSo
        ' returns.
        For index As Integer = 0 To Me.soTypes.Count - 1
            If Me.soTypes.Item(index).name = queryString Or
               Me.soTypes.Item(index).abbr = queryString Then
                Return index

            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Get the color value of a So type from the master list of So types.
    ''' </summary>
    ''' <param name="queryString">The name</param>
    ''' <returns>Empty string if not found, else the color value</returns>
    Public Function getcolorString(queryString As String) As String
        For index As Integer = 0 To Me.soTypes.Count - 1
            ' Matches on name only, so an abbreviation returns "". A found entry with an empty
            ' colour value also returns "".
            If Me.soTypes.Item(index).name = queryString Then
                Return soTypes.Item(index).colorValue
            End If
        Next

        Return ""
    End Function

    Public Overrides Function ToString() As String
        Dim theString As String = ""

        theString = theString & "hasError = " & Me.hasError & "; "
        theString = theString & "List soTypes: " & Me.soTypes.Count & "; "

        Return theString
    End Function
End Class
