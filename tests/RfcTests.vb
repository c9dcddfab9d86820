Imports System.IO
Imports ExcelAddIn1
Imports SAP.Middleware.Connector
Imports Excel = Microsoft.Office.Interop.Excel

' J13 (RFC to SAP > Upload selection) and J14 (RFC to SAP > Edit) from the ribbon of the loaded add-in, on RFC workbooks
' made here (sheets Data, FunctionStepList, Parameters), and the rules of SAP_RFC_clientNETCon.CallRFC they rest on,
' against the SAP stand-in's function module Z_ORDER_CREATE.
Public Class RfcTests


    ' The order steps: "ActionType|Parameter|Value|DataName|Flags", flags D data field, K header key, S loop start,
    ' E loop end. Rows with the same sold-to party and purchase order form one order, each row adds an item.
    Private Shared ReadOnly OrderSteps As String() = {
        "CreateFunction|Z_ORDER_CREATE", "AddExport|ORDER_TYPE", "AddValue||OR",
        "AddExport|HEADER", "AddValue|SOLD_TO||SoldTo|DK", "AddValue|PURCH_NO||PurchNo|DK", "AddValue|REQ_DATE||ReqDate|D",
        "AddTable|ITEMS", "AddTableRow||||S", "AddValue|MATERIAL||Material|D", "AddValue|QUANTITY||Quantity|D",
        "Execute|Z_ORDER_CREATE|||E", "GetImport|ORDER_NUMBER", "GetValue|||OrderNumber", "GetImport|RETURN", "GetValue|MESSAGE||Result"}

    ' Data columns from A, header row 5: A is the message column, B and G are found through the name Header<DataName>.
    Private Shared ReadOnly DataNames As String() = {"MessageFromSAP", "HeaderSoldTo", "PurchNo", "ReqDate", "Material", "Quantity", "HeaderOrderNumber", "Result"}

    ''' <summary>
    ''' xUnit builds a new instance for every test, so the SAP connection is set up before each
    ''' test's workbook is made.
    ''' </summary>
    Public Sub New()
        TestHost.UseSapConnection()
    End Sub

    Private Shared Function Steps(Lines As IEnumerable(Of String)) As List(Of FunctionStepLine)
        Return Lines.Select(Function(l)
                                ' Appending four bars guarantees at least five fields, so short
                                ' lines such as "AddTableRow" get empty Parameter, Value, DataName
                                ' and flags instead of an index error. For example,
                                ' "AddValue|SOLD_TO||SoldTo|DK" gives flags "DK", which sets
                                ' IsDataField and HeaderKey; fields past the fifth are ignored.
                                Dim p = (l & "||||").Split("|"c)
                                Return New FunctionStepLine With {.ActionType = p(0), .Parameter = p(1), .Value = p(2), .DataName = p(3),
                                    .IsDataField = p(4).Contains("D"), .HeaderKey = p(4).Contains("K"), .LoopStart = p(4).Contains("S"), .LoopEnd = p(4).Contains("E")}
                            End Function).ToList()
    End Function

    ''' <summary>Makes an RFC workbook with these steps and data rows (from row 6, column B), saves it and opens it as a user does.</summary>
    Private Shared Function OpenRfcWorkbook(StepList As List(Of FunctionStepLine), ParamArray Rows As Object()()) As Excel.Workbook
        Dim Wb = App.Workbooks.Add()
        Dim Data As Excel.Worksheet = Wb.Worksheets(1)
        Data.Name = "Data"
        Wb.Worksheets.Add().Name = "Parameters"
        Dim StepSheet = Wb.Worksheets.Add()
        StepSheet.Name = "FunctionStepList"
        ' The steps are stored as a table. ReadTable and FunctionStepDataTableToList read that
        ' same form back in the edit test.
        ExcelHelper.WriteTable(StepSheet, FunctionStepLine.FunctionStepListToDataTable(StepList))
        For c = 1 To DataNames.Length
            ExcelHelper.Cell(Data, 5, c).Value = DataNames(c - 1)
            ' Each header cell gets a sheet-scoped name "Data!<name>", which Data.Range and the
            ' add-in resolve later. For example, MessageFromSAP lands in A5 and HeaderSoldTo in
            ' B5.
            Wb.Names.Add("Data!" & DataNames(c - 1), ExcelHelper.Cell(Data, 5, c))
        Next
        For r = 0 To Rows.Length - 1
            For c = 0 To Rows(r).Length - 1
                ' Value c of row r goes to row 6 + r, column 2 + c, so column A stays free for
                ' messages. For example, the third row's fifth value goes to F8.
                ExcelHelper.Cell(Data, 6 + r, 2 + c).Value = Rows(r)(c)
            Next
        Next
        Dim File = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xlsx")
        Wb.SaveAs(File)
        Wb.Close()
        Return App.Workbooks.Open(File)
    End Function


    ''' <summary>
    ''' Run selects the given range on Data, clicks the RFC button and answers the logon with LogOn.
    ''' It returns Data so callers can read the written results.
    ''' </summary>
    Private Shared Function Run(Wb As Excel.Workbook, Selection As String) As Excel.Worksheet
        Dim Data As Excel.Worksheet = Wb.Worksheets("Data")
        App.Selection = Data.Range(Selection)
        ClickRibbon("ButtonExecuteRFC", AddressOf LogOn)
        Return Data
    End Function

    Private Shared Function Column(Data As Excel.Worksheet, Row As Integer, DataName As String) As String
        ' The data name or its "Header" form is looked up in DataNames. "OrderNumber" matches
        ' HeaderOrderNumber at index 6, so column 7 is read.
        Return ExcelHelper.CellValueString(Data, Row, Array.FindIndex(DataNames, Function(n) n = DataName OrElse n = "Header" & DataName) + 1)
    End Function

    Private Shared Function Colour(Data As Excel.Worksheet, Row As Integer) As Integer
        ' This is the fill colour index of the message cell in column A. The tests expect 4 after
        ' a completed call and 3 after a failed one.
        Return CInt(ExcelHelper.Cell(Data, Row, 1).Interior.ColorIndex)
    End Function

    <Fact>
    Public Sub J13_UploadSelectionCreatesOneOrderPerHeaderKeyAndWritesResultsBack()
        ' Rows 6 and 7 share sold-to party and purchase order, which are the K-flagged steps, so
        ' they form one order with two items. Row 8 forms a second order.
        Dim Wb = OpenRfcWorkbook(Steps(OrderSteps),
                                 {"100123", "PO-1", New Date(2025, 4, 1), "M-1", 2},
                                 {"100123", "PO-1", New Date(2025, 4, 1), "M-2", 3.5},
                                 {"100200", "PO-2", New Date(2025, 5, 2), "M-3", 1})
        Try
            ' Selecting B6:C8 covers rows 6 to 8. Only the first row of each order receives
            ' message, colour and results, which is why row 7 is expected empty.
            Dim Data = Run(Wb, "B6:C8")
            Assert.Equal({"SAP RFC Call completed", "", "SAP RFC Call completed"}, {6, 7, 8}.Select(Function(r) Column(Data, r, "MessageFromSAP")))
            Assert.Equal({4, 4}, {Colour(Data, 6), Colour(Data, 8)})
            ' The second order's number must be the first plus one, so it is derived from row 6
            ' rather than fixed.
            Dim Number = CLng(Column(Data, 6, "OrderNumber"))
            Assert.Equal({"Order " & Number & " for 100123 created with 2 items", "", "Order " & (Number + 1) & " for 100200 created with 1 items"},
                         {6, 7, 8}.Select(Function(r) Column(Data, r, "Result")))
            Assert.Equal(CStr(Number + 1), Column(Data, 8, "OrderNumber"))

            ' Without its message column the upload stops and says why.
            Data.Range("MessageFromSAP").EntireColumn.Delete()
            App.Selection = Data.Range("B6")
            ' ClickRibbon returns the texts of the message boxes shown during the click. The
            ' expected list holds only the missing-column message.
            Assert.Equal({"Not able to find the column for messages"}, ClickRibbon("ButtonExecuteRFC", AddressOf LogOn))
        Finally
            Close(Wb)
        End Try
    End Sub

    ''' <summary>
    ''' The timeout makes the test fail instead of hang if the upload never returns after the sheet
    ''' switch.
    ''' </summary>
    <Fact(Timeout:=60000)>
    Public Async Function J13_UploadEndsWhenTheUserTurnsToAnotherSheetDuringTheCall() As Task
        Dim Wb = OpenRfcWorkbook(Steps(OrderSteps), {"100123", "PO-1", New Date(2025, 4, 1), "M-1", 2})
        ' Notes gives the user another sheet to turn to. Data is then activated and B6 selected by
        ' hand, because Run is not used here.
        Dim Notes As Excel.Worksheet = Wb.Worksheets.Add()
        Notes.Name = "Notes"
        Dim Data As Excel.Worksheet = Wb.Worksheets("Data")
        Data.Activate()
        App.Selection = Data.Range("B6")
        Try
            ' The message cell can't be selected once Notes is the active sheet.
            Await Task.Run(Sub() ClickRibbon("ButtonExecuteRFC", Function(Form)
                                                                    If Not LogOn(Form) Then Return False
                                                                    Notes.Activate()
                                                                    Return True
                                                                End Function))
            ' Once the upload has ended early, Excel must accept user input again.
            Assert.True(App.Interactive)
        Finally
            Close(Wb)
        End Try
    End Function

    <Fact>
    Public Sub J14_EditAddsAndDeletesStepsThatTheNextUploadRunsAndCancelDropsEdits()
        ' The order steps without the last one, the result message, which is added in the editor.
        Dim Wb = OpenRfcWorkbook(Steps(OrderSteps.Take(OrderSteps.Length - 1)), {"100123", "PO-1", New Date(2025, 4, 1), "M-1", 2})
        Dim StepSheet As Excel.Worksheet = Wb.Worksheets("FunctionStepList")
        ' Edit builds one handler per closing button, so the same edits can end with either Cancel
        ' or Save. Any form other than FormFunctionSteps gets False.
        Dim Edit = Function(Button As String) New Func(Of Form, Boolean)(
            Function(Form)
                Dim Editor = TryCast(Form, FormFunctionSteps)
                If Editor Is Nothing Then Return False
                Dim Grid = Editor.DataGridView1
                ' The new step is typed into the blank last row, cell by cell, and the user then clicks another row.
                Dim Last = Grid.Rows.Count - 1
                Assert.Equal(OrderSteps.Length - 1, Last)
                For Each Entry In {"ActionType|GetValue", "Parameter|MESSAGE", "DataName|Result"}
                    ' Each entry names a grid column and its text. Setting the editing control's
                    ' text while in edit mode enters it as typing would.
                    Grid.CurrentCell = Grid.Rows(Last).Cells(Entry.Split("|"c)(0))
                    Grid.BeginEdit(True)
                    Grid.EditingControl.Text = Entry.Split("|"c)(1)
                Next
                ' Moving the current cell to row 0 commits the typed row, as clicking another row
                ' does.
                Grid.CurrentCell = Grid.Rows(0).Cells(0)
                ' The order number's GetValue is deleted as the Delete key does it on a selected row.
                Grid.ClearSelection()
                ' Index 13 (16 steps minus 3) is the GetValue that reads OrderNumber. The appended
                ' row comes after it, so it does not shift it.
                Grid.Rows(OrderSteps.Length - 3).Selected = True
                ' ProcessDeleteKey is non-public on DataGridView, so reflection calls it to take
                ' the same path as pressing Delete on the selected row.
                GetType(DataGridView).GetMethod("ProcessDeleteKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grid, {Keys.Delete})
                Return Press(Editor, Button)
            End Function)
        Try
            ClickRibbon("ButtonEditFunction", Edit("ButtonCancel"))
            ' After Cancel the sheet still holds the 15 original steps: neither the added nor the
            ' deleted step reached it.
            Assert.Equal(OrderSteps.Length - 1, ExcelHelper.ReadTable(StepSheet).Rows.Count)
            ClickRibbon("ButtonEditFunction", Edit("ButtonSave"))
            Dim Saved = FunctionStepLine.FunctionStepDataTableToList(ExcelHelper.ReadTable(StepSheet))
            ' Expected is the full list without index 13. The step added in the editor equals the
            ' last OrderSteps entry, so this is the 15 saved steps.
            Dim Expected = OrderSteps.Where(Function(s, i) i <> OrderSteps.Length - 3)
            Assert.Equal(Expected.Select(Function(s) s.Split("|"c)(0)), Saved.Select(Function(s) s.ActionType))
            Assert.Equal({"MESSAGE", "Result"}, {Saved.Last.Parameter, Saved.Last.DataName})
            ' Index 4 is SOLD_TO's AddValue, so saving from the editor must keep both its D and K
            ' flags.
            Assert.True(Saved(4).IsDataField AndAlso Saved(4).HeaderKey)

            Dim Data = Run(Wb, "B6")
            ' There is one item now, and no order number is written back because its GetValue step
            ' was deleted.
            Assert.Matches("^Order \d+ for 100123 created with 1 items$", Column(Data, 6, "Result"))
            Assert.Equal("", Column(Data, 6, "OrderNumber"))
        Finally
            Close(Wb)
        End Try
    End Sub

    <Fact>
    Public Sub HeadersWrittenFromTheStepsTakeTheUploadAndStayWhenWrittenAgain()
        ' Take(12) keeps the steps up to and including Execute, with no Get steps.
        Dim Wb = OpenRfcWorkbook(Steps(OrderSteps.Take(12)))
        Dim Data As Excel.Worksheet = Wb.Worksheets("Data")
        ' The data sheet starts without columns.
        Data.Range("A1:H1").EntireColumn.Delete()
        ' The add-in's RFC object for this workbook writes the headers from the steps, and its
        ' dialog is answered with OK. The lambda is reused to write the headers a second time.
        Dim WriteHeaders = Sub() Answer(Sub() Globals.ThisAddIn.WorkbooksRFC(Wb).WriteDataHeaders(True), Function(Form) Press(Form, "OK"))
        Try
            WriteHeaders()
            Dim Values = {"SoldTo|100123", "PurchNo|PO-1", "ReqDate|20250401", "Material|M-1", "Quantity|2"}
            For Each Value In Values
                ' Each value goes to whichever column its "Header<DataName>" name points at,
                ' wherever WriteDataHeaders placed it.
                ExcelHelper.Cell(Data, 6, Data.Range("Header" & Value.Split("|"c)(0)).Column).Value = Value.Split("|"c)(1)
            Next
            Run(Wb, "A6")
            ' The five data columns, then the message column.
            Assert.Equal(6, Data.Range("MessageFromSAP").Column)
            Assert.Equal("SAP RFC Call completed", ExcelHelper.CellValueString(Data, 6, 6))

            WriteHeaders()
            Assert.Equal(6, Data.Range("MessageFromSAP").Column)
            ' Writing the headers again must leave the message column in place and keep every
            ' row-6 value under its own header.
            Assert.Equal(Values, Values.Select(Function(v) v.Split("|"c)(0) & "|" & ExcelHelper.CellValueString(Data, 6, Data.Range("Header" & v.Split("|"c)(0)).Column)))
        Finally
            Close(Wb)
        End Try
    End Sub

    <Fact>
    Public Sub CallRfcFillsScalarStructureAndTableAndReadsResultsUntilTheLastRow()
        Dim Parameters As New RfcConfigParameters From {
            {RfcConfigParameters.AppServerHost, "sapdev"}, {RfcConfigParameters.SystemNumber, "00"}, {RfcConfigParameters.User, "ALICE"},
            {RfcConfigParameters.Password, "Welcome1"}, {RfcConfigParameters.Client, "100"}, {RfcConfigParameters.Language, "EN"}}
        ' The test expects several rules here. The parameter name in AddValue is ignored for the
        ' scalar ORDER_TYPE. AddValue under HEADER sets a structure field, and AddTableRow opens a
        ' row for MATERIAL and QUANTITY. A GetValue with no parameter reads the scalar ITEM_COUNT.
        ' A GetTableRow past the last row leaves the step's own Value untouched.
        Dim StepList = Steps({"CreateFunction|Z_ORDER_CREATE", "AddExport|ORDER_TYPE", "AddValue|IGNORED|OR", "AddExport|HEADER",
                              "AddValue|SOLD_TO|100300", "AddTable|ITEMS", "AddTableRow", "AddValue|MATERIAL|M-1", "AddValue|QUANTITY|2",
                              "Execute", "GetImport|ITEM_COUNT", "GetValue", "GetImport|RETURN", "GetValue|MESSAGE",
                              "GetTable|ITEMS", "GetTableRow", "GetValue|ITEM_NO", "GetTableRow", "GetValue|ITEM_NO|unchanged"})
        ' CallRFC is called directly on a destination, bypassing Excel and the ribbon.
        Dim Result = New SAP_RFC_clientNETCon(RfcDestinationManager.GetDestination(Parameters)).CallRFC(StepList, Nothing)
        Assert.False(Result.ExceptionRaised, Result.ExceptionText)
        ' The GetValue results come in step order: ITEM_COUNT, the RETURN message, the first
        ' item's ITEM_NO, then the value read after the rows ran out.
        Dim Values = Result.Result.Where(Function(s) s.ActionType = "GetValue").Select(Function(s) s.Value).ToList()
        Assert.Matches("^Order \d+ for 100300 created with 1 items$", Values(1))
        Assert.Equal({"1", "000010", "unchanged"}, {Values(0), Values(2), Values(3)})
    End Sub

    <Fact>
    Public Sub FailingExecuteTurnsTheMessageCellRedWithItsMessage()
        ' HEADER is never supplied, so Execute fails. The message cell must hold the add-in's own
        ' line, then the function module's error on a second line.
        Dim Wb = OpenRfcWorkbook(Steps({"CreateFunction|Z_ORDER_CREATE", "AddExport|ORDER_TYPE", "AddValue||OR", "Execute|Z_ORDER_CREATE",
                                        "GetImport|ORDER_NUMBER", "GetValue|||OrderNumber"}), {"100123"})
        Try
            Dim Data = Run(Wb, "B6")
            Assert.Equal("Failed to Execute functionZ_ORDER_CREATE" & vbLf &
                         "CALL_FUNCTION_PARM_MISSING: mandatory parameter HEADER of function module Z_ORDER_CREATE was not supplied",
                         Column(Data, 6, "MessageFromSAP"))
            Assert.Equal(3, Colour(Data, 6))
            ' After the failed Execute, no order number is written back.
            Assert.Equal("", Column(Data, 6, "OrderNumber"))
        Finally
            Close(Wb)
        End Try
    End Sub

    <Fact>
    Public Sub StepsThatNeverReachExecuteTurnTheMessageCellRed()
        ' None of the three steps is Execute, and the message is expected to name row 3.
        Dim Wb = OpenRfcWorkbook(Steps({"CreateFunction|Z_ORDER_CREATE", "AddExport|ORDER_TYPE", "AddValue||OR"}), {"100123"})
        Try
            Dim Data = Run(Wb, "B6")
            Assert.Equal("RFC not executed. Stopped on row 3", Column(Data, 6, "MessageFromSAP"))
            Assert.Equal(3, Colour(Data, 6))
        Finally
            Close(Wb)
        End Try
    End Sub

End Class
