' Stands in for VSTO's Microsoft.Office.Tools.Excel.ApplicationFactory (the type of Globals.Factory): hands out the ribbon factory.
Imports Microsoft.Office.Tools.Ribbon

Namespace Microsoft.Office.Tools.Excel

    Public Class ApplicationFactory
        Private ReadOnly _ribbonFactory As New RibbonFactory()

        Public Function GetRibbonFactory() As RibbonFactory
            Return _ribbonFactory
        End Function
    End Class

End Namespace
