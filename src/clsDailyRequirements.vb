''' <summary>
''' Groups a list of clsDailyRequirement entries under a name and an abbreviation, and stores them
''' as a dailyrequirements element. Loading reads the two attributes first, then builds each
''' dailyrequirement child through that class's XML constructor, keeping only the children that load
''' without error. Saving writes the attributes, then an XML comment, then each requirement in list
''' order. The copy constructor clones every requirement, and through it every option beneath.
''' </summary>
Public Class clsDailyRequirements
    Public Property hasError As Boolean = False
    Public Property name As String = ""
    Public Property abreviation As String = ""
    Public Property requirement As List(Of clsDailyRequirement)

    Public Sub New()
        requirement = New List(Of clsDailyRequirement)
    End Sub

    Public Sub New(node As Xml.XmlNode)
        Me.New()

        If (Not loadfromXMLnode(node)) Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    Public Sub New(anotherClass As clsDailyRequirements)
        Me.New()

        Me.hasError = anotherClass.hasError
        Me.name = anotherClass.name
        Me.abreviation = anotherClass.abreviation
        For i As Integer = 0 To anotherClass.requirement.Count - 1
            Me.requirement.Add(New clsDailyRequirement(anotherClass.requirement(i)))
        Next
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("dailyrequirements")
            xmlWriter.WriteAttributeString("name", name)
            xmlWriter.WriteAttributeString("abreviation", abreviation)

            ' Because the loader skips #comment nodes, this comment does not cause an invalid-node
            ' log when the file is read back.
            xmlWriter.WriteComment("The complete list of all the daily requirements")
            For i As Integer = 0 To requirement.Count - 1
                requirement(i).saveAsXMLnode(xmlWriter)
            Next

            xmlWriter.WriteEndElement() 'from dailyrequirements
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDailyRequirement.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            ' Unknown attributes are only logged. A missing name or abreviation keeps its default
            ' empty string.
            For Each attribute As Xml.XmlAttribute In node.Attributes
                Select Case attribute.Name
                    Case "name"
                        name = attribute.InnerText
                    Case "abreviation"
                        abreviation = attribute.InnerText
                    Case Else
                        MyLog.NewError("clsDailyRequirement.loadfromXMLnode: Invalid attribute name found:" & attribute.Name)
                End Select
            Next

            For Each NewNode As Xml.XmlNode In node.ChildNodes
                Select Case (NewNode.Name)
                    ' Comment nodes fall into this empty case and are passed over without logging.
                    Case "#comment"
                    Case "dailyrequirement"
                        Dim newRequirement As New clsDailyRequirement(NewNode)
                        ' A requirement that failed to load is left out of the list but flags this
                        ' collection with hasError. The remaining children still load, and the
                        ' function still returns True.
                        If newRequirement.hasError Then
                            hasError = True
                        Else
                            requirement.Add(newRequirement)
                        End If
                    Case Else
                        MyLog.NewError("clsDailyRequirement.loadfromXMLnode: Invalid node name found:" & NewNode.Name)
                End Select
            Next

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsDailyRequirementloadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function areRequirementsMet(agentshifts As clsAgentShiftList) As String
        Return ""
    End Function

    Public Overrides Function ToString() As String
        ' Example: name Week, abreviation W and three requirements give "Week(W), requirements
        ' count: 3".
        Return name & "(" & abreviation & "), requirements count: " & requirement.Count
    End Function
End Class
