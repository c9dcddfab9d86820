Imports System.IO
Imports System.Xml.Linq
Imports ExcelAddIn1
Imports Microsoft.Office.Core
Imports SAP.Middleware.Connector
Imports Excel = Microsoft.Office.Interop.Excel

' J15 (SAP upload > Edit Definition) and J16 (FullFunctionWorkbookHandler.OpenNew) in the loaded add-in, with the
' dialogs answered here as a user would, against the SAP stand-in's function modules; and the rule they rest on: the
' FileDefinition's round trip through the workbook's custom XML part (id in Parameters!A1).
Public Class FullFunctionTests


    ''' <summary>
    ''' Every test gets its own instance, so the SAP connection is set before any test body runs;
    ''' the log-on and function-module lookups in the dialogs depend on it.
    ''' </summary>
    Public Sub New()
        TestHost.UseSapConnection()
    End Sub

    ''' <summary>A full-function workbook made here (Data, Parameters, the document property), saved and opened as a user does.</summary>
    Private Shared Function OpenDefinitionWorkbook() As Excel.Workbook
        ' The first sheet of a new workbook becomes Data and a second sheet becomes Parameters;
        ' the boolean RoboTransact property is set True, the same property that
        ' Utility.DocPropertyIsTrue checks later.
        Dim Wb = App.Workbooks.Add()
        CType(Wb.Worksheets(1), Excel.Worksheet).Name = "Data"
        Wb.Worksheets.Add().Name = "Parameters"
        CType(Wb.CustomDocumentProperties, DocumentProperties).Add("RoboTransact", False, MsoDocProperties.msoPropertyTypeBoolean, True)
        ' A random temporary name keeps tests from sharing a path. Saving, closing and reopening
        ' brings the workbook back in through Open, as a user's file would come. The tests then
        ' expect a handler in WorkbooksFullFunction for it.
        Dim File = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xlsx")
        Wb.SaveAs(File)
        Wb.Close()
        Return App.Workbooks.Open(File)
    End Function

    ''' <summary>
    ''' The path is read before Close because the closed workbook object can no longer be asked for
    ''' it. Callers must go on with the returned workbook, since the argument is closed.
    ''' </summary>
    Private Shared Function Reopen(Wb As Excel.Workbook) As Excel.Workbook
        Dim File = Wb.FullName
        Wb.Save()
        Wb.Close()
        Return App.Workbooks.Open(File)
    End Function

    ''' <summary>The XML of the part whose id Parameters!A1 holds, after checking it is the workbook's only part.</summary>
    Private Shared Function DefinitionPart(Wb As Excel.Workbook) As String
        ' The one-element array is compared with the ids of all parts. The check fails if there is
        ' no part, a second part, or a part other than the one A1 names. A save that added a part
        ' instead of replacing it would therefore fail here.
        Dim Id = ExcelHelper.CellValueString(Wb.Worksheets("Parameters"), 1, 1)
        Assert.Equal({Id}, Wb.CustomXMLParts.Cast(Of CustomXMLPart).Select(Function(p) p.Id))
        Return Wb.CustomXMLParts.SelectByID(Id).XML
    End Function


    ''' <summary>
    ''' With the first setup dialog, "NO_SUCH_FUNCTION" yields the "No match found" message and
    ''' "RFC_" leads to the pick list of matches.
    ''' </summary>
    Private Shared Sub Search(Setup As FormExecutionStepBAPISetup, Term As String)
        Type(Setup.TextBoxBAPIName, Term)
        Press(Setup, "ButtonSearch")
    End Sub

    ''' <summary>Selects the parameter, then its field, as a user clicks the rows; sets the role and types its value.</summary>
    Private Shared Sub SetRole(Parameters As DataGridView, Fields As DataGridView, Parameter As String, Field As String, Role As RadioButton, Input As Control, Value As String)
        ' The parameter grid is handled before the field grid, as a user picks the parameter and
        ' then its field. Single throws if no row, or more than one row, carries the name.
        For Each Grid In {Parameters, Fields}
            Dim Name = If(Grid Is Parameters, Parameter, Field)
            Grid.ClearSelection()
            Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.DataBoundItem.Name = Name).Selected = True
        Next
        Role.Checked = True
        Type(Input, Value)
    End Sub

    ''' <summary>"PARAMETER-FIELD Role value" for each included field of the step.</summary>
    Private Shared Function Roles(BapiStep As ExecutionStepBAPI) As IEnumerable(Of String)
        ' Import parameters come first, then export parameters, each with its included fields in
        ' list order. FixedValue shows FixedValue, ParameterField shows ParameterName, and every
        ' other action shows DataField. For example, ORDER_NUMBER set to ReturnField with
        ' DataField "OrderNumber" gives "ORDER_NUMBER-ORDER_NUMBER ReturnField OrderNumber".
        Return BapiStep.ImportList.Cast(Of RfcParameter).Concat(BapiStep.ExportList).SelectMany(
            Function(p) p.Fields.Where(Function(f) f.Included).Select(
                Function(f) $"{p.Name}-{f.Name} {f.FieldAction} " & If(f.FieldAction = RfcField.Action.FixedValue, f.FixedValue,
                                                                      If(f.FieldAction = RfcField.Action.ParameterField, f.ParameterName, f.DataField))))
    End Function

    ''' <summary>
    ''' Assert.Equal compares sequences in order, so this array must follow the parameters' order in
    ''' ImportList and then ExportList. Both the dialog test and the round-trip test compare against
    ''' it, which ties the roles set through the dialogs to the roles set in code.
    ''' </summary>
    Private Shared ReadOnly OrderRoles As String() = {"ORDER_TYPE-ORDER_TYPE FixedValue OR", "DOC_DATE-DOC_DATE ParameterField DocDate",
                                                      "HEADER-SOLD_TO DataField SoldTo", "ORDER_NUMBER-ORDER_NUMBER ReturnField OrderNumber"}

    <Fact>
    Public Sub J15_EditDefinitionSavesActionsAndBapiStepsInTheXmlPartAndReadsThemBackOnReopen()
        Dim Wb = OpenDefinitionWorkbook()
        Dim Offered As List(Of String) = Nothing
        Dim BapiDialogs = 0
        Try
            ' The callback answers each dialog as it appears, with the log-on form taken first,
            ' and ClickRibbon returns the messages that were shown.
            Dim Messages = ClickRibbon("ButtonEditDef",
                Function(Form)
                    If LogOn(Form) Then Return True
                    If TypeOf Form Is FormFileDefinition Then
                        Dim Editor = CType(Form, FormFileDefinition)
                        ' Two actions are added and the second, "Obsolete", is deleted, which
                        ' leaves only "Create order". Edit then opens the action setup for the
                        ' remaining action before the definition is saved.
                        Press(Editor, "ButtonAdd")
                        Type(Editor.TextBoxName, "Create order")
                        Press(Editor, "ButtonAdd")
                        Type(Editor.TextBoxName, "Obsolete")
                        Press(Editor, "ButtonDelete")
                        Press(Editor, "ButtonEdit")
                        Return Press(Editor, "ButtonSave")
                    ElseIf TypeOf Form Is FormActionSetup Then
                        ' Each press opens a step setup dialog, and the BapiDialogs counter tells
                        ' the first dialog from the second.
                        Press(Form, "ButtonAddBAPI")
                        Press(Form, "ButtonAddBAPI")
                        Return Press(Form, "ButtonSave")
                    ElseIf TypeOf Form Is FormSelectFromListOfString Then
                        Dim Pick = CType(Form, FormSelectFromListOfString)
                        ' Offered is overwritten each time a pick list appears. The later
                        ' assertion on it therefore also shows that the ORDER_CREATE search picked
                        ' its function without offering a list.
                        Offered = Pick.Items
                        Pick.SelectedItem = "RFC_READ_TABLE"
                        Return Press(Pick, "ButtonOK")
                    ElseIf TypeOf Form Is FormExecutionStepBAPISetup Then
                        Dim Setup = CType(Form, FormExecutionStepBAPISetup)
                        BapiDialogs += 1
                        If BapiDialogs = 1 Then
                            Search(Setup, "NO_SUCH_FUNCTION")
                            Search(Setup, "RFC_")
                        Else
                            Search(Setup, "ORDER_CREATE")
                            SetRole(Setup.DataGridViewImports, Setup.DataGridViewImportFields, "ORDER_TYPE", "ORDER_TYPE", Setup.RadioButtonFixedValue, Setup.TextBoxFixedValue, "OR")
                            SetRole(Setup.DataGridViewImports, Setup.DataGridViewImportFields, "DOC_DATE", "DOC_DATE", Setup.RadioButtonParameter, Setup.ComboBoxParameterName, "DocDate")
                            SetRole(Setup.DataGridViewImports, Setup.DataGridViewImportFields, "HEADER", "SOLD_TO", Setup.RadioButtonDataField, Setup.ComboBoxDataFieldName, "SoldTo")
                            ' The exports tab is selected before the export grids are used, as a
                            ' user would do.
                            Setup.TabControl1.SelectedTab = Setup.TabPageExports
                            SetRole(Setup.DataGridViewExports, Setup.DataGridViewExportFields, "ORDER_NUMBER", "ORDER_NUMBER", Setup.RadioButtonToExcel, Setup.ComboBoxDataToExcelField, "OrderNumber")
                        End If
                        Return Press(Setup, "ButtonOK")
                    End If
                    Return False
                End Function)
            Assert.Contains("No match found", Messages)
            Assert.Equal({"RFC_READ_TABLE", "RFC_FUNCTION_SEARCH"}, Offered)
            ' The saved XML has FileDefinition as its root and one BAPIName element per step, in
            ' step order.
            Dim Xml = XDocument.Parse(DefinitionPart(Wb))
            Assert.Equal("FileDefinition", Xml.Root.Name.LocalName)
            Assert.Equal({"RFC_READ_TABLE", "Z_ORDER_CREATE"}, Xml.Descendants().Where(Function(e) e.Name.LocalName = "BAPIName").Select(Function(e) e.Value))

            ' Reopened, the definition reads back; deleting the last step and cancelling both dialogs keeps it.
            Wb = Reopen(Wb)
            ' The definition and its steps are captured from the editor before Cancel, so they can
            ' be checked after the dialogs close.
            Dim Loaded As FileDefinition = Nothing
            Dim Steps As List(Of ExecutionStepBAPI) = Nothing
            Dim Remaining = 0
            Messages = ClickRibbon("ButtonEditDef",
                Function(Form)
                    If TypeOf Form Is FormFileDefinition Then
                        Loaded = CType(Form, FormFileDefinition).FileDefinition
                        Steps = Loaded.Actions.Single().ExecutionSteps.Cast(Of ExecutionStepBAPI).ToList()
                        Press(Form, "ButtonEdit")
                        Return Press(Form, "ButtonCancel")
                    ElseIf TypeOf Form Is FormActionSetup Then
                        Dim Setup = CType(Form, FormActionSetup)
                        ' Index 1 is the second step, Z_ORDER_CREATE. Deleting it leaves one step
                        ' in the list, and Cancel then raises the confirmation, which is the only
                        ' message expected.
                        Setup.ListBoxSteps.SelectedIndex = 1
                        Press(Setup, "ButtonDelete")
                        Remaining = Setup.ListBoxSteps.Items.Count
                        Return Press(Setup, "ButtonCancel")
                    End If
                    Return False
                End Function)
            Assert.Equal({"Do you want to CANCEL all changes?"}, Messages)
            Assert.Equal(1, Remaining)
            Assert.Equal("Create order", Loaded.Actions.Single().Name)
            ' The loaded definition still has both steps after Cancel, so the deletion in the
            ' cancelled dialog did not reach it.
            Assert.Equal(2, Loaded.Actions(0).ExecutionSteps.Count)
            ' The Name, BAPIName and Description of each step, joined with "|".
            Assert.Equal({"RFC_READ_TABLE|RFC_READ_TABLE|External access to R/3 tables via RFC", "Z_ORDER_CREATE|Z_ORDER_CREATE|Create a sales order with its items"},
                         Steps.Select(Function(s) s.Name & "|" & s.BAPIName & "|" & s.Description))
            ' The imports of RFC_READ_TABLE read back although the dialog gave them no roles.
            Assert.Equal({"QUERY_TABLE", "DELIMITER"}, Steps(0).ImportList.Select(Function(p) p.Name))
            Assert.Equal(OrderRoles, Roles(Steps(1)))

            ' A part id that names no part is reported on reopen, and the workbook gets no handler.
            ExcelHelper.Cell(Wb.Worksheets("Parameters"), 1, 1).Value = "{" & Guid.Empty.ToString() & "}"
            ' Answer collects the message boxes raised while reopening. Wb is reassigned inside
            ' the lambda, so Finally closes the reopened workbook.
            Messages = Answer(Sub() Wb = Reopen(Wb))
            Assert.Contains(Messages, Function(m) m.StartsWith("Error loading File Definition."))
            Assert.False(Globals.ThisAddIn.WorkbooksFullFunction.ContainsKey(Wb))
        Finally
            Close(Wb)
        End Try
    End Sub

    <Fact>
    Public Sub J15_ARenameMoveOrDeleteAloneCanBeSaved()
        ' Each Edit opens the editor, applies one change, and requires Save to be enabled, which
        ' shows that this single change alone marks the definition as changed.
        Dim Wb = OpenDefinitionWorkbook()
        Dim Edit = Sub(Change As System.Action(Of FormFileDefinition))
                       ClickRibbon("ButtonEditDef", Function(Form)
                                                        Dim Editor = CType(Form, FormFileDefinition)
                                                        Change(Editor)
                                                        Assert.True(Editor.ButtonSave.Enabled)
                                                        Return Press(Editor, "ButtonSave")
                                                    End Function)
                   End Sub
        Try
            ' Trace of the edits: adding gives A, B, C; the rename acts on the action selected
            ' when the editor opens, giving First, B, C; moving index 2 up gives First, C, B;
            ' moving index 0 down gives C, First, B; deleting index 2 leaves C, First.
            Edit(Sub(Editor)
                     For Each Name In {"A", "B", "C"}
                         Press(Editor, "ButtonAdd")
                         Type(Editor.TextBoxName, Name)
                     Next
                 End Sub)
            Edit(Sub(Editor) Type(Editor.TextBoxName, "First"))
            Edit(Sub(Editor)
                     Editor.ListBoxActions.SelectedIndex = 2
                     Press(Editor, "ButtonMoveUp")
                 End Sub)
            Edit(Sub(Editor)
                     Editor.ListBoxActions.SelectedIndex = 0
                     Press(Editor, "ButtonMoveDown")
                 End Sub)
            Edit(Sub(Editor)
                     Editor.ListBoxActions.SelectedIndex = 2
                     Press(Editor, "ButtonDelete")
                 End Sub)
            ' Only action names appear as Name elements here, because the actions have no steps.
            Assert.Equal({"C", "First"}, XDocument.Parse(DefinitionPart(Wb)).Descendants().Where(Function(e) e.Name.LocalName = "Name").Select(Function(e) e.Value))
        Finally
            Close(Wb)
        End Try
    End Sub

    <Fact>
    Public Sub J16_OpenNewMakesASavedFullFunctionWorkbookAndOpensTheDefinitionEditor()
        Dim File = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xlsx")
        Dim Handler As FullFunctionWorkbookHandler = Nothing
        ' OrElse lets the file dialog take the chosen path. Otherwise the definition editor gets
        ' one action added and is saved; any other form gets False.
        Answer(Sub() Handler = FullFunctionWorkbookHandler.OpenNew(),
               Function(Form) ChooseFile(Form, File) OrElse (TypeOf Form Is FormFileDefinition AndAlso Press(Form, "ButtonAdd") AndAlso Press(Form, "ButtonSave")))
        ' The workbook that OpenNew created is taken to be the active one.
        Dim Wb = App.ActiveWorkbook
        Try
            Assert.Same(Handler, Globals.ThisAddIn.WorkbooksFullFunction(Wb))
            Assert.Equal(File, Wb.FullName)
            ' The sheet names are sorted, so the order of the tabs does not matter.
            Assert.Equal({"Data", "Parameters"}, Wb.Worksheets.Cast(Of Excel.Worksheet).Select(Function(s) s.Name).OrderBy(Function(n) n))
            Assert.Equal(Excel.XlSheetVisibility.xlSheetHidden, CType(Wb.Worksheets("Parameters"), Excel.Worksheet).Visible)
            Dim Title = ExcelHelper.Cell(Wb.Worksheets("Data"), 1, 1)
            ' A1 on Data holds the file name without extension in bold 16-point type; the three
            ' values are compared as strings.
            Assert.Equal({Path.GetFileNameWithoutExtension(File), "16", "True"}, {CStr(Title.Value), CStr(Title.Font.Size), CStr(Title.Font.Bold)})
            ' The action added in the editor is saved under its default name, "New action".
            Assert.Contains("<Name>New action</Name>", DefinitionPart(Wb))
            ' After reopening, the document property is still true and the add-in has registered a
            ' handler again.
            Wb = Reopen(Wb)
            Assert.True(Utility.DocPropertyIsTrue("RoboTransact", Wb))
            Assert.True(Globals.ThisAddIn.WorkbooksFullFunction.ContainsKey(Wb))
        Finally
            Close(Wb)
        End Try
    End Sub

    <Fact>
    Public Sub DefinitionWithEveryStepTypeAndListRoundTripsThroughTheXmlPartUnchanged()
        ' These parameters make the destination from which FunctionCallMetadata reads the import
        ' and export lists of the function module.
        Dim Parameters As New RfcConfigParameters From {
            {RfcConfigParameters.AppServerHost, "sapdev"}, {RfcConfigParameters.SystemNumber, "00"}, {RfcConfigParameters.User, "ALICE"},
            {RfcConfigParameters.Password, "Welcome1"}, {RfcConfigParameters.Client, "100"}, {RfcConfigParameters.Language, "EN"}}
        Dim Metadata As New FunctionCallMetadata(RfcDestinationManager.GetDestination(Parameters))
        ' ExecutionStepBAPI is the only step type there is.
        Dim Order As New ExecutionStepBAPI With {.Name = "Order", .Description = "Create order", .BAPIName = "Z_ORDER_CREATE",
            .ImportList = Metadata.GetRrcParametersImport("Z_ORDER_CREATE"), .ExportList = Metadata.GetRrcParametersExport("Z_ORDER_CREATE")}
        ' Fields of the single parameter with that name; index 0 is its first field.
        Dim Field = Function(List As IEnumerable(Of RfcParameter), Name As String) List.Single(Function(p) p.Name = Name).Fields
        Field(Order.ImportList, "ORDER_TYPE")(0).FieldAction = RfcField.Action.FixedValue
        Field(Order.ImportList, "ORDER_TYPE")(0).FixedValue = "OR"
        Field(Order.ImportList, "DOC_DATE")(0).FieldAction = RfcField.Action.ParameterField
        Field(Order.ImportList, "DOC_DATE")(0).ParameterName = "DocDate"
        Field(Order.ImportList, "HEADER")(0).FieldAction = RfcField.Action.DataField
        Field(Order.ImportList, "HEADER")(0).DataField = "SoldTo"
        Field(Order.ExportList, "ORDER_NUMBER")(0).FieldAction = RfcField.Action.ReturnField
        Field(Order.ExportList, "ORDER_NUMBER")(0).DataField = "OrderNumber"
        Dim Definition As New FileDefinition With {
            .Actions = New List(Of Action) From {New Action With {.Name = "Create order", .Description = "Orders", .MenuText = "Create", .Active = True,
                .ExecutionSteps = New List(Of IExecutionStep) From {Order},
                .Authorizations = New List(Of Authorization) From {New Authorization With {.Name = "Sales", .AuthObject = "V_VBAK_AAT", .Field1 = "AUART", .Value1 = "OR"}}}},
            .DataFieldList = New List(Of DataField) From {New DataField With {.Name = "SoldTo", .HeaderText = "Sold-to", .Type = RfcDataType.CHAR, .Level = DataField.DataTypeNestingLevel.Header}},
            .ParameterList = New List(Of Parameter) From {New Parameter With {.Name = "DocDate", .Type = RfcDataType.DATE}}}
        ' FileDefinition is a private instance field of the handler. Setting it through reflection
        ' puts a complete definition in place without going through the dialogs.
        Dim DefinitionField = GetType(FullFunctionWorkbookHandler).GetField("FileDefinition", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim Wb = OpenDefinitionWorkbook()
        Try
            Dim Handler = Globals.ThisAddIn.WorkbooksFullFunction(Wb)
            DefinitionField.SetValue(Handler, Definition)
            ' Saving twice and then calling DefinitionPart, with its single-part check, shows that
            ' a second save replaces the part instead of adding another.
            Handler.SaveFileDef()
            Handler.SaveFileDef()
            Dim Saved = DefinitionPart(Wb)
            Wb = Reopen(Wb)
            Handler = Globals.ThisAddIn.WorkbooksFullFunction(Wb)
            ' GetValue returns Object; it is assigned to the typed variable by an implicit
            ' conversion.
            Dim Loaded As FileDefinition = DefinitionField.GetValue(Handler)
            Assert.Equal(OrderRoles, Roles(Loaded.Actions(0).ExecutionSteps(0)))
            ' The enum values Level and Type are compared through ToString, so "Header" and "DATE"
            ' are their member names.
            Assert.Equal({"V_VBAK_AAT", "Header", "DATE"}, {Loaded.Actions(0).Authorizations(0).AuthObject, Loaded.DataFieldList(0).Level.ToString, Loaded.ParameterList(0).Type.ToString})
            ' Saving the loaded definition again must give the same XML as the first save, so
            ' loading loses, adds or reorders nothing that is written out.
            Handler.SaveFileDef()
            Assert.Equal(Saved, DefinitionPart(Wb))
        Finally
            Close(Wb)
        End Try
    End Sub

End Class
