' Stand-in for Microsoft Excel (Microsoft.Office.Interop.Excel): Excel is a host program with no COM here.
' SKELETON - to be filled.
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
    End Class
    Public Class Workbooks
    End Class
    Public Class Workbook
    End Class
    Public Class Worksheet
    End Class
    Public Class Sheets
    End Class
    Public Class Range
    End Class
End Namespace
