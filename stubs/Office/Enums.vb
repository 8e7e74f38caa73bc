' Stand-in for Excel and VSTO as the add-in sees them: the Excel enums (Microsoft.Office.Interop.Excel)
' that the add-in names, with the values Excel documents.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Declares only some members of Excel's interop enums, each with the value Excel itself gives
    ''' it, so an Excel option that is not listed here cannot be named against these types.
    ''' </summary>
    Public Enum Constants
        xlContext = -5002
    End Enum

    Public Enum XlListObjectSourceType
        xlSrcExternal = 0
        xlSrcRange = 1
    End Enum

    Public Enum XlYesNoGuess
        xlGuess = 0
        xlYes = 1
        xlNo = 2
    End Enum

    Public Enum XlDVType
        xlValidateInputOnly = 0
        xlValidateWholeNumber = 1
        xlValidateDecimal = 2
        xlValidateList = 3
        xlValidateDate = 4
    End Enum

    Public Enum XlDVAlertStyle
        xlValidAlertStop = 1
        xlValidAlertWarning = 2
        xlValidAlertInformation = 3
    End Enum

    Public Enum XlFormatConditionOperator
        xlBetween = 1
        xlGreater = 5
        xlGreaterEqual = 7
    End Enum

    Public Enum XlFormatConditionType
        xlExpression = 2
    End Enum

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
        xlDot = -4118
        xlDouble = -4119
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
        xlThick = 4
    End Enum

    Public Enum XlPattern
        xlPatternAutomatic = -4105
        xlPatternSolid = 1
        xlPatternLinearGradient = 4000
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignLeft = -4131
        xlHAlignCenter = -4108
        xlHAlignRight = -4152
    End Enum

    Public Enum XlVAlign
        xlVAlignTop = -4160
        xlVAlignCenter = -4108
        xlVAlignBottom = -4107
    End Enum

    Public Enum XlUnderlineStyle
        xlUnderlineStyleNone = -4142
    End Enum

    Public Enum XlThemeColor
        xlThemeColorLight1 = 2
    End Enum

    Public Enum XlThemeFont
        xlThemeFontMinor = 2
    End Enum

    Public Enum XlCutCopyMode
        xlCopy = 1
        xlCut = 2
    End Enum

    Public Enum XlIconSet
        xl3Symbols = 7
        xl4TrafficLights = 13
    End Enum

    Public Enum XlConditionValueTypes
        xlConditionValueNumber = 0
        xlConditionValuePercent = 3
    End Enum

    Public Enum XlIcon
        xlIconNoCellIcon = -1
        xlIconGreenCircle = 10
        xlIconYellowCircle = 11
        xlIconRedCircleWithBorder = 12
    End Enum

    Public Enum XlInsertShiftDirection
        xlShiftToRight = -4161
        xlShiftDown = -4121
    End Enum

    Public Enum XlInsertFormatOrigin
        xlFormatFromLeftOrAbove = 0
        xlFormatFromRightOrBelow = 1
    End Enum

    Public Enum XlAutoFilterOperator
        xlAnd = 1
        xlFilterValues = 7
    End Enum

End Namespace
