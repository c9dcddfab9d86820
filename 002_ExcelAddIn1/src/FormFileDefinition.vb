Public Class FormFileDefinition
    Public Property FileDefinition() As FileDefinition
        Get
            Return _FileDefinition
        End Get
        Set(value As FileDefinition)
            _FileDefinition = value
        End Set
    End Property

    Public Property AcceptChanges() As Boolean
        Get
            Return _AcceptChanges
        End Get
        Set(value As Boolean)
            _AcceptChanges = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps a reference to the passed definition. Actions, their fields and their order are
    ''' changed on it directly.
    ''' </summary>
    Sub New(FileDefinition As FileDefinition)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FileDefinition = FileDefinition
    End Sub

    Private Sub FormFileDefinition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.FileDefinition.Actions IsNot Nothing AndAlso
            Me.FileDefinition.Actions.Count > 0 Then
            'User has defined actions
            ListBoxActions.DataSource = Me.FileDefinition.Actions
            ListBoxActions.DisplayMember = "Name"

            ButtonAdd.Enabled = True
            ButtonDelete.Enabled = True
            ButtonEdit.Enabled = True
            ' The selection starts at the first action, so Move up starts disabled. Save stays
            ' disabled until something changes.
            ButtonMoveUp.Enabled = False

            ButtonAuthorizations.Enabled = True
            ButtonSave.Enabled = False
            ButtonCancel.Enabled = True

            ' Moving down needs at least two actions.
            If Me.FileDefinition.Actions.Count > 1 Then
                'More than one action -> move down can be enabled
                ButtonMoveDown.Enabled = True
            Else
                ButtonMoveDown.Enabled = False
            End If
        Else
            ButtonAdd.Enabled = True
            ButtonDelete.Enabled = False
            ButtonEdit.Enabled = False
            ButtonMoveUp.Enabled = False
            ButtonMoveDown.Enabled = False
            ButtonAuthorizations.Enabled = False
            ButtonSave.Enabled = False
            ButtonCancel.Enabled = True
        End If
    End Sub

    Private Sub ListBoxActions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxActions.SelectedIndexChanged
        Dim Action = DirectCast(ListBoxActions.SelectedItem, Action)
        'User has selected an action
        If Action IsNot Nothing Then
            ' A property can hold only one binding, so the old binding is cleared before binding
            ' to the newly selected action. Edits in these controls are written straight into that
            ' Action object. Mono keeps a cleared binding hooked to its control, still writing into
            ' the action it was bound to, so the old bindings are set to Never first.
            For Each OldBinding As Binding In New Control() {TextBoxName, TextBoxDescription, TextBoxMenuText, CheckBoxActive}.SelectMany(Function(c) c.DataBindings.Cast(Of Binding))
                OldBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
            Next
            TextBoxName.DataBindings.Clear()
            TextBoxName.DataBindings.Add("Text", Action, "Name")
            TextBoxDescription.DataBindings.Clear()
            TextBoxDescription.DataBindings.Add("Text", Action, "Description")
            TextBoxMenuText.DataBindings.Clear()
            TextBoxMenuText.DataBindings.Add("Text", Action, "MenuText")
            CheckBoxActive.DataBindings.Clear()
            CheckBoxActive.DataBindings.Add("Checked", Action, "Active")
            ButtonDelete.Enabled = True
            ButtonEdit.Enabled = True

            'Set move up to false if is is at top, set move down to false if at bottom
            If ListBoxActions.SelectedIndex > 0 Then
                ButtonMoveUp.Enabled = True
            Else
                ButtonMoveUp.Enabled = False
            End If
            If ListBoxActions.SelectedIndex < ListBoxActions.Items.Count - 1 Then
                ButtonMoveDown.Enabled = True
            Else
                ButtonMoveDown.Enabled = False
            End If

            'The name changed var is used to prevent situation where the list is refreshed for each character in
            'the name thus losing the selection resulting in only the last character in the name being used
            If NameChanged Then
                NameChanged = False
                ListBoxActions.DataSource = Nothing
                ListBoxActions.DataSource = Me.FileDefinition.Actions
                ListBoxActions.DisplayMember = "Name"
                ListBoxActions.SelectedItem = Action
            End If
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        If AnythingChanged Then
            ' AcceptChanges is set to False only after the user confirms. With no changes the form
            ' just closes and the property keeps its current value.
            If MsgBox("Do you want to CANCEL all changes?", MsgBoxStyle.YesNo, "Cancel changes") = MsgBoxResult.Yes Then
                AcceptChanges = False
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' Marks the edits as accepted before closing. This flag is the only result the form
        ' exposes.
        AcceptChanges = True
        Me.Close()
    End Sub

    Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click
        Dim NewAction = New Action With {
            .Name = "New action",
            .Active = False,
            .Description = String.Empty,
            .MenuText = String.Empty,
            .Authorizations = New List(Of Authorization),
            .ExecutionSteps = New List(Of IExecutionStep)
        }

        ' Actions can be Nothing when the definition has none, so the list is created on the first
        ' add.
        If Me.FileDefinition.Actions Is Nothing Then Me.FileDefinition.Actions = New List(Of Action)

        Me.FileDefinition.Actions.Add(NewAction)

        'Added a 'Refresh' for the ListBoxActions
        ListBoxActions.DataSource = Nothing
        ListBoxActions.DataSource = Me.FileDefinition.Actions
        ListBoxActions.DisplayMember = "Name"
        ListBoxActions.SelectedItem = NewAction
        AnythingChanged = True
        ButtonSave.Enabled = True
    End Sub

    Private Sub ButtonMoveDown_Click(sender As Object, e As EventArgs) Handles ButtonMoveDown.Click
        Dim Index = ListBoxActions.SelectedIndex
        Dim NewActionList = New List(Of Action)

        ' Builds a new list with the selected action and the one below it swapped. For example,
        ' [A, B, C] with index 0 gives [B, A, C]. The index must be below Count - 1, or Actions(i
        ' + 1) is out of range; Move down is disabled on the last row for this reason.
        For i = 0 To Me.FileDefinition.Actions.Count - 1
            If i = Index Then
                'When selected action is found, insert the action below it instead
                NewActionList.Add(Me.FileDefinition.Actions(i + 1))
                ' Raising i inside the For loop skips the item just added, so it is not added
                ' twice.
                NewActionList.Add(Me.FileDefinition.Actions(i))
                'increment i by 1
                i = i + 1
            Else
                NewActionList.Add(Me.FileDefinition.Actions(i))
            End If
        Next

        ' A List(Of T) raises no change events, so the list box is unbound and rebound to show the
        ' new order. DisplayMember must be set again after each rebind.
        Me.FileDefinition.Actions = NewActionList
        'Added a 'Refresh' for the ListBoxActions
        ListBoxActions.DataSource = Nothing
        ListBoxActions.DataSource = Me.FileDefinition.Actions
        ListBoxActions.DisplayMember = "Name"

        ListBoxActions.SelectedIndex = Index + 1
        AnythingChanged = True
        ButtonSave.Enabled = True
    End Sub

    Private Sub ButtonMoveUp_Click(sender As Object, e As EventArgs) Handles ButtonMoveUp.Click
        Dim Index = ListBoxActions.SelectedIndex
        Dim NewActionList = New List(Of Action)

        ' Swaps the selected action with the one above it. For example, [A, B, C] with index 2
        ' gives [A, C, B]. The index must be at least 1, which is why Move up is disabled at the
        ' top.
        For i = 0 To Me.FileDefinition.Actions.Count - 1
            If i = Index - 1 Then
                'When previous action is found, insert the action below it instead
                NewActionList.Add(Me.FileDefinition.Actions(i + 1))
                NewActionList.Add(Me.FileDefinition.Actions(i))
                'increment i by 1
                i = i + 1
            Else
                NewActionList.Add(Me.FileDefinition.Actions(i))
            End If
        Next

        Me.FileDefinition.Actions = NewActionList
        'Added a 'Refresh' for the ListBoxActions
        ListBoxActions.DataSource = Nothing
        ListBoxActions.DataSource = Me.FileDefinition.Actions
        ListBoxActions.DisplayMember = "Name"
        ListBoxActions.SelectedIndex = Index - 1
        AnythingChanged = True
        ButtonSave.Enabled = True
    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim Action = DirectCast(ListBoxActions.SelectedItem, Action)
        If Action IsNot Nothing Then
            'Operate accordingly to selection
            Me.FileDefinition.Actions.Remove(Action)
            ' The list's position would otherwise stay past its new end and the rebinding below throw (Mono).
            CType(ListBoxActions.BindingContext(Me.FileDefinition.Actions), CurrencyManager).Refresh()
            'Added a 'Refresh' for the ListBoxActions
            ListBoxActions.DataSource = Nothing
            ListBoxActions.DataSource = Me.FileDefinition.Actions
            ListBoxActions.DisplayMember = "Name"
            If ListBoxActions.Items.Count > 0 Then
                ' After a delete the last action is selected, whatever position the deleted one
                ' had.
                ListBoxActions.SelectedIndex = ListBoxActions.Items.Count - 1
            End If
            ' This is reached only when the list is now empty. Add stays enabled.
            If ListBoxActions.SelectedItem Is Nothing Then
                ButtonDelete.Enabled = False
                ButtonEdit.Enabled = False
                ButtonMoveDown.Enabled = False
                ButtonMoveUp.Enabled = False
            End If
            AnythingChanged = True
            ButtonSave.Enabled = True
        End If
    End Sub

    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        Dim Action = DirectCast(ListBoxActions.SelectedItem, Action)
        ' The steps are copied before the dialog opens, and a cancelled dialog gives this copy
        ' back to the action. A selected action is required here.
        Dim OldExecutionSteps = Utility.Clone(Of List(Of IExecutionStep))(Action.ExecutionSteps)
        Dim Setup = New FormActionSetup(Action.ExecutionSteps, Me.FileDefinition.DataFieldList, Me.FileDefinition.ParameterList)
        Setup.ShowDialog()
        If Setup.AcceptChanges Then
            AnythingChanged = True
            ButtonSave.Enabled = True
        Else
            Action.ExecutionSteps = OldExecutionSteps
        End If
    End Sub

    Private Sub TextBoxName_TextChanged(sender As Object, e As EventArgs) Handles TextBoxName.TextChanged
        NameChanged = True
        ' Filling the box for a newly selected action changes nothing; only a typed name differs from it.
        If TextBoxName.Text <> DirectCast(ListBoxActions.SelectedItem, Action)?.Name Then
            AnythingChanged = True
            ButtonSave.Enabled = True
        End If
    End Sub

    Private Sub TextBoxDescription_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDescription.TextChanged
        AnythingChanged = True
        ButtonSave.Enabled = True
    End Sub

    Private Sub TextBoxMenuText_TextChanged(sender As Object, e As EventArgs) Handles TextBoxMenuText.TextChanged
        AnythingChanged = True
        ButtonSave.Enabled = True
    End Sub

    Private Sub CheckBoxActive_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxActive.CheckedChanged
        AnythingChanged = True
        ButtonSave.Enabled = True
    End Sub

    Private NameChanged As Boolean = False
    Private ItemSelected As Boolean = False
    Private AnythingChanged As Boolean = False
    Private _FileDefinition As FileDefinition
    Private _AcceptChanges As Boolean

End Class
