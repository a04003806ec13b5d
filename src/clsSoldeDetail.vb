''' <summary>
''' Holds one balance entry of a given kind as two integer amounts, an old one and a new one. An
''' instance is built from a type, from an XML element read by loadfromXMLnode, or from another
''' instance, which can be rolled forward so that the previous new amount becomes the old one.
''' saveAsXMLnode writes the same name, oldamount and newamount attributes that the loader reads,
''' and stores the type as its text from soldetypeStr. getSolde and setSolde reach either amount
''' through SoldeAmountType, while updateOldSolde moves both amounts together.
''' </summary>
Public Class clsSoldeDetail

    Public Enum SoldeAmountType
        SoldeAmountType_Old = 0
        SoldeAmountType_New = 1
    End Enum


    Public Enum SoldeType
        SoldeType_Cet = 0
        SoldeType_Conge = 1
        SoldeType_YearlyCet = 2
    End Enum

    ''' <summary>
    ''' Indexed by the numeric SoldeType value, so the order must stay cet, conge, yearlyCet to
    ''' match the enum. The loader turns a name back into a type by its index here, and the writer
    ''' and ToString look the name up by the type.
    ''' </summary>
    Public soldetypeStr() As String = {"cet", "conge", "yearlyCet"}

    Public Property hasError() As Boolean = False
    Public Property type As SoldeType
    Public Property oldAmount As Integer = 0
    Public Property newAmount As Integer = 0

    Sub New()

    End Sub

    Sub New(ByVal newType As SoldeType)
        Me.New()
        Me.type = newType
    End Sub

    Sub New(ByVal newType As Integer)
        Me.New()
        Me.type = newType
    End Sub

    ''' <summary>
    ''' A load that throws is logged and sets hasError; amounts read before the failure keep their
    ''' values.
    ''' </summary>
    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New()
        If Not loadfromXMLnode(node) Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub

    ''' <summary>
    ''' With shiftValues the copy starts a new period: a source with old 10 and new 15 gives old 15
    ''' and new 0. Without it both amounts are copied as they are.
    ''' </summary>
    Public Sub New(ByVal anotherClass As clsSoldeDetail, Optional ByVal shiftValues As Boolean = False)
        Me.New()
        Me.hasError = anotherClass.hasError
        Me.type = anotherClass.type
        If shiftValues Then
            Me.oldAmount = anotherClass.newAmount
            Me.newAmount = 0
        Else
            Me.oldAmount = anotherClass.oldAmount
            Me.newAmount = anotherClass.newAmount
        End If
    End Sub

    ''' <summary>
    ''' An unknown type name or attribute name is only logged, and the method still returns True
    ''' with that type or amount unchanged. A non-numeric amount makes CInt throw, which returns
    ''' False.
    ''' </summary>
    Public Function loadfromXMLnode(ByVal node As Xml.XmlNode) As Boolean
        Try
            Dim xmlattr As Xml.XmlAttribute
            Dim isFound As Boolean
            Dim i As Integer
            For Each xmlattr In node.Attributes
                Select Case xmlattr.Name
                    Case "name"
                        isFound = False
                        For i = 0 To Me.soldetypeStr.GetUpperBound(0)
                            If xmlattr.InnerText = Me.soldetypeStr(i) Then
                                Me.type = i
                                isFound = True
                            End If
                        Next
                        If Not isFound Then MyLog.NewError("clsSoldeDetail.loadfromXMLnode: Invalid solde type description name found:" & xmlattr.InnerText)
                    Case "oldamount"
                        Me.oldAmount = CInt(xmlattr.InnerText)
                    Case "newamount"
                        Me.newAmount = CInt(xmlattr.InnerText)
                    Case Else
                        MyLog.NewError("clsSoldeDetail.loadfromXMLnode: Invalid node name found:" & xmlattr.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: clsSoldeDetail.loadfromXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("soldedetail")
            xmlWriter.WriteAttributeString("name", Replace(soldetypeStr(Me.type), "hours", "cet"))
            xmlWriter.WriteAttributeString("oldamount", Me.oldAmount.ToString("0"))
            xmlWriter.WriteAttributeString("newamount", Me.newAmount.ToString("0"))
            xmlWriter.WriteEndElement()
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any value outside the two enum members reads as 0.
    ''' </summary>
    Public Function getSolde(ByVal soldeAmountType As SoldeAmountType) As Integer
        Select Case soldeAmountType
            Case SoldeAmountType.SoldeAmountType_New
                Return Me.newAmount
            Case SoldeAmountType.SoldeAmountType_Old
                Return Me.oldAmount
            Case Else
                Return 0
        End Select
    End Function

    Public Sub setSolde(ByVal soldeAmountType As SoldeAmountType, ByVal newValue As Integer)
        Select Case soldeAmountType
            Case SoldeAmountType.SoldeAmountType_New
                Me.newAmount = newValue
            Case SoldeAmountType.SoldeAmountType_Old
                Me.oldAmount = newValue
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the gap between the two amounts: with old 10 and new 15, setting old to 12 gives a
    ''' delta of 2, so new becomes 17.
    ''' </summary>
    Public Sub updateOldSolde(ByVal newValue As Integer)
        Dim delta As Integer = newValue - Me.oldAmount
        Me.oldAmount = newValue
        Me.newAmount += delta
    End Sub

    Public Overrides Function ToString() As String
        Return "type " & Me.soldetypeStr(Me.type) & " , old amount: " & Me.oldAmount & ", new Amount: " & Me.newAmount
    End Function

End Class
