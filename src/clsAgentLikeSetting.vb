' Holds one code with an integer opinion and maps it to an agentlikesetting XML element with code
' and opinion attributes. clsAgentLikeSettingsList builds and writes these, and a failure to read
' a node is reported through hasError.
Option Strict On

Imports System.Xml

Public Class clsAgentLikeSetting
    Public Property hasError As Boolean
    Public Property code As String
    Public Property opinion As Integer

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Missing attributes leave code as Nothing and opinion as 0.
    ''' </summary>
    Public Sub New(node As XmlNode)
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(anotherclass As clsAgentLikeSetting)
        Me.New()
        hasError = anotherclass.hasError
        code = anotherclass.code
        opinion = anotherclass.opinion
    End Sub

    ''' <summary>
    ''' opinion is written as decimal text, so -1 becomes opinion="-1" and reads back as -1.
    ''' </summary>
    Public Function saveAsXMLnode(ByRef xmlWriter As XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("agentlikesetting")
            xmlWriter.WriteAttributeString("code", code)
            xmlWriter.WriteAttributeString("opinion", CStr(opinion))
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentLikeSetting.saveAsXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' CInt rounds numeric text to even, so "2.5" reads as 2 and "3.5" as 4; text that is not a
    ''' number throws, and the method returns False.
    ''' </summary>
    Private Function loadfromXMLnode(node As XmlNode) As Boolean
        Try
            For ctr As Integer = 0 To node.Attributes.Count - 1
                Select Case node.Attributes(ctr).Name
                    Case "code"
                        code = node.Attributes(ctr).InnerText
                    Case "opinion"
                        opinion = CInt(node.Attributes(ctr).InnerText)
                    Case Else
                        'ignore
                        MyLog.NewError("clsAgentLikeSetting.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(ctr).Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsAgentLikeSetting.loadfromXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Logging string listing both fields and the error flag.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String = ""
        result &= "hasError = " & CStr(hasError) & "; "
        result &= "code = " & code & "; "
        result &= "opinion = " & CStr(opinion) & "; "
        Return result
    End Function

End Class
