' Keeps the list of clsAgentLikeSetting entries and converts it to and from an agentlikesettings
' XML element. It reads and writes only that element, so a caller must place it inside a larger
' document. Each child element becomes an entry through the clsAgentLikeSetting XmlNode
' constructor, and saving writes each entry back in list order.
Option Strict On

Imports System.Xml


Public Class clsAgentLikeSettingsList
    Public Property hasError As Boolean
    Public Property likeSetting As List(Of clsAgentLikeSetting)

    Public Sub New()
        likeSetting = New List(Of clsAgentLikeSetting)
    End Sub

    Public Sub New(node As XmlNode)
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Deep copy: every entry is duplicated through its copy constructor.
    ''' </summary>
    Public Sub New(anotherclass As clsAgentLikeSettingsList)
        Me.New()
        hasError = anotherclass.hasError
        For ctr As Integer = 0 To anotherclass.likeSetting.Count - 1
            likeSetting.Add(New clsAgentLikeSetting(anotherclass.likeSetting(ctr)))
        Next
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("agentlikesettings")
            ' This comment comes back as a #comment child, which loadfromXMLnode skips, so a save
            ' followed by a load yields the same entries.
            xmlWriter.WriteComment("The complete list of all like settings")
            For ctr As Integer = 0 To likeSetting.Count - 1
                likeSetting(ctr).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentLikeSettingsList.saveAsXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Entries are appended to the existing list; any entry whose own load failed is left out and
    ''' sets hasError, while the method still returns True. Unknown child names are only logged.
    ''' </summary>
    Public Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For Each onenode As XmlNode In node.ChildNodes
                Select Case onenode.Name
                    Case "#comment"
                        'Ignore
                    Case "agentlikesetting"
                        Dim newlikeSetting As New clsAgentLikeSetting(onenode)
                        If newlikeSetting.hasError = True Then
                            'There is nothing to add
                            hasError = True
                        Else
                            likeSetting.Add(newlikeSetting)
                        End If
                    Case Else
                        MyLog.NewError("clsAgentLikeSettingsList.loadfromXMLnode: Invalid node name found:" & onenode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentLikeSettingsList.loadfromXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows only the entry count, not the entries.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String = ""
        result &= "hasError = " & CStr(hasError) & "; "
        result &= "List likeSetting: " & CStr(likeSetting.Count) & "; "
        Return result
    End Function

End Class
