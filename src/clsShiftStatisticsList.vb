''' <summary>
''' Holds named groups of office-type and shift-type pairs and round-trips them through nested XML:
''' a shiftstatisticsblocks element holds shiftstatisticsblock elements with a name attribute, and
''' each of those holds officeshift elements with officetype and shifttype attributes. Loading runs
''' top-down, with each level building the level below from its child nodes through that class's XML
''' constructor; a child whose hasError is set is left out, and its parent's hasError is set
''' instead. Saving follows the same path, with each level writing its own element around its
''' children. The copy constructors at each level build fresh child objects, so a copy shares no
''' list or block with its source.
''' </summary>
Public Class clsShiftStatisticsList
    Public Property hasError As Boolean
    Public Property shiftStatisticsList As List(Of clsShiftStatistics)


    Public Sub New() 'default constructor
        shiftStatisticsList = New List(Of clsShiftStatistics)
    End Sub

    Public Sub New(node As Xml.XmlNode) 'constructor from xml node
        Me.New()
        If loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            hasError = True
        End If
    End Sub

    ''' <summary>
    ''' Each group is rebuilt through the clsShiftStatistics copy constructor, which in turn
    ''' rebuilds its office blocks one by one.
    ''' </summary>
    Public Sub New(anotherclass As clsShiftStatisticsList) 'constructor to make a copy
        Me.New()
        hasError = anotherclass.hasError
        For ii = 0 To anotherclass.shiftStatisticsList.Count - 1
            shiftStatisticsList.Add(New clsShiftStatistics(anotherclass.shiftStatisticsList(ii)))
        Next
    End Sub

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("shiftstatisticsblocks")
            ' The children's Boolean results are not checked; each child catches and logs its own
            ' exceptions, so this returns True unless writing the outer element itself throws.
            For ii = 0 To shiftStatisticsList.Count - 1
                shiftStatisticsList(ii).saveAsXMLnode(xmlWriter)
            Next
            xmlWriter.WriteEndElement()

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsShiftStatisticsList.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        ' Load from xml node
        Try
            ' The node given must be the shiftstatisticsblocks element; unknown child names are
            ' logged and skipped, and the load still returns True.
            For Each curxmlnode As Xml.XmlNode In node.ChildNodes
                Select Case curxmlnode.Name
                    Case "shiftstatisticsblock"
                        Dim new_ShiftStatistics = New clsShiftStatistics(curxmlnode)
                        ' A group that failed to load is dropped rather than kept half-filled;
                        ' only this list's hasError records it, and reading continues with the
                        ' next sibling.
                        If new_ShiftStatistics.hasError Then
                            hasError = True
                        Else
                            shiftStatisticsList.Add(new_ShiftStatistics)
                        End If
                    Case Else
                        MyLog.NewError("clsShiftStatisticsList.loadfromXMLnode: Invalid node name found:" & curxmlnode.Name)
                End Select
            Next

            'if everything went fine:
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsShiftStatisticsList.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Dim s As String = ""
        s &= "hasError = " & hasError & "; "
        s &= "List shiftStatisticsList: " & shiftStatisticsList.Count & "; "

        Return s
    End Function

    ''' <summary>
    ''' Identifies one office and shift combination by its two type strings; it has no name and no
    ''' child elements of its own.
    ''' </summary>
    Public Class clsShiftStatisticsOfficeBlock
        Public Property hasError As Boolean
        Public Property officeType As String
        Public Property shiftType As String

        Public Sub New() 'default constructor
        End Sub

        Public Sub New(new_OfficeType As String, new_ShiftType As String) 'constructor
            officeType = new_OfficeType
            shiftType = new_ShiftType
        End Sub
        Public Sub New(node As Xml.XmlNode) 'constructor from xml node
            Me.New()
            If loadfromXMLnode(node) = False Then
                MyLog.NewError("Error reading from xml node.")
                hasError = True
            End If
        End Sub

        Public Sub New(anotherclass As clsShiftStatisticsOfficeBlock) 'constructor to make a copy
            Me.New()
            hasError = anotherclass.hasError
            officeType = anotherclass.officeType
            shiftType = anotherclass.shiftType
        End Sub

        ''' <summary>
        ''' Compares only the two type strings, not hasError; under VB string comparison a Nothing
        ''' value counts as equal to an empty string.
        ''' </summary>
        Public Function isEqualTo(anotherclass As clsShiftStatisticsOfficeBlock) As Boolean
            If officeType <> anotherclass.officeType Then Return False
            If shiftType <> anotherclass.shiftType Then Return False

            Return True
        End Function
        ''' <summary>
        ''' Same test as isEqualTo, but against an agent shift's officetype and shifttype;
        ''' containsAgentShift uses it to match a shift to a group.
        ''' </summary>
        Public Function isEqualToAgentShift(ash As clsAgentShift) As Boolean
            If officeType <> ash.officetype Then Return False
            If shiftType <> ash.shifttype Then Return False

            Return True
        End Function

        Public Overrides Function ToString() As String
            Dim s As String = ""
            s &= "hasError = " & hasError & "; "
            s &= "officeType = " & officeType & "; "
            s &= "shiftType = " & shiftType & "; "
            Return s
        End Function


        ''' <summary>
        ''' Writes an empty officeshift element that carries both types as attributes, which is the
        ''' shape loadfromXMLnode reads back.
        ''' </summary>
        Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
            Try
                xmlWriter.WriteStartElement("officeshift")
                xmlWriter.WriteAttributeString("officetype", officeType)
                xmlWriter.WriteAttributeString("shifttype", shiftType)
                xmlWriter.WriteEndElement()

                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsShiftStatisticsOfficeBlock.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function
        Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
            ' Load from xml node
            Try
                ' Only attributes are read, and child nodes of an officeshift element are ignored;
                ' an attribute that never appears leaves its field Nothing.
                For iattrib As Integer = 0 To node.Attributes.Count - 1
                    Select Case node.Attributes(iattrib).Name
                        Case "officetype"
                            officeType = node.Attributes(iattrib).InnerText
                        Case "shifttype"
                            shiftType = node.Attributes(iattrib).InnerText
                        Case Else
                            MyLog.NewError("clsShiftStatisticsOfficeBlock.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(iattrib).Name)
                    End Select
                Next

                'if everything went fine:
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsShiftStatisticsOfficeBlock.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function
    End Class
    ''' <summary>
    ''' One named group of office blocks; name comes either from the XML or from generateName, which
    ''' rebuilds it from the blocks.
    ''' </summary>
    Public Class clsShiftStatistics
        Public Property hasError As Boolean
        Public Property name As String
        Public Property shiftStatisticsOfficeBlocks As List(Of clsShiftStatisticsOfficeBlock)


        Public Sub New() 'default constructor
            shiftStatisticsOfficeBlocks = New List(Of clsShiftStatisticsOfficeBlock)
        End Sub

        Public Sub New(node As Xml.XmlNode) 'constructor from xml node
            Me.New()
            If loadfromXMLnode(node) = False Then
                MyLog.NewError("Error reading from xml node.")
                hasError = True
            End If
        End Sub

        Public Sub New(anotherclass As clsShiftStatistics) 'constructor to make a copy
            Me.New()
            hasError = anotherclass.hasError
            name = anotherclass.name

            For ii = 0 To anotherclass.shiftStatisticsOfficeBlocks.Count - 1
                shiftStatisticsOfficeBlocks.Add(New clsShiftStatisticsOfficeBlock(anotherclass.shiftStatisticsOfficeBlocks(ii)))
            Next
        End Sub

        Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
            Try
                xmlWriter.WriteStartElement("shiftstatisticsblock")
                ' The name is written before any child element because XmlWriter attributes must
                ' come before the element's content.
                xmlWriter.WriteAttributeString("name", name)
                For ii = 0 To shiftStatisticsOfficeBlocks.Count - 1
                    shiftStatisticsOfficeBlocks(ii).saveAsXMLnode(xmlWriter)
                Next
                xmlWriter.WriteEndElement()

                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsShiftStatistics.saveAsXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function
        Private Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
            ' Load from xml node
            Try
                ' Attributes are read first, then officeshift children; both loops log unknown
                ' names and carry on instead of failing.
                For iattrib As Integer = 0 To node.Attributes.Count - 1
                    Select Case node.Attributes(iattrib).Name
                        Case "name"
                            name = node.Attributes(iattrib).InnerText
                        Case Else
                            MyLog.NewError("clsShiftStatistics.loadfromXMLnode: Invalid attribute name found:" & node.Attributes(iattrib).Name)
                    End Select
                Next

                For Each ShiftStatisticsOfficeBlocksXMLnode As Xml.XmlNode In node.ChildNodes
                    Select Case ShiftStatisticsOfficeBlocksXMLnode.Name
                        Case "officeshift"
                            Dim new_OfficeBlock = New clsShiftStatisticsOfficeBlock(ShiftStatisticsOfficeBlocksXMLnode)
                            ' A failed office block is left out and sets this group's hasError,
                            ' and that flag in turn makes clsShiftStatisticsList drop the whole
                            ' group while loading.
                            If new_OfficeBlock.hasError Then
                                hasError = True
                            Else
                                shiftStatisticsOfficeBlocks.Add(new_OfficeBlock)
                            End If

                        Case Else
                            MyLog.NewError("clsShiftStatistics.loadfromXMLnode: Invalid attribute name found:" & ShiftStatisticsOfficeBlocksXMLnode.Name)
                    End Select
                Next

                'if everything went fine:
                Return True
            Catch ex As Exception
                MyLog.NewError("Function: clsShiftStatistics.loadfromXMLnode" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Scans the blocks in list order and stops at the first one matching the agent shift's
        ''' office and shift type; an empty group returns False.
        ''' </summary>
        Public Function containsAgentShift(ByRef ash As clsAgentShift) As Boolean
            For ii = 0 To shiftStatisticsOfficeBlocks.Count - 1
                If shiftStatisticsOfficeBlocks(ii).isEqualToAgentShift(ash) Then Return True
            Next
            Return False
        End Function

        Public Function getFullDescription() As String
            ' An empty group gives "-" rather than an empty string.
            If shiftStatisticsOfficeBlocks.Count = 0 Then Return "-"

            ' The first description starts the text and each later one is appended after a line
            ' break, so two blocks give two lines with no trailing break.
            Dim txt As String = mysett.officetypes.getFullOfficeShiftDescription(shiftStatisticsOfficeBlocks(0).officeType, _
                shiftStatisticsOfficeBlocks(0).shiftType)
            For ii = 1 To shiftStatisticsOfficeBlocks.Count - 1
                txt &= vbNewLine & mysett.officetypes.getFullOfficeShiftDescription(shiftStatisticsOfficeBlocks(ii).officeType, _
                    shiftStatisticsOfficeBlocks(ii).shiftType)
            Next
            Return txt
        End Function
        Public Sub generateName()
            Dim tmpList As New List(Of String)
            For ii = 0 To shiftStatisticsOfficeBlocks.Count - 1
                tmpList.Add(mysett.officetypes.getOfficeShiftDisplayString(shiftStatisticsOfficeBlocks(ii).officeType, _
                    shiftStatisticsOfficeBlocks(ii).shiftType))
            Next

            ' Rebuilds name from the display strings of all blocks in list order and overwrites
            ' any name loaded from XML; with no blocks, the list passed on is empty.
            name = getStringFromListOfString(tmpList)
        End Sub

        Public Overrides Function ToString() As String
            Dim s As String = ""
            s &= "hasError = " & hasError & "; "
            s &= "List shiftStatisticsOfficeBlocks: " & shiftStatisticsOfficeBlocks.Count & "; "

            Return s
        End Function

    End Class

End Class
