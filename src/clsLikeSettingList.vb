''' <summary>
''' This class holds the list of like settings.
''' </summary>
''' <remarks></remarks>
Public Class clsLikeSettingList
    ''' <summary>
    ''' hasError is set when any entry failed to load; the list then holds only the entries that
    ''' loaded.
    ''' </summary>
    Public Property hasError As Boolean
    Public Property likeSetting As List(Of clsLikeSetting)

    ''' <summary>
    ''' Standard constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The other constructors chain here first, so likeSetting is never Nothing when loading or
        ' copying starts.
        likeSetting = New List(Of clsLikeSetting)
    End Sub

    ''' <summary>
    ''' Reading from an xml node.
    ''' </summary>
    ''' <param name="node">XML node to load from.</param>
    Public Sub New(node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(anotherclass As clsLikeSettingList)
        Me.New()
        Me.hasError = anotherclass.hasError
        Dim iClass As Integer
        For iClass = 0 To anotherclass.likeSetting.Count - 1
            ' Each entry is rebuilt through the clsLikeSetting copy constructor, so the copy holds
            ' its own objects.
            Me.likeSetting.Add(New clsLikeSetting(anotherclass.likeSetting(iClass)))
        Next
    End Sub
    ''' <summary>
    ''' Saves the class to xml. This function generates the identifiing part of xml: likesettings
    ''' And it calls the class element for each setting.
    ''' </summary>
    ''' <param name="xmlWriter">write xml to this xmlWriter.</param>
    ''' <returns>true = OK</returns>
    ''' <remarks></remarks>
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("likesettings")
            xmlWriter.WriteComment("The complete list of all like settings")
            Dim iLike As Integer
            For iLike = 0 To likeSetting.Count - 1
                likeSetting(iLike).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsLikeSettingList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the settings from a xmlnode.
    ''' </summary>
    ''' <param name="node">element of xml file to load from.</param>
    ''' <returns>true=loaded allright, false = error.</returns>
    ''' <remarks></remarks>
    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' Entries are appended to the current list. A broken entry is dropped and flagged, and
            ' loading continues with the next one.
            For Each element As Xml.XmlNode In node.ChildNodes
                Dim currentlikeSetting As clsLikeSetting 'temporary class used for loading.
                Select Case element.Name
                    Case "#comment"
                    Case "likesetting"
                        currentlikeSetting = New clsLikeSetting(element) 'Create new like setting.
                        If currentlikeSetting.hasError Then 'Only add the like setting if the load went ok.
                            hasError = True
                        Else
                            likeSetting.Add(currentlikeSetting)
                        End If
                    Case Else
                        MyLog.NewError("clsLikeSettingList.loadfromXMLnode: Invalid node name found:" & element.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsLikeSettingList.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looksup a like setting based on the code.
    ''' </summary>
    ''' <param name="queryCode">Code to search for.</param>
    ''' <returns>Index of the code, negative if not found.</returns>
    ''' <remarks></remarks>
    Public Function getLikeSettingIndex(queryCode As String) As Integer
        ' Codes are meant to be unique, but loading does not enforce it; with duplicates the first
        ' match wins. VB string comparison treats Nothing as "", so an entry without a code
        ' attribute matches an empty query. Returns -1 when not found.
        Dim ilike As Integer = 0
        For ilike = 0 To likeSetting.Count - 1
            If likeSetting(ilike).code = queryCode Then
                Return ilike
            End If
        Next
        Return -1
    End Function

    Public Overrides Function ToString() As String
        Dim s As String = ""
        s = s & "hasError = " & hasError & "; "
        s = s & "List likeSetting: " & likeSetting.Count & "; "
        Return s
    End Function
End Class
