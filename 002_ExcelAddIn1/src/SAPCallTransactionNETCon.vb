' Runs a batch-input transaction remotely through an RFC destination and turns its return messages
' into one TransactionReturn. CallTransaction builds the ABAP4_CALL_TRANSACTION call from BDCLine
' rows and the configured Mode, invokes it, and passes the returned message table to ReadMessages.
' ReadMessages resolves each message text either from MessageList or by reading T100 through
' RFC_READ_TABLE. CallTransactionAsynch runs the same path on a BackgroundWorker and hands the
' result, tagged with an Excel cell, to the caller's completion handler. MessageList is shared
' state that drives success, suppression and retry delays, and it grows as new texts are fetched,
' which MessageAdded reports.
Imports System.ComponentModel
Imports ExcelAddIn1.UserSettings
Imports SAP.Middleware.Connector
Public Class SAPCallTransactionNETCon
	Implements IDisposable
	Implements ISAPCallTransaction

	''' <summary>
	''' Set once in the constructor; it supplies both the function repository and the target of
	''' every Invoke.
	''' </summary>
	Private ReadOnly Destination As RfcDestination
	''' <summary>
	''' Cache of the user's date-format code, filled on the first ConvertToUsersDateFormat call.
	''' </summary>
	Private UsersDateFormat As String
	''' <summary>
	''' The single worker this instance runs at a time; it is replaced on each asynchronous call.
	''' </summary>
	Private Background1 As BackgroundWorker

	Public Sub CallTransactionAsynch(
	 InputList As System.Collections.Generic.List(Of BDCLine),
	 OKMessageNumber As String,
	 TargetMessageCell As Microsoft.Office.Interop.Excel.Range,
	 TransactionReturnHandler As System.ComponentModel.RunWorkerCompletedEventHandler) Implements ISAPCallTransaction.CallTransactionAsynch


		' Only one asynchronous call may run per instance: a busy worker makes this call throw,
		' and an idle finished one is disposed before a fresh worker is created.
		If Background1 IsNot Nothing Then
			If Background1.IsBusy Then
				Throw New ApplicationException("Call transaction already in progress")
			Else
				Background1.Dispose()
				Background1 = Nothing
			End If
		End If

		Background1 = New BackgroundWorker()

		AddHandler Background1.DoWork, AddressOf CallTransactionDoWork

		' The caller's handler receives e.Result as the TransactionReturn built in
		' CallTransactionDoWork, with TargetMessageCell filled in.
		AddHandler Background1.RunWorkerCompleted, TransactionReturnHandler
		Dim DoWorkArgs As New CallTransactionDoWorkEventArgs With {
				.InputList = InputList,
				.OKMessageNumber = OKMessageNumber,
				.TargetMessageCell = TargetMessageCell
			}
		Background1.RunWorkerAsync(DoWorkArgs)
	End Sub

	''' <summary>
	''' Carries the call inputs and the Excel cell from the calling thread to the DoWork handler in
	''' a single argument object.
	''' </summary>
	Private Class CallTransactionDoWorkEventArgs
		Public Property InputList As System.Collections.Generic.List(Of BDCLine)
		Public Property OKMessageNumber As String
		Public Property TargetMessageCell As Microsoft.Office.Interop.Excel.Range
	End Class

	''' <summary>
	''' Runs on the worker thread; the cell is only passed through so that the completion handler
	''' knows where to write the message.
	''' </summary>
	Private Sub CallTransactionDoWork(sender As Object, e As DoWorkEventArgs)
		Dim Args As CallTransactionDoWorkEventArgs
		Args = e.Argument
		Dim Result As TransactionReturn
		Result = Me.CallTransaction(Args.InputList, Args.OKMessageNumber)
		Result.TargetMessageCell = Args.TargetMessageCell
		e.Result = Result
	End Sub

	Public Function CallTransaction(
	 InputList As System.Collections.Generic.List(Of BDCLine),
	 OKMessageNumber As String) _
	 As TransactionReturn Implements ISAPCallTransaction.CallTransaction
		Dim Result As New TransactionReturn
		Try
			Dim Repo As RfcRepository = Destination.Repository
			'Create a function
			Dim ABAP4_CALL_TRANSACTION As IRfcFunction = Repo.CreateFunction("ABAP4_CALL_TRANSACTION")

			'read the transaction code from the input table
			Try
				' Exactly one row must have DynBegin "T", and its FNam is the transaction code.
				' Zero or several such rows make Single throw, which is rewrapped here and then
				' caught below as "Call transaction failed."
				ABAP4_CALL_TRANSACTION.SetValue("TCODE",
				 (From l As BDCLine In InputList
				 Where l.DynBegin = "T"
				 Select l.FNam
				 ).Single)
			Catch ex As Exception
				Throw New Exception("Error reading TCODE from BDC Table", ex)
			End Try

			'Set how the transaction is run
			Try
				' Each BatchMode value maps to a one-letter MODE_VAL; any other value leaves
				' MODE_VAL unset.
				Select Case Me.Mode
					Case ISAPCallTransaction.BatchMode.Normal
						ABAP4_CALL_TRANSACTION.SetValue("MODE_VAL", "N")
					Case ISAPCallTransaction.BatchMode.ShowAllScreens
						ABAP4_CALL_TRANSACTION.SetValue("MODE_VAL", "A")
					Case ISAPCallTransaction.BatchMode.StoppOnErrors
						ABAP4_CALL_TRANSACTION.SetValue("MODE_VAL", "E")
				End Select
			Catch ex As Exception
				Throw New Exception("Error reading setting Batch Input Mode", ex)
			End Try

			Dim UsingTable As IRfcTable = ABAP4_CALL_TRANSACTION.GetTable("USING_TAB")
			For Each l As BDCLine In InputList
				' Rows flagged Skip, and rows flagged SkipIfEmpty whose FVal is empty, are left
				' out of USING_TAB; every other row is appended in list order.
				If l.Skip Or (l.SkipIfEmpty AndAlso l.FVal = "") Then
				Else
					UsingTable.Append(1)
					UsingTable.SetValue("PROGRAM", l.Program)
					UsingTable.SetValue("DYNPRO", l.Dynpro)
					UsingTable.SetValue("DYNBEGIN", l.DynBegin)
					UsingTable.SetValue("FNAM", l.FNam)
					UsingTable.SetValue("FVAL", l.FVal)
				End If
			Next

			'execute the function
			Try
				' An RFC failure returns at once with OK and Warning False and the exception text
				' appended, so MESS_TAB is never read.
				ABAP4_CALL_TRANSACTION.Invoke(Destination)
			Catch ex As Exception
				Result.OK = False
				Result.Warning = False
				Result.MessageText = "RFC call failed. "
				Try
					Result.MessageText &= vbLf & "Exception: " & ex.Message
				Catch

				End Try
				Return Result
			End Try


			'Read the ABAP table containing the return messages
			Dim MessageTable As IRfcTable = ABAP4_CALL_TRANSACTION.GetTable("MESS_TAB")
			' Replaces the Result created above, so only ReadMessages decides OK, Warning,
			' MessageText and RetryInMs on this path.
			Result = ReadMessages(MessageTable, Repo)

		Catch ex As Exception
			Result.OK = False
			Result.Warning = False
			Result.MessageText = "Call transaction failed. " & ex.Message
		End Try
		Return Result
	End Function

	Private Function ReadMessages(MessageTable As IRfcTable, Repo As RfcRepository) As TransactionReturn
		Dim Result As New TransactionReturn With {
			.OK = True
			}

		Dim OutMessage As String = String.Empty
		' When MessageList holds any success message, OK starts False and becomes True only if a
		' returned row matches a success entry. Without such entries, OK stays True unless an "E"
		' row appears. Rows are handled in order, so the last of these assignments wins.
		If MessageList IsNot Nothing Then
			If (From m As MessageLine In MessageList Where m.IsSuccessMessage).FirstOrDefault Is Nothing Then
				Result.OK = True
			Else
				Result.OK = False
			End If
		End If
		For i As Integer = 0 To MessageTable.RowCount - 1
			MessageTable.CurrentIndex = i
			Dim MatchingMsg As MessageLine = Nothing
			If MessageList IsNot Nothing Then
				Dim MyMsg As MessageLine = Nothing
				' Matching here uses only MSGID and MSGNR, so flags such as success, retry delay
				' and suppression apply in every language.
				MyMsg = (From m As MessageLine In MessageList Where m.Id = MessageTable.GetValue("MSGID").ToString And m.Number = MessageTable.GetValue("MSGNR").ToString).FirstOrDefault
				If MyMsg IsNot Nothing Then
					If MyMsg.IsSuccessMessage Then Result.OK = True
					If IsNumeric(MyMsg.RetryDelay) Then Result.RetryInMs = CType(MyMsg.RetryDelay, Integer)
					' A suppressed message contributes nothing to the text or to the E/W checks,
					' but its success flag and retry delay have already been applied.
					If MyMsg.SupressMessage Then Continue For
					If Not String.IsNullOrWhiteSpace(MyMsg.RetryDelay) Then
						Try
							Result.RetryInMs = CType(MyMsg.RetryDelay, Integer)
						Catch ex As Exception

						End Try
					End If
					' The text match also requires MSGSPRA. If the language differs, the row falls
					' through to the T100 lookup, which adds an entry for that language.
					MatchingMsg = (From m As MessageLine In MessageList Where m.Id = MessageTable.GetValue("MSGID").ToString And m.Number = MessageTable.GetValue("MSGNR").ToString And m.Language = MessageTable.GetValue("MSGSPRA").ToString).FirstOrDefault
				End If
			End If
			If MatchingMsg IsNot Nothing Then
				Try
					If String.IsNullOrWhiteSpace(MatchingMsg.AlternativeText) Then
						OutMessage = MatchingMsg.Text
					Else
						OutMessage = MatchingMsg.AlternativeText
					End If
					' With numbered placeholders, each of &1 to &4 is replaced once by MSGV1 to
					' MSGV4. Otherwise each bare "&" is filled in turn, e.g. "Order & saved in &"
					' with MSGV1 "42" and MSGV2 "A1" gives "Order 42 saved in A1".
					If InStr(1, OutMessage, "&1", CompareMethod.Text) > 0 Then
						OutMessage = Replace(OutMessage, "&1", MessageTable.GetValue("MSGV1").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&2", MessageTable.GetValue("MSGV2").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&3", MessageTable.GetValue("MSGV3").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&4", MessageTable.GetValue("MSGV4").ToString, 1, 1, CompareMethod.Text)
					Else
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV1").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV2").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV3").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV4").ToString, 1, 1, CompareMethod.Text)
					End If

					Result.MessageText &= OutMessage & " "

					If MessageTable.GetValue("MSGTYP").ToString = "E" Then
						Result.OK = False
					End If

					If MessageTable.GetValue("MSGTYP").ToString = "W" Then
						Result.Warning = True
					End If

				Catch ex As Exception
					'Do Nothing
				End Try
			Else
				'Here we read the message from the Message table
				Try
					' Reads the single TEXT field of the T100 row keyed by language, message class
					' and number; single quotes are doubled inside the WHERE literals.
					Dim Func As IRfcFunction = Repo.CreateFunction("RFC_READ_TABLE")
					Dim optionsTable As IRfcTable = Func.GetTable("OPTIONS")
					optionsTable.Append(1)
					Dim fieldsTable As IRfcTable = Func.GetTable("FIELDS")
					fieldsTable.Append(1)
					Func.SetValue("QUERY_TABLE", "T100")
					Dim s As String = "SPRSL = '" & MessageTable.GetValue("MSGSPRA").ToString.Replace("'", "''") & "' AND ARBGB = '" & MessageTable.GetValue("MSGID").ToString.Replace("'", "''") & "' AND MSGNR = '" & MessageTable.GetValue("MSGNR").ToString.Replace("'", "''") & "'"
					optionsTable(0).SetValue("TEXT", s)
					fieldsTable(0).SetValue("FIELDNAME", "TEXT")
					Dim MessageTemplate As String
					Try
						Func.Invoke(Destination)
					Catch ex As Exception
						OutMessage = "No message found"
						MessageTemplate = OutMessage
						Throw
					End Try
					' The first DATA row holds the template; an empty result makes this index
					' throw, which lands in the Catch below.
					OutMessage = Func.GetTable("DATA")(0)("WA").ToString
					' The unsubstituted template is kept so that the cached entry can be reused
					' with other MSGV values.
					MessageTemplate = OutMessage

					If InStr(1, OutMessage, "&1", CompareMethod.Text) > 0 Then
						OutMessage = Replace(OutMessage, "&1", MessageTable.GetValue("MSGV1").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&2", MessageTable.GetValue("MSGV2").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&3", MessageTable.GetValue("MSGV3").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&4", MessageTable.GetValue("MSGV4").ToString, 1, 1, CompareMethod.Text)
					Else
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV1").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV2").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV3").ToString, 1, 1, CompareMethod.Text)
						OutMessage = Replace(OutMessage, "&", MessageTable.GetValue("MSGV4").ToString, 1, 1, CompareMethod.Text)
					End If

					Result.MessageText &= OutMessage & " "

					If MessageTable.GetValue("MSGTYP").ToString = "E" Then
						Result.OK = False
					End If

					If MessageTable.GetValue("MSGTYP").ToString = "W" Then
						Result.Warning = True
					End If

					' Caches the fetched text so later rows with the same id, number and language
					' take the MessageList path without another lookup.
					If MessageList IsNot Nothing Then
						Dim NewMsg As New MessageLine With {
						.Id = MessageTable.GetValue("MSGID").ToString,
						.Number = MessageTable.GetValue("MSGNR").ToString,
						.Text = MessageTemplate,
						.Type = MessageTable.GetValue("MSGTYP").ToString,
						.Language = MessageTable.GetValue("MSGSPRA").ToString
						}
						MessageList.Add(NewMsg)
						MessageAdded = True
					End If
				Catch
					' The text could not be read (lookup failed or no T100 row): the message still
					' counts by its type, and the next message is read.
					Result.MessageText &= "No message found "
					If MessageTable.GetValue("MSGTYP").ToString = "E" Then Result.OK = False
					If MessageTable.GetValue("MSGTYP").ToString = "W" Then Result.Warning = True
				End Try
			End If
		Next
		Return Result
	End Function

	Public Property MessageList As System.Collections.Generic.List(Of MessageLine) Implements ISAPCallTransaction.MessageList

	Public Property MessageAdded As Boolean Implements ISAPCallTransaction.MessageAdded

	Public Property Mode As ISAPCallTransaction.BatchMode Implements ISAPCallTransaction.Mode

	Public Sub New(Destination As RfcDestination, Mode As ISAPCallTransaction.BatchMode)
		Me.Mode = Mode
		Me.Destination = Destination
	End Sub

	''' <summary>
	''' Codes "1" to "6" choose the field order and separator; day and month are padded to two
	''' digits and the year to four.
	''' </summary>
	Public Function ConvertToUsersDateFormat(DateToFormat As Date) As String Implements ISAPCallTransaction.ConvertToUsersDateFormat
		If UsersDateFormat Is Nothing Then
			UsersDateFormat = Globals.ThisAddIn.UserSettings.GetParameter(Key.SAPDateFormat)
		End If

		Select Case UsersDateFormat
			Case "1"
				Return DateToFormat.Day.ToString("00") & "." & DateToFormat.Month.ToString("00") & "." & DateToFormat.Year.ToString("0000")
			Case "2"
				Return DateToFormat.Month.ToString("00") & "/" & DateToFormat.Day.ToString("00") & "/" & DateToFormat.Year.ToString("0000")
			Case "3"
				Return DateToFormat.Month.ToString("00") & "-" & DateToFormat.Day.ToString("00") & "-" & DateToFormat.Year.ToString("0000")
			Case "4"
				Return DateToFormat.Year.ToString("0000") & "." & DateToFormat.Month.ToString("00") & "." & DateToFormat.Day.ToString("00")
			Case "5"
				Return DateToFormat.Year.ToString("0000") & "/" & DateToFormat.Month.ToString("00") & "/" & DateToFormat.Day.ToString("00")
			Case "6"
				Return DateToFormat.Year.ToString("0000") & "-" & DateToFormat.Month.ToString("00") & "-" & DateToFormat.Day.ToString("00")
			' An empty or unknown code writes "1" to the settings and uses the day.month.year
			' form. The cached field keeps the old value, so later calls on this instance take
			' this branch again.
			Case String.Empty
				Globals.ThisAddIn.UserSettings.SetParameter(Key.SAPDateFormat, "1")
				Return DateToFormat.Day.ToString("00") & "." & DateToFormat.Month.ToString("00") & "." & DateToFormat.Year.ToString("0000")
			Case Else
				Globals.ThisAddIn.UserSettings.SetParameter(Key.SAPDateFormat, "1")
				Return DateToFormat.Day.ToString("00") & "." & DateToFormat.Month.ToString("00") & "." & DateToFormat.Year.ToString("0000")
		End Select

	End Function

	Private disposedValue As Boolean ' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		' Forces two collect-and-wait cycles on the first call only; later calls only set the flag
		' again.
		If Not Me.disposedValue Then
			GC.Collect()
			GC.WaitForPendingFinalizers()
			GC.Collect()
			GC.WaitForPendingFinalizers()
		End If
		Me.disposedValue = True
	End Sub


	' This code added by Visual Basic to correctly implement the disposable pattern.
	Public Sub Dispose()
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	''' <summary>
	''' Both Dispose entry points, from IDisposable and from ISAPCallTransaction, route to the
	''' public Dispose.
	''' </summary>
	Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
		Me.Dispose()
	End Sub

	Private Sub Dispose1() Implements ISAPCallTransaction.Dispose
		Me.Dispose()
	End Sub
End Class
