''' <summary>
''' Pairs an office type with a shift type as one alternative inside a clsDailyRequirement, and
''' stores them as the office and shift attributes of a dailyrequirementoption element. An option is
''' created from two strings, from an XML node through loadfromXMLnode, or copied from another
''' option. A load that throws sets hasError. display gives the compact office[shift] form, the same
''' form clsDailyRequirement.ToString builds for each of its options.
''' </summary>
Public Class clsDailyRequirementOption
    Public Property hasError As Boolean = False
    Public Property officetype As String
    Public Property shifttype As String

    Public Sub New()

    End Sub

    Public Sub New(newOfficeType As String, newShiftType As String)
        Me.New()
        officetype = newOfficeType
        shifttype = newShiftType
    End Sub

    ''' <summary>
    ''' Routes the node through loadfromXMLnode and marks the option with hasError when that returns
    ''' False. The parent requirement then leaves the option out of its list.
    ''' </summary>
    Public Sub New(node As Xml.XmlNode)
        Me.New()

        If (Not loadfromXMLnode(node)) Then
            MyLog.NewError("clsRequirementOption.New: Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Copies hasError together with both type strings, so a copied option keeps the load status of
    ''' its source.
    ''' </summary>
    Public Sub New(anotherClass As clsDailyRequirementOption)
        Me.New()

        hasError = anotherClass.hasError
        officetype = anotherClass.officetype
        shifttype = anotherClass.shifttype
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("dailyrequirementoption")
            ' Writes officetype and shifttype under the names office and shift, which are the
            ' names loadfromXMLnode matches when reading back.
            xmlWriter.WriteAttributeString("office", officetype)
            xmlWriter.WriteAttributeString("shift", shifttype)
            xmlWriter.WriteEndElement() 'from dailyrequirementoption
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' Only attributes are read; child nodes are not examined. Unknown attribute names are
            ' logged but do not fail the load. A missing office or shift attribute leaves its
            ' field as Nothing.
            For i As Integer = 0 To node.Attributes.Count - 1
                Select Case (node.Attributes(i).Name)
                    Case "office"
                        officetype = node.Attributes(i).InnerText
                    Case "shift"
                        shifttype = node.Attributes(i).InnerText
                    Case Else
                        MyLog.NewError("clsRequirementOption.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(i).Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function getShiftTypeString() As String
        Dim txt As String = ""
        If shifttype.Count > 0 Then
            txt = shifttype(0)
            For i As Integer = 1 To shifttype.Count - 1
                txt &= ";" & shifttype(i)
            Next
        End If
        Return txt
    End Function

    Public Function getShiftTypeStringWithOr() As String
        Dim txt As String = ""
        If shifttype.Count > 0 Then
            txt = shifttype(0)
            For i As Integer = 1 To shifttype.Count - 1
                txt &= " or " & shifttype(i)
            Next
        End If
        Return txt
    End Function

    Public Overrides Function ToString() As String
        Return "Reqirement option: Officetype: " & officetype & ", shifttype: " & getShiftTypeStringWithOr()
    End Function

    Public Function display() As String
        Return officetype & "[" & shifttype & "]"
    End Function
End Class
