Imports Microsoft.Office.Interop

' The workbook events of the four workbook handlers. Each handler shows its ribbon group while its
' workbook is active (Wb_Activate / Wb_Deactivate). A handler made for the active workbook shows
' the group at once, and one removed while its workbook is active hides it (the workbook's own
' Deactivate comes after the handler is gone when the workbook closes).

Partial Public Class CallTransactionWorkbookHandler

    Private Sub AddEventHandlers()
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Activate()
    End Sub

    Private Sub RemoveEventHandlers()
        If Wb Is Nothing Then Return
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Deactivate()
    End Sub

End Class

Partial Public Class FunctionCallWorkbookHandler

    Private Sub AddEventHandlers()
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Activate()
    End Sub

    Private Sub RemoveEventHandlers()
        If Wb Is Nothing Then Return
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Deactivate()
    End Sub

End Class

Partial Public Class FullFunctionWorkbookHandler

    Private Sub AddEventHandlers()
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Activate()
    End Sub

    Private Sub RemoveEventHandlers()
        If Wb Is Nothing Then Return
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Deactivate()
    End Sub

End Class

Partial Public Class OldWorkbookHandler

    ' Its Dispose removes nothing: the handlers go with the workbook.
    Private Sub AddEventHandlers()
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, AddressOf Wb_Activate
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, AddressOf Wb_Deactivate
        If App.ActiveWorkbook Is Wb Then Wb_Activate()
    End Sub

End Class
