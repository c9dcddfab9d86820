Imports Microsoft.Office.Interop

' The workbook events of the four workbook handlers. Each handler shows its ribbon group while its
' workbook is active (Wb_Activate / Wb_Deactivate). A handler made for the active workbook shows
' the group at once, and one removed while its workbook is active hides it (the workbook's own
' Deactivate comes after the handler is gone when the workbook closes).
Friend Module WorkbookHandlerEvents

    Sub HookWorkbook(Wb As Excel.Workbook, Activate As Excel.WorkbookEvents_ActivateEventHandler, Deactivate As Excel.WorkbookEvents_DeactivateEventHandler)
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, Activate
        AddHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, Deactivate
        If Wb.Application.ActiveWorkbook Is Wb Then Activate()
    End Sub

    Sub UnhookWorkbook(Wb As Excel.Workbook, Activate As Excel.WorkbookEvents_ActivateEventHandler, Deactivate As Excel.WorkbookEvents_DeactivateEventHandler)
        If Wb Is Nothing Then Return
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Activate, Activate
        RemoveHandler CType(Wb, Excel.WorkbookEvents_Event).Deactivate, Deactivate
        If Wb.Application.ActiveWorkbook Is Wb Then Deactivate()
    End Sub

End Module

Partial Public Class CallTransactionWorkbookHandler
    Private Sub AddEventHandlers()
        HookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub

    Private Sub RemoveEventHandlers()
        UnhookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub
End Class

Partial Public Class FunctionCallWorkbookHandler
    Private Sub AddEventHandlers()
        HookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub

    Private Sub RemoveEventHandlers()
        UnhookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub
End Class

Partial Public Class FullFunctionWorkbookHandler
    Private Sub AddEventHandlers()
        HookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub

    Private Sub RemoveEventHandlers()
        UnhookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub
End Class

Partial Public Class OldWorkbookHandler
    ' Its Dispose removes nothing: the handlers go with the workbook.
    Private Sub AddEventHandlers()
        HookWorkbook(Wb, AddressOf Wb_Activate, AddressOf Wb_Deactivate)
    End Sub
End Class
