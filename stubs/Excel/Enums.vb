' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): the enumerations the program uses,
' with the values Excel's object model gives them.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlVAlign
        xlVAlignCenter = -4108
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
    End Enum

    Public Enum XlChartType
        xlLine = 4
        xlPie = 5
        xlColumnStacked = 52
        xlXYScatterLines = 74
        xlAreaStacked = 76
        xlAreaStacked100 = 77
    End Enum

    Public Enum XlMarkerStyle
        xlMarkerStyleCircle = 8
        xlMarkerStyleNone = -4142
    End Enum

    Public Enum XlAxisType
        xlCategory = 1
        xlValue = 2
    End Enum

    Public Enum XlCategoryType
        xlTimeScale = 3
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

End Namespace
