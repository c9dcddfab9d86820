''' <summary>
''' Runs a transaction from a list of BDCLine inputs, either synchronously, returning a
''' TransactionReturn, or asynchronously, reporting through a RunWorkerCompletedEventHandler and a
''' target Excel range. Mode picks one of three BatchMode values, and MessageList and MessageAdded
''' hold collected messages.
''' </summary>
Public Interface ISAPCallTransaction

#Region "Properties"
    Enum BatchMode
        Normal
        StoppOnErrors
        ShowAllScreens
    End Enum
    Property Mode As BatchMode
    Sub CallTransactionAsynch(ByVal InputList As List(Of BDCLine), OKMessageNumber As String, ByVal TargetMessageCell As Microsoft.Office.Interop.Excel.Range, ByVal TransactionReturnHandler As System.ComponentModel.RunWorkerCompletedEventHandler)
    Sub Dispose()
    Function CallTransaction(ByVal InputList As List(Of BDCLine), ByVal OKMessageNumber As String) As TransactionReturn
    Property MessageList As List(Of MessageLine)
    Property MessageAdded As Boolean
#End Region


    Function ConvertToUsersDateFormat(ByVal DateToFormat As Date) As String

End Interface
