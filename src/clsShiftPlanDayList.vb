' Holds the ordered list of shift plan days and reads and writes it as a "days" XML element with
' one "day" child per entry. Loading builds each day from its element and keeps only the days that
' loaded without error, flagging the list for the others. Copying builds a new day from each
' source day.
Option Explicit On
Option Strict On
Public Class clsShiftPlanDayList

#Region "Propeties"
    Private _hasError As Boolean = False
    Public Property hasError() As Boolean
        Get
            Return _hasError
        End Get
        Set(ByVal value As Boolean)
            _hasError = value
        End Set
    End Property

    Private _days As List(Of clsShiftPlanDay)
    Public Property days() As List(Of clsShiftPlanDay)
        Get
            Return _days
        End Get
        Set(ByVal value As List(Of clsShiftPlanDay))
            _days = value
        End Set
    End Property
#End Region

#Region "Constructors"

    Public Sub New()
        Me.days = New List(Of clsShiftPlanDay)
    End Sub


    Public Sub New(ByVal node As Xml.XmlNode)
        Me.New
        ' This sets hasError only when loadfromXMLnode itself throws; a rejected day sets the flag
        ' inside loadfromXMLnode instead.
        If Me.loadfromXMLnode(node) = False Then
            MyLog.NewError("Error reading from xml node.")
            Me.hasError = True
        End If
    End Sub


    Public Sub New(ByVal anotherClass As clsShiftPlanDayList)
        Me.New
        Me.hasError = anotherClass.hasError
        For j As Integer = 0 To anotherClass.days.Count - 1
            ' Each day is copied with the clsShiftPlanDay copy constructor, so the new list holds
            ' distinct day objects in the same order.
            Me.days.Add(New clsShiftPlanDay(anotherClass.days(j)))
        Next

    End Sub
#End Region

#Region "Functions"
    'saves the class to an xml-file
    Public Function saveAsXMLnode(ByRef xmlWriter As Xml.XmlTextWriter) As Boolean
        Try
            xmlWriter.WriteStartElement("days") 'start element

            For i As Integer = 0 To Me.days.Count - 1
                ' Days are written in list order and loadfromXMLnode reads them back in document
                ' order, so the order survives a save and reload.
                Me.days.Item(i).saveAsXMLnode(xmlWriter)
            Next


            xmlWriter.WriteEndElement() 'end element

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: saveAsXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try

    End Function

    Public Function loadfromXMLnode(node As Xml.XmlNode) As Boolean
        Try
            For Each subnode As Xml.XmlNode In node.ChildNodes
                Select Case subnode.Name

                    Case "day"
                        Dim newDay As New clsShiftPlanDay(subnode)
                        ' A day whose own load failed is left out, but the list is flagged and the
                        ' loop goes on, so the function still returns True.
                        If newDay.hasError Then
                            Me.hasError = True
                        Else
                            Me.days.Add(newDay)
                        End If

                    Case Else
                        MyLog.NewError("clsShiftPlanDayList.loadfromXMLnode: Invalid node name found:" & subnode.Name)
                End Select
            Next
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: loadfromXMLnode" & vbCrLf & _
                              ex.Message & vbCrLf & _
                              ex.StackTrace)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Return "Shift plan days count: " & CStr(Me.days.Count)
    End Function

#End Region

End Class
