' Stand-in for the Excel interop enumerations: the names the program uses.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' These members count up from 1, unlike Excel's own values: in Excel xlDash is -4115,
    ''' xlEdgeLeft is 7, xlToRight is -4161, xlCSV is 6 and xlUnicodeText is 42, so raw numbers
    ''' saved from real Excel do not map onto these members.
    ''' </summary>
    Public Enum XlLineStyle
        xlContinuous = 1
        xlDash
        xlDashDot
        xlDashDotDot
        xlDot
        xlDouble
        xlSlantDashDot
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin
        xlMedium
        xlThick
    End Enum

    Public Enum XlBordersIndex
        xlEdgeLeft = 1
        xlEdgeTop
        xlEdgeBottom
        xlEdgeRight
    End Enum

    Public Enum XlDirection
        xlUp = 1
        xlDown
        xlToLeft
        xlToRight
    End Enum

    Public Enum Constants
        xlLeft = 1
        xlRight
        xlTop
        xlBottom
        xlCenter
    End Enum

    Public Enum XlHAlign
        xlHAlignLeft = 1
        xlHAlignCenter
        xlHAlignRight
    End Enum

    Public Enum XlVAlign
        xlVAlignTop = 1
    End Enum

    Public Enum XlAutoFillType
        xlFillDefault
        xlFillCopy
        xlFillSeries
        xlFillFormats
        xlFillValues
        xlFillDays
        xlFillWeekdays
        xlFillMonths
        xlFillYears
        xlLinearTrend
        xlGrowthTrend
        xlFlashFill
    End Enum

    Public Enum XlPaperSize
        xlPaperA4 = 1
        xlPaperA5
        xlPaperLetter
        xlPaperLegal
        xlPaperExecutive
    End Enum

    Public Enum XlUnderlineStyle
        xlUnderlineStyleNone
        xlUnderlineStyleSingle
        xlUnderlineStyleDouble
        xlUnderlineStyleSingleAccounting
        xlUnderlineStyleDoubleAccounting
    End Enum

    Public Enum XlChartType
        xlColumnClustered = 1
        xlLineMarkers
    End Enum

    Public Enum XlWindowState
        xlNormal = 1
        xlMaximized
    End Enum

    Public Enum XlFileFormat
        xlCSV = 1
        xlCSVMSDOS
        xlTextMSDOS
        xlUnicodeText
        xlHtml
        xlExcel8
    End Enum

    Public Enum XlAxisType
        xlCategory = 1
        xlValue
    End Enum

    Public Enum XlAxisGroup
        xlPrimary = 1
    End Enum

    Public Enum XlOrientation
        xlHorizontal = 1
        xlUpward
    End Enum

    Public Enum XlDisplayUnit
        xlThousands = 1
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Enum XlCellType
        xlCellTypeLastCell = 1
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape
    End Enum

    Public Enum XlFixedFormatType
        xlTypePDF
    End Enum

    Public Enum XlFixedFormatQuality
        xlQualityStandard
    End Enum

    Public Enum XlPlacement
        xlMoveAndSize = 1
        xlMove
    End Enum

    Public Enum XlRowCol
        xlColumns = 1
        xlRows
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = 1
    End Enum

    Public Enum XlReferenceStyle
        xlA1 = 1
    End Enum

End Namespace

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

End Namespace
