' Shows and edits the actions of a file definition in a Telerik grid, with each action's execution
' steps in a child template beneath it. The constructor stores the definition and sets _loading.
' Load then makes sure an action list exists and calls SetUpGrid, which chains to SetUpGridColumns
' and SetUpActionStepsChildTemplate, where both templates are finally bound. Once that finishes,
' _loading is cleared, so only later selection changes reach DataRules and toggle the toolbar
' buttons. The grid binds the definition's own Actions list, so an action added through the
' toolbar goes straight into the object the caller passed in.
Imports Telerik.WinControls.UI

Public Class FormFileDefinition1
    Public Property FileDefinition As FileDefinition
    Public Property AcceptChanges As Boolean

    ''' <summary>
    ''' FileDefinition must not be Nothing: Load reads its Actions, and the resulting exception
    ''' would be reported there, leaving the grid empty.
    ''' </summary>
    Public Sub New(FileDefinition As FileDefinition)

        ' This call is required by the designer.
        _loading = True
        InitializeComponent()

        Me.FileDefinition = FileDefinition


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Property _loading As Boolean


    Private Sub FormFileDefinition1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' This must run before SetUpGrid, because binding reads FileDefinition.Actions. A
            ' definition without actions gets an empty list, so new actions can be added.
            If Me.FileDefinition.Actions Is Nothing Then Me.FileDefinition.Actions = New List(Of Action)
            SetUpGrid()
            _loading = False
        Catch ex As Exception
            ' The stack trace goes in as the log detail, and the exception message is appended to
            ' the text shown to the user.
            Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error setting up the actions grid. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only editing existing cells is allowed here; adding, deleting and reordering are off, so the
    ''' action list changes only through the toolbar handlers. It calls SetUpGridColumns last, so
    ''' the columns exist before any data source is set.
    ''' </summary>
    Private Sub SetUpGrid()
        With Actions
            .TableElement.BorderWidth = 0
            .TableElement.BorderBoxStyle = Telerik.WinControls.BorderBoxStyle.FourBorders
            .TableElement.BorderTopWidth = 0
            .TableElement.BorderLeftWidth = 0
            .TableElement.BorderBottomWidth = 0
            .TableElement.BorderRightWidth = 0
            .AllowAddNewRow = False
            .AllowColumnReorder = False
            .AllowDeleteRow = False
            .AllowColumnResize = False
            .AllowEditRow = True
            .AllowRowReorder = False
            .AllowRowResize = False
            .AllowSearchRow = False
            .AllowDragToGroup = False
            .ShowGroupPanel = False
            .AllowAutoSizeColumns = True
            .ShowColumnHeaders = True
            .AutoGenerateHierarchy = True
            .ShowHeaderCellButtons = False
            .ShowRowHeaderColumn = True
            .ShowCellErrors = True
            .ShowRowErrors = True
            ' Gives the header row room for the wrapped header text that ViewCellFormatting turns
            ' on.
            .TableElement.TableHeaderHeight = 74
            .Visible = True
            .SelectionMode = GridViewSelectionMode.CellSelect
            .MultiSelect = True
            .HideSelection = True
            .AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

        End With
        SetUpGridColumns()
    End Sub

    ''' <summary>
    ''' Each name passed to a column constructor is also the name the formatting handlers test
    ''' against, so renaming a column silently drops its bold styling.
    ''' </summary>
    Private Sub SetUpGridColumns()
        With Me.Actions
            ' Hidden, but it must exist because the relation uses "Id" as its parent key.
            Dim col0 = New GridViewTextBoxColumn("Id")
            col0.IsVisible = False
            .Columns.Add(col0)

            Dim col1 = New GridViewTextBoxColumn("Name")
            col1.HeaderText = "Action Name"
            col1.HeaderTextAlignment = ContentAlignment.BottomCenter
            col1.HeaderImage = My.Resources.icons8_Edit_16
            col1.TextAlignment = ContentAlignment.BottomLeft
            col1.AutoSizeMode = BestFitColumnMode.AllCells
            .Columns.Add(col1)

            Dim col2 = New GridViewTextBoxColumn("Description")
            col2.HeaderText = "Description"
            col2.HeaderTextAlignment = ContentAlignment.BottomCenter
            col2.TextAlignment = ContentAlignment.BottomRight
            col2.HeaderImage = My.Resources.icons8_Edit_16
            col2.AutoSizeMode = BestFitColumnMode.AllCells
            .Columns.Add(col2)

            Dim col3 = New GridViewTextBoxColumn("MenuText")
            col3.HeaderText = "Menu Text"
            col3.HeaderTextAlignment = ContentAlignment.BottomCenter
            col3.TextAlignment = ContentAlignment.BottomRight
            col3.HeaderImage = My.Resources.icons8_Edit_16
            col3.AutoSizeMode = BestFitColumnMode.AllCells
            .Columns.Add(col3)

            Dim col4 = New GridViewCheckBoxColumn("Active")
            col4.HeaderText = "Active"
            col4.HeaderTextAlignment = ContentAlignment.BottomCenter
            col4.HeaderImage = My.Resources.icons8_Edit_16
            col4.TextAlignment = ContentAlignment.BottomLeft
            col4.AutoSizeMode = BestFitColumnMode.AllCells
            .Columns.Add(col4)


        End With

        SetUpActionStepsChildTemplate()
    End Sub

    ''' <summary>
    ''' Builds a read-only child template and links it to the master through a relation that matches
    ''' the parent "Id" column against the child column "ExecutionSteps.ActionFieldId". For example,
    ''' an action with Id 1 pairs with step rows whose key is 1. The master is bound only at the
    ''' end, after the relation has been registered.
    ''' </summary>
    Private Sub SetUpActionStepsChildTemplate()
        Dim ChildTemplate As New GridViewTemplate

        ChildTemplate.EnableFiltering = False
        ChildTemplate.EnableGrouping = False
        ChildTemplate.EnableSorting = False
        ChildTemplate.ShowHeaderCellButtons = False
        ChildTemplate.ShowFilteringRow = False
        ChildTemplate.AllowAddNewRow = False
        ChildTemplate.AllowDeleteRow = False
        ChildTemplate.AllowEditRow = False
        ChildTemplate.AllowAutoSizeColumns = True
        ChildTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        ' With generation off, only the three declared columns appear.
        ChildTemplate.AutoGenerateColumns = False
        ChildTemplate.Caption = "Action Execution Steps"

        With ChildTemplate
            Dim col0 As New GridViewTextBoxColumn("ExecutionSteps.ActionFieldId")
            col0.IsVisible = False
            .Columns.Add(col0)

            Dim col1 = New GridViewTextBoxColumn("ExecutionSteps.Name")
            col1.HeaderText = "Execution Step"
            col1.HeaderTextAlignment = ContentAlignment.BottomCenter
            col1.HeaderImage = My.Resources.icons8_Edit_16
            col1.TextAlignment = ContentAlignment.BottomLeft
            col1.AutoSizeMode = BestFitColumnMode.AllCells
            .Columns.Add(col1)

            Dim col2 = New GridViewTextBoxColumn("ExecutionSteps.Description")
            col2.HeaderText = "Description"
            col2.HeaderTextAlignment = ContentAlignment.BottomCenter
            col2.TextAlignment = ContentAlignment.BottomRight
            col2.HeaderImage = My.Resources.icons8_Edit_16
            col2.AutoSizeMode = BestFitColumnMode.AllCells
            .Columns.Add(col2)
            ' ToList copies the steps of every action into one list at load time; Addrow_Click
            ' rebinds only the master, not this list. If any action has Nothing for
            ' ExecutionSteps, SelectMany throws ArgumentNullException, which Load's Catch logs.
            .DataSource = Me.FileDefinition.Actions.SelectMany(Function(x) x.ExecutionSteps).ToList
        End With


        Dim objRelation As New GridViewRelation(Actions.MasterTemplate)
        objRelation.ChildTemplate = ChildTemplate
        objRelation.ParentColumnNames.Add("Id")
        objRelation.ChildColumnNames.Add("ExecutionSteps.ActionFieldId")
        objRelation.RelationName = "Execution Steps"


        Actions.Relations.Add(objRelation)

        ' Set after Relations.Add so the master binds with the hierarchy already in place.
        Actions.DataSource = Me.FileDefinition.Actions
    End Sub

    ''' <summary>
    ''' Made once from the first cell and header that turn bold, and shared by the cells after them.
    ''' </summary>
    Private BoldFont As Font
    ''' <summary>
    ''' Kept separate from BoldFont because header cells supply their own font face and size.
    ''' </summary>
    Private BoldHeaderFont As Font

    ''' <summary>
    ''' Applies bold to the four visible master columns. The first qualifying cell fixes the face
    ''' and size for all later ones, and the font is shared rather than created per cell.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles Actions.CellFormatting
        If e.CellElement.ColumnInfo.Name = "Name" Or e.CellElement.ColumnInfo.Name = "Description" Or e.CellElement.ColumnInfo.Name = "MenuText" Or e.CellElement.ColumnInfo.Name = "Active" Then
            If BoldFont Is Nothing Then BoldFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
            e.CellElement.Font = BoldFont
        End If
    End Sub

    ''' <summary>
    ''' Fires for every visual cell, but only header cells are changed: all headers wrap, and the
    ''' four named ones also turn bold.
    ''' </summary>
    Private Sub DataGridView1_ViewCellFormatting(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles Actions.ViewCellFormatting
        If TypeOf e.CellElement Is Telerik.WinControls.UI.GridHeaderCellElement Then
            e.CellElement.TextWrap = True
            If e.CellElement.ColumnInfo.Name = "Name" Or e.CellElement.ColumnInfo.Name = "Description" Or e.CellElement.ColumnInfo.Name = "MenuText" Or e.CellElement.ColumnInfo.Name = "Active" Then
                If BoldHeaderFont Is Nothing Then BoldHeaderFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldHeaderFont
            End If
        End If
    End Sub


    Private Sub Actions_SelectionChanged(sender As Object, e As EventArgs) Handles Actions.SelectionChanged
        If _loading Then Exit Sub
        DataRules(False)
    End Sub

    ''' <summary>
    ''' Opens the add dialog with a fresh Action and appends its NewAction only when CheckSave is
    ''' True after the dialog closes.
    ''' </summary>
    Private Sub Addrow_Click(sender As Object, e As EventArgs) Handles CommandBarButton1.Click
        Try
            Dim frmNewAction = New FormAddAction(New Action)
            frmNewAction.ShowDialog()
            If frmNewAction.CheckSave Then
                Me.FileDefinition.Actions.Add(frmNewAction.NewAction)
                ' A plain list sends no change notice, so the grid is rebound to show the new action.
                Actions.DataSource = Nothing
                Actions.DataSource = Me.FileDefinition.Actions
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here,
            ' after its result has been read.
            frmNewAction.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DeleteRow_Click(sender As Object, e As EventArgs) Handles DeleteRow.Click

    End Sub

    Private Sub MoveUp_Click(sender As Object, e As EventArgs) Handles MoveUp.Click

    End Sub

    Private Sub MoveDown_Click(sender As Object, e As EventArgs) Handles MoveDown.Click

    End Sub

    ''' <summary>
    ''' Opens the wizard modally, passing nothing from the selected row and reading nothing back.
    ''' </summary>
    Private Sub ActionSteps_Click(sender As Object, e As EventArgs) Handles ActionSteps.Click
        Dim frm = New ActionStepWizard
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub Authorizations_Click(sender As Object, e As EventArgs) Handles Authorizations.Click

    End Sub


    ''' <summary>
    ''' The only call, on selection change, passes False.
    ''' </summary>
    Private Sub DataRules(state As Boolean)
        ' True enables add, delete and both moves and disables ActionSteps and Authorizations.
        ' False disables add and enables the other five, so delete and the two moves stay enabled
        ' in both states.
        If state Then
            CommandBarButton1.Enabled = True
            DeleteRow.Enabled = True
            MoveUp.Enabled = True
            MoveDown.Enabled = True
            ActionSteps.Enabled = False
            Authorizations.Enabled = False
        Else
            CommandBarButton1.Enabled = False
            DeleteRow.Enabled = True
            MoveUp.Enabled = True
            MoveDown.Enabled = True
            ActionSteps.Enabled = True
            Authorizations.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces Actions with one active action, Id 1, that holds three BAPI steps.
    ''' </summary>
    Private Sub SetupTestData()
        Me.FileDefinition.Actions = New List(Of Action)

        Dim newaction = New Action
        newaction.Id = 1
        newaction.Active = True
        newaction.Name = "Test Action1"
        newaction.Description = "New action description here...."
        newaction.MenuText = "Menu Text here....."
        newaction.ExecutionSteps = New List(Of IExecutionStep)
        Dim step1 = New ExecutionStepBAPI()
        ' Set to the parent action's Id of 1, so the relation places these steps under that
        ' action.
        step1.ActionFieldId = 1
        step1.Name = "New BAPI Step"
        step1.Description = "This is the text for the decription"
        newaction.ExecutionSteps.Add(step1)
        Dim step2 = New ExecutionStepBAPI()
        step2.ActionFieldId = 1
        step2.Name = "New BAPI Step 1"
        step2.Description = "This is the text for the decription 1 "
        newaction.ExecutionSteps.Add(step2)


        Dim step3 = New ExecutionStepBAPI()
        step3.ActionFieldId = 1
        step3.Name = "New BAPI Step 2"
        step3.Description = "This is the text for the decription 2"
        newaction.ExecutionSteps.Add(step3)

        Me.FileDefinition.Actions.Add(newaction)

    End Sub

End Class
