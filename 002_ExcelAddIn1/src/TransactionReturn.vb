' Data holder for message text, OK and warning flags, an Excel range and a millisecond retry
' delay.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class TransactionReturn

    Public Property MessageText As String
    Public Property OK As Boolean
    Public Property Warning As Boolean
    Public Property TargetMessageCell As Excel.Range
    Public Property RetryInMs As Integer

End Class
