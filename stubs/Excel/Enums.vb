' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel).
' Enums named by the program. Member names are the ones the callers use; the values are the ones
' real Excel gives them, so a number stored from one of them means the same as it would there.

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum

End Namespace

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlBordersIndex
        xlDiagonalDown = 5
        xlDiagonalUp = 6
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDashDot = 4
        xlDashDotDot = 5
        xlSlantDashDot = 13
        xlDash = -4115
        xlDot = -4118
        xlDouble = -4119
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlThick = 4
        xlMedium = -4138
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignFill = 5
        xlHAlignCenterAcrossSelection = 7
        xlHAlignCenter = -4108
        xlHAlignDistributed = -4117
        xlHAlignJustify = -4130
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
        xlColorIndexNone = -4142
    End Enum

    Public Enum XlMousePointer
        xlNorthwestArrow = 1
        xlWait = 2
        xlIBeam = 3
        xlDefault = -4143
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
    End Enum

End Namespace
