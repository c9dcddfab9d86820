''' <summary>
''' Outcome of one step-list run: error flag and text, processed steps, target cell.
''' </summary>
Public Class RFCResult
    Public Property ExceptionText As String
    Public Property ExceptionRaised As Boolean
    Public Property TargetMessageCell As Microsoft.Office.Interop.Excel.Range
    Public Property Result As List(Of FunctionStepLine)
End Class
