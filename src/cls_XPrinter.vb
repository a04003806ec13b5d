Public Class cls_XPrinter
    Public Structure Box
        Public X1 As Single, Y1 As Single, X2 As Single, Y2 As Single
    End Structure
    Public Structure Single_Point
        Public X As Single, Y As Single
    End Structure
    Public Structure PolygoneStructure
        Public P() As Single_Point
    End Structure
    Public Enum xPrint_HorizontalAlignment
        a
    End Enum
    Public Enum xPrint_VerticalAlignment
        a
    End Enum
    Public Enum XPrint_DrawStyle
        a
    End Enum
    Public Enum XPrint_FillStyle
        a
    End Enum
    Public Enum xPrintOrientation
        a
    End Enum
    Public Class Grid
    End Class
End Class
