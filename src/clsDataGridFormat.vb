' Holds the formatting state for a grid: one clsGridCellFormat per cell, kept in the
' two-dimensional cellFormat array indexed by zero-based row and column. The sized constructor
' creates every cell and sets ready to True. It then applies default colors: white background,
' black text and a light yellow tooltip background. The default constructor creates no array and
' leaves ready False, so every setter returns without doing anything. Bulk setters walk the whole
' array; per-cell setters and getters address one cell. The grid-level tooltip properties are
' separate from the per-cell tooltip values, and no method here changes them.
Imports Shift_plan.modGeneral

Public Class clsDataGridFormat

    ' This class realizes a grid with cells which can have an individual text font, text color, and background cell color.
    ' A tool tip for each cell can also be defined (text string and background color).

    Public Class clsGridCellFormat

        ' This class realizes a single table cell inside the grid which can have an individual text font, text color, and background cell color.
        ' A tool tip for each cell can also be defined (text string and background color).

        Public Property hasError As Boolean
        Public Property ishidden As Boolean
        Public Property text As String
        ''' <summary>
        ''' Stays Nothing until setFonts or setCellTextFont gives the cell a font.
        ''' setCellTextFontStyle reads this font, so a font must be set before that method is
        ''' called.
        ''' </summary>
        Public Property textFont As Font
        Public Property textAlignment As HorizontalAlignment
        Public Property foreColor As Color
        Public Property backColor As Color
        Public Property tooltipText As String
        Public Property tooltipBackColor As Color
        Public Property hasWishIndication As Boolean = False
        Public Property hasWish_doc_Indication As Boolean = False
        Public Property hasCCIndication As Boolean = False
        Public Property hasTTIndication As Boolean = False
        Public Property hasBureauIndication As Boolean = False
        Public Property popupSize As System.Drawing.Size

        ''' <summary>
        ''' Leaves every property at its type default: Nothing for text, font and tooltip text,
        ''' False for the flags, and empty colors and size.
        ''' </summary>
        Public Sub New()
            ' do nothing
        End Sub

        ''' <summary>
        ''' Copies all fifteen properties one by one. Font is a reference type, so the copy and the
        ''' source share one Font object, while colors and sizes are structures copied by value.
        ''' </summary>
        Public Sub New(ByVal anotherclass As clsGridCellFormat)
            Me.New()
            hasError = anotherclass.hasError
            text = anotherclass.text
            textFont = anotherclass.textFont
            textAlignment = anotherclass.textAlignment
            foreColor = anotherclass.foreColor
            backColor = anotherclass.backColor
            tooltipText = anotherclass.tooltipText
            tooltipBackColor = anotherclass.tooltipBackColor
            hasWishIndication = anotherclass.hasWishIndication
            hasWish_doc_Indication = anotherclass.hasWish_doc_Indication
            hasCCIndication = anotherclass.hasCCIndication
            ishidden = anotherclass.ishidden
            hasTTIndication = anotherclass.hasTTIndication
            hasBureauIndication = anotherclass.hasBureauIndication
            popupSize = anotherclass.popupSize
        End Sub

        ''' <summary>
        ''' Reports only hasError and text for logging; formatting and the indication flags are left
        ''' out.
        ''' </summary>
        Public Overrides Function toString() As String
            Dim myString As String = ""
            myString &= "hasError = " & hasError & "; "
            myString &= "text = " & text & "; "
            Return myString
        End Function

    End Class

    Public Property hasError As Boolean
    ''' <summary>
    ''' Set True by the sized constructor, or copied from another instance. Each setter checks it
    ''' and silently does nothing while it is False. The getters have no such check.
    ''' </summary>
    Public Property ready As Boolean = False
    ''' <summary>
    ''' Kept for information only. The loops use the array's own upper bounds, so changing this
    ''' property does not resize the grid.
    ''' </summary>
    Public Property rowCount As Integer
    Public Property columnCount As Integer
    Public Property cellFormat() As clsGridCellFormat(,) ' 2-dimensional array of class clsGridCellFormat

    ' properties read by the controller class from the view to set toolTip:
    Public Property tooltipVisible As Boolean
    Public Property tooltipPosition As System.Drawing.Point
    Public Property tooltipSize As System.Drawing.Size
    Public Property tooltipBackColor As Color
    Public Property tooltipText As String
    Public Property hiddenFillColor As Color


    Public Sub New()
        ready = False
    End Sub

    Public Sub New(ByVal rowCount As Integer, ByVal columnCount As Integer)
        Me.New()
        Me.rowCount = rowCount
        Me.columnCount = columnCount
        ' For rowCount 3 and columnCount 7 this gives indices 0..2 by 0..6, which is 21 cells. A
        ' count of 0 gives an upper bound of -1 and an empty array, so the loops below do not run.
        ReDim cellFormat(rowCount - 1, columnCount - 1)
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                ' depoly new objects into the array
                cellFormat(rowindex, columnindex) = New clsGridCellFormat
            Next
        Next
        ' Must come before the three default calls, because each of them returns at once while
        ' ready is False.
        Me.ready = True
        setBackColors(Color.White)
        setForeColors(Color.Black)
        setToolTipBackColors(Color.FromArgb(255, 255, 192))
    End Sub

    Public Sub New(ByVal anotherclass As clsDataGridFormat)
        Me.New()
        Me.hasError = anotherclass.hasError
        Me.ready = anotherclass.ready
        Me.rowCount = anotherclass.rowCount
        Me.columnCount = anotherclass.columnCount
        ' Assigns the array reference, so both instances share the same cell objects. A setCell…
        ' call on either instance shows up in the other.
        Me.cellFormat = anotherclass.cellFormat
        Me.tooltipVisible = anotherclass.tooltipVisible
        Me.tooltipPosition = anotherclass.tooltipPosition
        Me.tooltipSize = anotherclass.tooltipSize
        Me.tooltipBackColor = anotherclass.tooltipBackColor
        Me.tooltipText = anotherclass.tooltipText
        Me.hiddenFillColor = anotherclass.hiddenFillColor
    End Sub

    ''' <summary>
    ''' Like every getter below, this has no ready check and no bounds check. An index outside the
    ''' array throws IndexOutOfRangeException. On an instance from the default constructor,
    ''' cellFormat is Nothing and the call throws NullReferenceException.
    ''' </summary>
    Public Function getCellText(ByVal rowindex As Integer, ByVal columnindex As Integer) As String
        Return cellFormat(rowindex, columnindex).text
    End Function

    Public Function getCellTextFont(ByVal rowindex As Integer, ByVal columnindex As Integer) As Font
        Return cellFormat(rowindex, columnindex).textFont
    End Function

    Public Function getCellTextAlignment(ByVal rowindex As Integer, ByVal columnindex As Integer) As HorizontalAlignment
        Return cellFormat(rowindex, columnindex).textAlignment
    End Function

    Public Function getCellForeColor(ByVal rowindex As Integer, ByVal columnindex As Integer) As Color
        Return cellFormat(rowindex, columnindex).foreColor
    End Function

    Public Function getCellBackColor(ByVal rowindex As Integer, ByVal columnindex As Integer) As Color
        Return cellFormat(rowindex, columnindex).backColor
    End Function

    Public Function getCellToolTipText(ByVal rowindex As Integer, ByVal columnindex As Integer) As String
        Return cellFormat(rowindex, columnindex).tooltipText
    End Function

    Public Function getCellToolTipBackColor(ByVal rowindex As Integer, ByVal columnindex As Integer) As Color
        Return cellFormat(rowindex, columnindex).tooltipBackColor
    End Function

    Public Function hasCellWishIndication(ByVal rowindex As Integer, ByVal columnindex As Integer) As Boolean
        Return cellFormat(rowindex, columnindex).hasWishIndication
    End Function

    Public Function hasCellWish_doc_Indication(ByVal rowindex As Integer, ByVal columnindex As Integer) As Boolean
        Return cellFormat(rowindex, columnindex).hasWish_doc_Indication
    End Function

    Public Function hasCellCCIndication(ByVal rowindex As Integer, ByVal columnindex As Integer) As Boolean
        Return cellFormat(rowindex, columnindex).hasCCIndication
    End Function

    Public Function hasCellTTIndication(ByVal rowindex As Integer, ByVal columnindex As Integer) As Boolean
        Return cellFormat(rowindex, columnindex).hasTTIndication
    End Function

    Public Function hasCellBureauIndication(ByVal rowindex As Integer, ByVal columnindex As Integer) As Boolean
        Return cellFormat(rowindex, columnindex).hasBureauIndication
    End Function

    ''' <summary>
    ''' Returns the default empty Size for cells whose popup size was never set.
    ''' </summary>
    Public Function getcellPopupSize(ByVal rowindex As Integer, ByVal columnindex As Integer) As System.Drawing.Size
        Return cellFormat(rowindex, columnindex).popupSize
    End Function

    Public Function isCellHidden(ByVal rowindex As Integer, ByVal columnindex As Integer) As Boolean
        Return cellFormat(rowindex, columnindex).ishidden
    End Function

    ''' <summary>
    ''' Assigns the same Font object to every cell, so all cells share it. A later per-cell font
    ''' change replaces the reference in that one cell and leaves the shared Font alone.
    ''' </summary>
    Public Sub setFonts(ByVal newFont As Font)
        If Not ready Then Exit Sub
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                cellFormat(rowindex, columnindex).textFont = newFont
            Next
        Next
    End Sub

    Public Sub setAlignments(ByVal newAlignment As HorizontalAlignment)
        If Not ready Then Exit Sub
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                cellFormat(rowindex, columnindex).textAlignment = newAlignment
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets foreColor on every cell; the sized constructor calls it with black.
    ''' </summary>
    Public Sub setForeColors(ByVal newBackcolor As Color)
        If Not ready Then Exit Sub
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                cellFormat(rowindex, columnindex).foreColor = newBackcolor
            Next
        Next
    End Sub

    Public Sub setBackColors(ByVal newBackcolor As Color)
        If Not ready Then Exit Sub
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                cellFormat(rowindex, columnindex).backColor = newBackcolor
            Next
        Next
    End Sub

    Public Sub setToolTipBackColors(ByVal newBackcolor As Color)
        If Not ready Then Exit Sub
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                cellFormat(rowindex, columnindex).tooltipBackColor = newBackcolor
            Next
        Next
    End Sub

    ''' <summary>
    ''' Hides or shows every cell at once; setCellHiddenStatus handles one cell or one column.
    ''' </summary>
    Public Sub setHiddenStatus(ByVal new_isHidden As Boolean)
        If Not ready Then Exit Sub
        Dim rowindex, columnindex As Integer
        For rowindex = 0 To cellFormat.GetUpperBound(0)
            For columnindex = 0 To cellFormat.GetUpperBound(1)
                cellFormat(rowindex, columnindex).ishidden = new_isHidden
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each per-cell setter from here on returns silently when ready is False, but still throws on
    ''' indices outside the array.
    ''' </summary>
    Public Sub setCellText(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newText As String)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).text = newText
    End Sub

    Public Sub setCellTextFont(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newFont As Font)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).textFont = newFont
    End Sub

    ''' <summary>
    ''' Builds a new Font from the cell's current font name and size with the given style, so the
    ''' style replaces rather than adds. A Bold request on an Italic font yields Bold only. The cell
    ''' must already hold a font, otherwise reading textFont.Name throws NullReferenceException.
    ''' </summary>
    Public Sub setCellTextFontStyle(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newFontStyle As FontStyle)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).textFont = New Font(cellFormat(rowindex, columnindex).textFont.Name, cellFormat(rowindex, columnindex).textFont.Size, newFontStyle)
    End Sub

    Public Sub setCellTextAlignment(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newTextAlignment As HorizontalAlignment)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).textAlignment = newTextAlignment
    End Sub

    Public Sub setCellForeColor(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newForeColor As Color)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).foreColor = newForeColor
    End Sub

    Public Sub setCellBackColor(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newBackColor As Color)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).backColor = newBackColor
    End Sub

    Public Sub setCellToolTipText(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newToolTipText As String)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).tooltipText = newToolTipText
    End Sub

    Public Sub setCellToolTipBackColor(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newToolTipBackColor As Color)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).tooltipBackColor = newToolTipBackColor
    End Sub

    Public Sub setCellWishIndication(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newWishIndication As Boolean)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).hasWishIndication = newWishIndication
    End Sub

    Public Sub setCellWish_doc_Indication(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newWish_doc_Indication As Boolean)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).hasWish_doc_Indication = newWish_doc_Indication
    End Sub

    Public Sub setCellCCIndication(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newCCIndication As Boolean)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).hasCCIndication = newCCIndication
    End Sub

    Public Sub setCellTTIndication(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newTTIndication As Boolean)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).hasTTIndication = newTTIndication
    End Sub

    Public Sub setCellBureauIndication(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newBureauIndication As Boolean)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).hasBureauIndication = newBureauIndication
    End Sub

    Public Sub setCellPopupSize(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal newPopupSize As System.Drawing.Size)
        If Not ready Then Exit Sub
        cellFormat(rowindex, columnindex).popupSize = newPopupSize
    End Sub

    Public Sub setCellHiddenStatus(ByVal rowindex As Integer, ByVal columnindex As Integer, ByVal new_isHidden As Boolean)
        If Not ready Then Exit Sub
        ' A row index of -1 means the whole column, so setCellHiddenStatus(-1, 2, True) sets
        ' ishidden on cell (r, 2) for every row r. Any other negative row index throws.
        If rowindex = -1 Then
            ' set complete column
            Dim i As Integer
            For i = 0 To cellFormat.GetUpperBound(0)
                cellFormat(i, columnindex).ishidden = new_isHidden
            Next
        Else
            cellFormat(rowindex, columnindex).ishidden = new_isHidden
        End If
    End Sub

    ''' <summary>
    ''' Gives the error flag and size only, not cell contents.
    ''' </summary>
    Public Overrides Function toString() As String
        Dim myString As String = ""
        myString &= "hasError = " & hasError & "; "
        myString &= "rowCount = " & rowCount & "; "
        myString &= "columnCount = " & columnCount & "; "
        Return myString
    End Function

End Class
