' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): the enumerations that the
' add-in names, with Excel's own values.
Namespace Microsoft.Office.Interop.Excel
    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum

    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum

    ''' <summary>
    ''' Excel's XlPasteType has many more members, such as formats, formulas and comments; this stub
    ''' keeps only these two.
    ''' </summary>
    Public Enum XlPasteType
        xlPasteAll = -4104
        xlPasteValues = -4163
    End Enum

    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum

    Public Enum XlInsertShiftDirection
        xlShiftDown = -4121
        xlShiftToRight = -4161
    End Enum

    Public Enum XlPattern
        xlPatternAutomatic = -4105
        xlPatternNone = -4142
        xlPatternSolid = 1
    End Enum

    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum

    Public Enum XlYesNoGuess
        xlGuess = 0
        xlYes = 1
        xlNo = 2
    End Enum

    Public Enum XlSortOrientation
        xlSortRows = 2
        xlSortColumns = 1
    End Enum

    Public Enum XlSortMethod
        xlPinYin = 1
        xlStroke = 2
    End Enum

    Public Enum XlAutoFilterOperator
        xlAnd = 1
        xlOr = 2
        xlFilterValues = 7
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Enum XlDupeUnique
        xlUnique = 0
        xlDuplicate = 1
    End Enum
End Namespace
