Imports SAP.Middleware.Connector
''' <summary>
''' Records a transaction in SAP through the recording function module Z_BDC_RECORD_TRANSACTION over the
''' given destination, and turns the recorded screens and fields into BDC lines. The messages the
''' recording gave come back with their T100 texts.
''' </summary>
Public Class SAPRecordingNETCon
	Implements ISAPRecording

	Private ReadOnly Destination As RfcDestination

	Public Sub New(Destination As RfcDestination)
		Me.Destination = Destination
	End Sub

	''' <summary>
	''' The BDC list starts with the transaction line (DynBegin "T", FNam = transaction code), followed
	''' by the recorded lines in their order. Line numbers go in steps of 10, so lines can be inserted
	''' between them later. Messages is never Nothing.
	''' </summary>
	Public Function RunRecording(TransactionCode As String) As SAPRecordingResult Implements ISAPRecording.RunRecording
		Dim Repo As RfcRepository = Destination.Repository
		Dim Recorder As IRfcFunction = Repo.CreateFunction("Z_BDC_RECORD_TRANSACTION")
		Recorder.SetValue("TCODE", TransactionCode)
		Recorder.Invoke(Destination)

		Dim Result As New SAPRecordingResult With {
			.BDC = New List(Of BDCLine),
			.Messages = New List(Of MessageLine)
		}
		Result.BDC.Add(New BDCLine With {.LineNum = 10, .DynBegin = "T", .FNam = TransactionCode.Trim.ToUpper})

		Dim Lines As IRfcTable = Recorder.GetTable("DYNPROTAB")
		For i As Integer = 0 To Lines.RowCount - 1
			Lines.CurrentIndex = i
			Dim Line As New BDCLine With {
				.LineNum = (i + 2) * 10,
				.DynBegin = Lines.GetString("DYNBEGIN"),
				.FNam = Lines.GetString("FNAM"),
				.FVal = Lines.GetString("FVAL")
			}
			If Line.DynBegin = "X" Then
				Line.Program = Lines.GetString("PROGRAM")
				Line.Dynpro = Lines.GetString("DYNPRO")
			Else
				' FNam is TABLE-FIELD; fields of a table control carry a line index, e.g. RV45A-MABNR(01).
				Dim Name As String = System.Text.RegularExpressions.Regex.Replace(Line.FNam, "\(\d+\)$", "")
				If Name.Contains("-") Then
					Line.Table = Name.Substring(0, Name.IndexOf("-"))
					Line.Field = Name.Substring(Name.IndexOf("-") + 1)
				Else
					Line.Field = Name
				End If
				Line.Text = Lines.GetString("FIELDTEXT")
				' BDC_OKCODE and BDC_CURSOR steer the screen; every other field is an input field.
				Line.DynamicField = Not Line.FNam.StartsWith("BDC_")
			End If
			Result.BDC.Add(Line)
		Next

		Dim Messages As IRfcTable = Recorder.GetTable("MESSTAB")
		For i As Integer = 0 To Messages.RowCount - 1
			Messages.CurrentIndex = i
			Dim Message As New MessageLine With {
				.Type = Messages.GetString("MSGTYP"),
				.Id = Messages.GetString("MSGID"),
				.Number = Messages.GetString("MSGNR"),
				.Language = Messages.GetString("MSGSPRA"),
				.RetryDelay = String.Empty,
				.AlternativeText = String.Empty
			}
			Message.Text = ReadMessageText(Repo, Message)
			Result.Messages.Add(Message)
		Next
		Return Result
	End Function

	''' <summary>
	''' The message template (with &amp; or &amp;1..&amp;4) from T100, read the way SAPCallTransactionNETCon
	''' reads it. A message missing from T100 gives an empty text.
	''' </summary>
	Private Function ReadMessageText(Repo As RfcRepository, Message As MessageLine) As String
		Dim Func As IRfcFunction = Repo.CreateFunction("RFC_READ_TABLE")
		Func.SetValue("QUERY_TABLE", "T100")
		Dim OptionsTable As IRfcTable = Func.GetTable("OPTIONS")
		OptionsTable.Append(1)
		OptionsTable.SetValue("TEXT", "SPRSL = '" & Message.Language.Replace("'", "''") & "' AND ARBGB = '" & Message.Id.Replace("'", "''") & "' AND MSGNR = '" & Message.Number.Replace("'", "''") & "'")
		Dim FieldsTable As IRfcTable = Func.GetTable("FIELDS")
		FieldsTable.Append(1)
		FieldsTable.SetValue("FIELDNAME", "TEXT")
		Func.Invoke(Destination)
		Dim Data As IRfcTable = Func.GetTable("DATA")
		If Data.RowCount = 0 Then Return String.Empty
		Return Data(0)("WA").ToString
	End Function
End Class
