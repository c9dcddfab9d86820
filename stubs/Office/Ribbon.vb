' Stands in for Office core (Microsoft.Office.Core): the ribbon types the add-in names.
Namespace Microsoft.Office.Core

    Public Interface IRibbonUI
    End Interface

    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum

End Namespace
