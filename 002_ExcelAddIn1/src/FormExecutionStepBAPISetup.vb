' A Windows Forms dialog that sets up one SAP function-call step: the user searches the SAP system
' for a function module, the form loads that function's import and export parameter metadata, and
' then maps the fields of each parameter. The SAP connection is opened on first use through the
' Destination property, which shows a login dialog and caches the result. Load binds the text
' boxes and parameter grids to the ExecutionStepBAPI object, a search or Reload runs LoadMetadata
' to fill or refresh the lists, and selecting a parameter row and then a field row binds the field
' editors and radio buttons to that RfcField. AnythingChanged is set by metadata loads and editor
' events and is read by Cancel, while AcceptChanges records whether OK or Cancel closed the form.
Imports SAP.Middleware.Connector

Public Class FormExecutionStepBAPISetup
    Public Property ExecutionStepBAPI As ExecutionStepBAPI
    Public Property DataFieldList As List(Of DataField)
    Public Property ParameterList As List(Of Parameter)
    ''' <summary>
    ''' Set True by the OK button and False by Cancel; closing the form any other way leaves it at
    ''' its Boolean default of False.
    ''' </summary>
    Public Property AcceptChanges As Boolean
    ''' <summary>
    ''' Set by metadata loads and by editor and radio events, and read by the Cancel handler to
    ''' decide whether to ask for confirmation.
    ''' </summary>
    Private AnythingChanged As Boolean = False
    Private _Destination As RfcDestination

    ''' <summary>
    ''' Opens the connection lazily: while no destination is cached, each access shows the login
    ''' dialog, so aborting it returns Nothing and the next access prompts again. Callers return
    ''' early on Nothing.
    ''' </summary>
    Private ReadOnly Property Destination() As RfcDestination
        Get
            If _Destination Is Nothing Then
                Dim LoginForm As New LoginFormNETCon
                LoginForm.ShowDialog()
                If LoginForm.LoginAborted Then
                    Return Nothing
                Else
                    ' Connection parameters are looked up by the destination name chosen in the
                    ' login dialog, in normal batch mode, and the resulting destination is cached
                    ' for later metadata calls.
                    Dim parms As RfcConfigParameters = Globals.ThisAddIn.SAPDestinationConfigurationNETCon.GetParameters(LoginForm.DestinationName, ISAPCallTransaction.BatchMode.Normal)
                    _Destination = RfcDestinationManager.GetDestination(parms)
                End If
            End If

            Return _Destination
        End Get
    End Property


    ''' <summary>
    ''' The form keeps the caller's ExecutionStepBAPI object itself, and the OnPropertyChanged
    ''' bindings write edits into it as they happen.
    ''' </summary>
    Sub New(ByVal ExecutionStep As ExecutionStepBAPI, ByVal DataFieldList As List(Of DataField), ByVal ParameterList As List(Of Parameter))
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.ExecutionStepBAPI = ExecutionStep
        Me.DataFieldList = DataFieldList
        Me.ParameterList = ParameterList
    End Sub

    Private Sub FormExecutionStepBAPISetup_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only the columns defined in the designer are shown; the grids do not add a column per
        ' property of the bound objects.
        DataGridViewImports.AutoGenerateColumns = False
        DataGridViewImportFields.AutoGenerateColumns = False
        DataGridViewExports.AutoGenerateColumns = False
        DataGridViewExportFields.AutoGenerateColumns = False


        ' Clearing before Add keeps a second "Text" binding from being added to the same control,
        ' which Windows Forms rejects with an exception. OnPropertyChanged pushes every keystroke
        ' into the step object.
        TextBoxBAPIName.DataBindings.Clear()
        TextBoxBAPIName.DataBindings.Add("Text", ExecutionStepBAPI, "BAPIName", False, DataSourceUpdateMode.OnPropertyChanged)
        TextBoxName.DataBindings.Clear()
        TextBoxName.DataBindings.Add("Text", ExecutionStepBAPI, "Name", False, DataSourceUpdateMode.OnPropertyChanged)
        TextBoxDescription.DataBindings.Clear()
        TextBoxDescription.DataBindings.Add("Text", ExecutionStepBAPI, "Description", False, DataSourceUpdateMode.OnPropertyChanged)
        DataGridViewImports.DataSource = ExecutionStepBAPI.ImportList
        DataGridViewExports.DataSource = ExecutionStepBAPI.ExportList

        ' A blank name means a new step: search stays available and the name is editable.
        ' Otherwise the details and tabs are revealed for the stored step, and no metadata is
        ' fetched here, so the grids show the saved lists until Reload is pressed.
        If String.IsNullOrWhiteSpace(Me.ExecutionStepBAPI.BAPIName) Then
            ' no bapi is defined. Let him define a searchstring
            ButtonSearch.Enabled = True
            TextBoxBAPIName.ReadOnly = False
        Else
            ' we have the BAPI already loaded. No more search or update
            ButtonSearch.Enabled = False
            ButtonSearch.Visible = False
            TextBoxBAPIName.ReadOnly = True
            TextBoxDescription.Visible = True
            TextBoxName.Visible = True
            LabelName.Visible = True
            LabelDescription.Visible = True
            TextBoxBAPIName.ReadOnly = True
            TabControl1.Visible = True
        End If

    End Sub

    Private Sub LoadMetadata()
        ' An aborted login leaves the lists and text boxes as they were.
        If Destination Is Nothing Then Return

        ' if the BAPI is read for the first time then the lists will be empty, so get the metadata from SAP
        ' if the BAPI has already been loaded then the lists can have some values and therefore we can't just overwrite the values of the existing list 
        ' as we always lose the import/field settings done by the user
        ' Therefore if the list is not empty we use the update method

        Dim FunctionCallMetadata As New FunctionCallMetadata(Destination)
        If ExecutionStepBAPI.ExportList Is Nothing OrElse ExecutionStepBAPI.ExportList.Count = 0 Then
            ExecutionStepBAPI.ExportList = FunctionCallMetadata.GetRrcParametersExport(ExecutionStepBAPI.BAPIName)
        Else
            ExecutionStepBAPI.ExportList = FunctionCallMetadata.RefreshRrcParametersExport(ExecutionStepBAPI.BAPIName, ExecutionStepBAPI.ExportList)
        End If

        If ExecutionStepBAPI.ImportList Is Nothing OrElse ExecutionStepBAPI.ImportList.Count = 0 Then
            ExecutionStepBAPI.ImportList = FunctionCallMetadata.GetRrcParametersImport(ExecutionStepBAPI.BAPIName)
        Else
            ExecutionStepBAPI.ImportList = FunctionCallMetadata.RefreshRrcParametersImport(ExecutionStepBAPI.BAPIName, ExecutionStepBAPI.ImportList)

        End If

        Dim exceptionsList As List(Of RfcAbapExceptionMetadata) = FunctionCallMetadata.GetRrcExceptions(ExecutionStepBAPI.BAPIName)

        ' Name and description are filled only when blank, so values the user typed survive a
        ' reload; writing to Text also reaches the step object through the binding.
        If String.IsNullOrWhiteSpace(TextBoxDescription.Text) Then
            TextBoxDescription.Text = FunctionCallMetadata.GetDescription(ExecutionStepBAPI.BAPIName)
        End If
        If String.IsNullOrWhiteSpace(TextBoxName.Text) Then
            TextBoxName.Text = ExecutionStepBAPI.BAPIName
        End If


        'refresh screens
        DataGridViewImports.DataSource = Nothing
        ' The DataSource is reset to Nothing first so the grid rebinds even when the refresh hands
        ' back the same list instance.
        DataGridViewImports.DataSource = ExecutionStepBAPI.ImportList
        DataGridViewExports.DataSource = Nothing
        DataGridViewExports.DataSource = ExecutionStepBAPI.ExportList


        ' Marks the step as changed so Cancel asks before discarding.
        AnythingChanged = True

    End Sub

    Private Sub ButtonSearch_Click(sender As Object, e As EventArgs) Handles ButtonSearch.Click


        ' For example "BA" is rejected before any SAP call, while "BAP" goes on to the search.
        If TextBoxBAPIName.Text.Length < 3 Then
            MsgBox("Please enter a search term with at least 3 characters", vbInformation, "Search for RFC function in SAP")
        Else

            If Destination Is Nothing Then Return

            Dim FunctionCallMetadata As New FunctionCallMetadata(Destination)

            Dim searchstring As String = TextBoxBAPIName.Text
            ' A term without wildcards is wrapped on both sides, so "CUSTOMER" becomes
            ' "*CUSTOMER*", while "BAPI_CUST*" is passed unchanged.
            If Not searchstring.Contains("*") Then
                searchstring = "*" & searchstring & "*"
            End If

            Dim list As List(Of String)

            Try
                ' The Finally block restores the arrow cursor whether or not the search call
                ' fails.
                Me.Cursor = Cursors.WaitCursor
                list = FunctionCallMetadata.GetFunctionList(searchstring)
            Catch ex As Exception
                Throw ex
            Finally
                Me.Cursor = Cursors.Arrow
            End Try

            If list Is Nothing OrElse list.Count = 0 Then
                MsgBox("No match found", vbInformation, "Search for RFC function in SAP")
                Return
            ElseIf list.Count = 1 Then
                If TextBoxBAPIName.Text = list.First Then
                    MsgBox(TextBoxBAPIName.Text & " found in SAP", vbInformation, "Search for RFC function in SAP")
                Else
                    TextBoxBAPIName.Text = list.First
                End If
            Else
                'show interactive form to select from results 
                Dim form As New FormSelectFromListOfString(list)
                form.ShowDialog()

                If form.IsCancelled Then
                    Return
                Else
                    TextBoxBAPIName.Text = form.SelectedItem
                End If
            End If

            ' Once a function is chosen the search button is hidden and the name made read-only,
            ' so the function of this step cannot be changed again in this form; for a new step
            ' the lists are empty, so LoadMetadata fetches them fresh.
            ButtonSearch.Enabled = False
            ButtonSearch.Visible = False
            TextBoxDescription.Visible = True
            LabelDescription.Visible = True
            TextBoxBAPIName.ReadOnly = True
            TabControl1.Visible = True
            TextBoxName.Visible = True
            LabelName.Visible = True

            LoadMetadata()
        End If
    End Sub



    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' With no recorded change the form closes at once; answering No keeps the dialog open.
        If AnythingChanged Then
            If MsgBox("Do you want to CANCEL all changes?", MsgBoxStyle.YesNo, "Cancel changes") = MsgBoxResult.Yes Then
                AcceptChanges = False
                Close()
            Else
                Exit Sub
            End If
        End If
        AcceptChanges = False
        Close()
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        AcceptChanges = True
        Close()
    End Sub


    ''' <summary>
    ''' Reload goes through LoadMetadata, whose refresh path keeps the field settings already made
    ''' on non-empty lists.
    ''' </summary>
    Private Sub ButtonReload_Click(sender As Object, e As EventArgs) Handles ButtonReload.Click
        LoadMetadata()
    End Sub

    Private Sub DataGridViewImports_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewImports.SelectionChanged
        ' Shows the fields of the first selected import parameter; when nothing is selected the
        ' fields grid keeps its previous list.
        If DataGridViewImports.SelectedRows.Count >= 1 Then
            DataGridViewImportFields.DataSource = Nothing
            ' The cast requires the rows of the import grid to be bound to RfcParameterImport
            ' items.
            DataGridViewImportFields.DataSource = CType(DataGridViewImports.SelectedRows(0).DataBoundItem, RfcParameterImport).Fields
        End If
    End Sub

    Private Sub DataGridViewFields_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewImportFields.SelectionChanged
        ' With no field selected the mapping group is hidden, which also keeps the radio handlers
        ' from being used without a selected row.
        If DataGridViewImportFields.SelectedRows.Count < 1 Then
            GroupBox1.Visible = False
            Return
        End If

        GroupBox1.Visible = True
        Dim currentField As RfcField = CType(DataGridViewImportFields.SelectedRows(0).DataBoundItem, RfcField)

        ' Setting Checked raises the radio's CheckedChanged handler when its state changes; that
        ' handler reads SelectedRows(0), which is already the new field, writes the same action
        ' back and sets AnythingChanged. An action outside these four cases leaves the radios as
        ' they were.
        Select Case currentField.FieldAction
            Case RfcField.Action.NotUsed
                RadioButtonNotUsed.Checked = True
            Case RfcField.Action.FixedValue
                RadioButtonFixedValue.Checked = True
            Case RfcField.Action.DataField
                RadioButtonDataField.Checked = True
            Case RfcField.Action.ParameterField
                RadioButtonParameter.Checked = True
        End Select

        ' reset databindings (Mono keeps a cleared binding hooked to its control, still writing into the
        ' field it was bound to, so the old bindings are set to Never first)
        For Each OldBinding As Binding In New Control() {TextBoxFixedValue, ComboBoxDataFieldName, ComboBoxParameterName}.SelectMany(Function(c) c.DataBindings.Cast(Of Binding))
            OldBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
        Next
        TextBoxFixedValue.DataBindings.Clear()
        ' These bindings use the default update mode, so typed values reach the field when the
        ' control validates rather than on every keystroke.
        TextBoxFixedValue.DataBindings.Add("Text", currentField, "FixedValue")
        ComboBoxDataFieldName.DataBindings.Clear()
        ComboBoxDataFieldName.DataBindings.Add("Text", currentField, "DataField")
        ComboBoxParameterName.DataBindings.Clear()
        ComboBoxParameterName.DataBindings.Add("Text", currentField, "ParameterName")

        ' Type, length and decimals come from the SAP metadata and are shown read-only.
        LabelDataType.Text = currentField.DataType.ToString
        LabelLength.Text = currentField.Length.ToString
        LabelDecimals.Text = currentField.Decimals.ToString

    End Sub

    ''' <summary>
    ''' Each mapping radio sets the selected field's action and enables its own editor when checked,
    ''' and disables that editor when unchecked. Both directions set AnythingChanged, and
    ''' SelectedRows(0) needs a selected field row, which the visible group box implies.
    ''' </summary>
    Private Sub RadioButtonFixedValue_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonFixedValue.CheckedChanged
        If RadioButtonFixedValue.Checked Then
            TextBoxFixedValue.Enabled = True
            Dim currentField As RfcField = CType(DataGridViewImportFields.SelectedRows(0).DataBoundItem, RfcField)
            currentField.FieldAction = RfcField.Action.FixedValue
        Else
            TextBoxFixedValue.Enabled = False
        End If
        AnythingChanged = True
    End Sub

    Private Sub RadioButtonDataField_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonDataField.CheckedChanged
        If RadioButtonDataField.Checked Then

            Dim currentField As RfcField = CType(DataGridViewImportFields.SelectedRows(0).DataBoundItem, RfcField)
            ComboBoxDataFieldName.Enabled = True
            currentField.FieldAction = RfcField.Action.DataField
            If String.IsNullOrWhiteSpace(currentField.DataField) Then
            End If
        Else
            ComboBoxDataFieldName.Enabled = False
        End If
        AnythingChanged = True
    End Sub

    Private Sub RadioButtonParameter_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonParameter.CheckedChanged
        If RadioButtonParameter.Checked Then
            ComboBoxParameterName.Enabled = True
            Dim currentField As RfcField = CType(DataGridViewImportFields.SelectedRows(0).DataBoundItem, RfcField)
            currentField.FieldAction = RfcField.Action.ParameterField
        Else
            ComboBoxParameterName.Enabled = False
        End If
        AnythingChanged = True
    End Sub


    ''' <summary>
    ''' Not used has no editor of its own, so only the action is written.
    ''' </summary>
    Private Sub RadioButtonNotUsed_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonNotUsed.CheckedChanged
        If RadioButtonNotUsed.Checked Then
            Dim currentField As RfcField = CType(DataGridViewImportFields.SelectedRows(0).DataBoundItem, RfcField)
            currentField.FieldAction = RfcField.Action.NotUsed
        End If
        AnythingChanged = True
    End Sub

    ''' <summary>
    ''' These change handlers also fire when the bindings push a newly selected field's values into
    ''' the controls, so moving between fields can set AnythingChanged.
    ''' </summary>
    Private Sub TextBoxFixedValue_TextChanged(sender As Object, e As EventArgs) Handles TextBoxFixedValue.TextChanged
        AnythingChanged = True
    End Sub

    Private Sub ComboBoxDataFieldName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxDataFieldName.SelectedIndexChanged
        AnythingChanged = True
    End Sub

    Private Sub ComboBoxParameterName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxParameterName.SelectedIndexChanged
        AnythingChanged = True
    End Sub

    Private Sub ComboBoxParameterName_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxParameterName.TextChanged
        AnythingChanged = True
    End Sub

    Private Sub ComboBoxDataFieldName_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxDataFieldName.TextChanged
        AnythingChanged = True
    End Sub

    ' events for exports

    Private Sub DataGridViewExports_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewExports.SelectionChanged
        ' Same pattern as the import side: the fields of the first selected export parameter are
        ' shown, rebinding through Nothing.
        If DataGridViewExports.SelectedRows.Count >= 1 Then
            DataGridViewExportFields.DataSource = Nothing
            DataGridViewExportFields.DataSource = CType(DataGridViewExports.SelectedRows(0).DataBoundItem, RfcParameterExport).Fields
        End If
    End Sub

    ''' <summary>
    ''' Export fields support two actions; any other action leaves RadioButtonIgnore and
    ''' RadioButtonToExcel as they were. Checking a radio here raises its handler, which writes that
    ''' action back to the newly selected field.
    ''' </summary>
    Private Sub DataGridViewExportFields_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewExportFields.SelectionChanged
        If DataGridViewExportFields.SelectedRows.Count < 1 Then
            GroupBox2.Visible = False
            Return
        End If

        GroupBox2.Visible = True
        Dim currentField As RfcField = CType(DataGridViewExportFields.SelectedRows(0).DataBoundItem, RfcField)

        Select Case currentField.FieldAction
            Case RfcField.Action.NotUsed
                RadioButtonIgnore.Checked = True
            Case RfcField.Action.ReturnField
                RadioButtonToExcel.Checked = True
        End Select

        ' reset databindings (old ones set to Never first, as above)
        For Each OldBinding As Binding In ComboBoxDataToExcelField.DataBindings
            OldBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
        Next
        ComboBoxDataToExcelField.DataBindings.Clear()
        ' The chosen name is written into the field's DataField property, the same property the
        ' import side uses for data-field mapping.
        ComboBoxDataToExcelField.DataBindings.Add("Text", currentField, "DataField")

        LabelDataTypeExportField.Text = currentField.DataType.ToString
        LabelLenghtExportField.Text = currentField.Length.ToString
        LabelDecimalsExportFields.Text = currentField.Decimals.ToString

    End Sub

    ''' <summary>
    ''' Ignoring writes NotUsed; the combo box is disabled by the ToExcel handler when that radio
    ''' becomes unchecked.
    ''' </summary>
    Private Sub RadioButtonIgnore_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonIgnore.CheckedChanged
        If RadioButtonIgnore.Checked Then
            Dim currentField As RfcField = CType(DataGridViewExportFields.SelectedRows(0).DataBoundItem, RfcField)
            currentField.FieldAction = RfcField.Action.NotUsed
        End If
        AnythingChanged = True
    End Sub

    ''' <summary>
    ''' Checking ToExcel enables the target combo box and marks the field as ReturnField; unchecking
    ''' disables the combo box without changing the action.
    ''' </summary>
    Private Sub RadioButtonToExcel_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonToExcel.CheckedChanged
        If RadioButtonToExcel.Checked Then
            ComboBoxDataToExcelField.Enabled = True
            Dim currentField As RfcField = CType(DataGridViewExportFields.SelectedRows(0).DataBoundItem, RfcField)
            currentField.FieldAction = RfcField.Action.ReturnField
        Else
            ComboBoxDataToExcelField.Enabled = False
        End If
        AnythingChanged = True
    End Sub

    Private Sub ComboBoxDataToExcelField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxDataToExcelField.SelectedIndexChanged
        AnythingChanged = True
    End Sub

    Private Sub ComboBoxDataToExcelField_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxDataToExcelField.TextChanged
        AnythingChanged = True
    End Sub
End Class
