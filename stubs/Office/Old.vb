' Stand-ins for the older interop copies Old.Excel9.Interop and Old.Word9.Interop, which the code picks
' by the excelVersion global. They offer the same members as the current interop stand-ins, so each
' type here derives from its counterpart in Excel.vb and Word.vb, and the stand-ins make every object as
' the type here: it then converts to the type of either set, as the code's CType calls need.
Namespace Old.Excel9.Interop

    Public Class Application
        Inherits Global.Microsoft.Office.Interop.Excel.Application
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbook
        Inherits Global.Microsoft.Office.Interop.Excel.Workbook
    End Class

    Public Class Worksheet
        Inherits Global.Microsoft.Office.Interop.Excel.Worksheet
    End Class

    Public Class Range
        Inherits Global.Microsoft.Office.Interop.Excel.Range
    End Class

    Public Class OLEObject
        Inherits Global.Microsoft.Office.Interop.Excel.OLEObject
    End Class

    Public Class ShapeRange
        Inherits Global.Microsoft.Office.Interop.Excel.ShapeRange
    End Class

    Public Enum XlOLEVerb
        xlVerbOpen = 2
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVeryHidden = 2
    End Enum

End Namespace

Namespace Old.Word9.Interop

    Public Class Application
        Inherits Global.Microsoft.Office.Interop.Word.Application
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Document
        Inherits Global.Microsoft.Office.Interop.Word.Document
    End Class

    Public Class Selection
        Inherits Global.Microsoft.Office.Interop.Word.Selection
    End Class

    Public Enum WdSaveFormat
        wdFormatRTF = 6
    End Enum

End Namespace
