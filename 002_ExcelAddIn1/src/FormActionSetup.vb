''' <summary>
''' Lets the user build and edit a list of execution steps handed in by the caller, passing the data
''' fields and parameters on to each step's editor dialog. The caller's list is bound to the list
''' box and changed in place by adds, edits and deletes. AcceptChanges then tells the caller whether
''' Save or Cancel ended the dialog. Because the list is changed in place, closing with
''' AcceptChanges False does not undo additions or deletions already made. Only BAPI steps can be
''' added or edited, and AnythingChanged controls Save and the cancel prompt.
''' </summary>
Public Class FormActionSetup
    Private NameChanged As Boolean = False
    Private ItemSelected As Boolean = False
    ''' <summary>
    ''' Set by an accepted add or edit and by every delete; Cancel asks for confirmation only when
    ''' it is True.
    ''' </summary>
    Private AnythingChanged As Boolean = False 'only then enable 'save' button

    Public Property ExecutionSteps As List(Of IExecutionStep)
    Public Property DataFieldList As List(Of DataField)
    Public Property ParameterList As List(Of Parameter)

    ''' <summary>
    ''' Read by the caller after closing: True only when Save closed the dialog, otherwise False.
    ''' </summary>
    Public Property AcceptChanges As Boolean

    ''' <summary>
    ''' The lists are stored as references, so changes made here land in the caller's own lists.
    ''' </summary>
    Public Sub New(ByVal ExecutionSteps As List(Of IExecutionStep), ByVal DataFieldList As List(Of DataField), ByVal ParameterList As List(Of Parameter))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ExecutionSteps = ExecutionSteps
        Me.DataFieldList = DataFieldList
        Me.ParameterList = ParameterList
        Me.StartPosition = FormStartPosition.CenterParent

    End Sub

    ''' <summary>
    ''' Both branches set identical button states; a Nothing or empty step list is simply not bound,
    ''' and Save stays disabled until something changes.
    ''' </summary>
    Private Sub FormActionSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If ExecutionSteps IsNot Nothing AndAlso ExecutionSteps.Count > 0 Then

            ListBoxSteps.DataSource = ExecutionSteps
            ListBoxSteps.DisplayMember = "Name"
            ' Binding normally selects the first row; clearing it keeps Delete, Edit and Move
            ' disabled until the user picks a step.
            ListBoxSteps.SelectedIndex = -1
            ButtonAddBAPI.Enabled = True
            ButtonAddIdoc.Enabled = True
            ButtonAddTableRead.Enabled = True
            ButtonAddTransaction.Enabled = True
            ButtonAddQuery.Enabled = True
            ButtonDelete.Enabled = False
            ButtonEdit.Enabled = False
            ButtonMoveUp.Enabled = False
            ButtonMoveDown.Enabled = False
            ButtonSave.Enabled = False
            ButtonCancel.Enabled = True

        Else
            ButtonAddBAPI.Enabled = True
            ButtonAddIdoc.Enabled = True
            ButtonAddTableRead.Enabled = True
            ButtonAddTransaction.Enabled = True
            ButtonAddQuery.Enabled = True
            ButtonDelete.Enabled = False
            ButtonEdit.Enabled = False
            ButtonMoveUp.Enabled = False
            ButtonMoveDown.Enabled = False
            ButtonSave.Enabled = False
            ButtonCancel.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Move buttons follow the position: with three steps, index 0 enables only Move Down, index 2
    ''' only Move Up, index 1 both. A Nothing selection leaves the buttons unchanged.
    ''' </summary>
    Private Sub ListBoxSteps_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxSteps.SelectedIndexChanged
        Dim selectedItem As IExecutionStep = ListBoxSteps.SelectedItem
        If selectedItem Is Nothing Then
            Return
        End If
        ButtonDelete.Enabled = True
        ButtonEdit.Enabled = True

        If ListBoxSteps.SelectedIndex > 0 Then
            ButtonMoveUp.Enabled = True
        Else
            ButtonMoveUp.Enabled = False
        End If
        If ListBoxSteps.SelectedIndex < ListBoxSteps.Items.Count - 1 Then
            ButtonMoveDown.Enabled = True
        Else
            ButtonMoveDown.Enabled = False
        End If


    End Sub


    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        If AnythingChanged Then
            ' Answering No returns and keeps the dialog open with its changes.
            If MsgBox("Do you want to CANCEL all changes?", MsgBoxStyle.YesNo, "Cancel changes") = MsgBoxResult.Yes Then
                AcceptChanges = False
                Me.Close()
            Else
                Return
            End If
        End If
        AcceptChanges = False
        Me.Close()

    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        AcceptChanges = True
        Me.Close()
        Return
    End Sub

    Private Sub ButtonMoveDown_Click(sender As Object, e As EventArgs) Handles ButtonMoveDown.Click

    End Sub

    Private Sub ButtonMoveUp_Click(sender As Object, e As EventArgs) Handles ButtonMoveUp.Click

    End Sub

    ''' <summary>
    ''' The last remaining step is selected afterwards: deleting the middle of three leaves index 1
    ''' selected. If none remain, the per-item buttons are switched off here.
    ''' </summary>
    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim selectedItem As IExecutionStep = ListBoxSteps.SelectedItem
        If selectedItem IsNot Nothing Then
            ExecutionSteps.Remove(selectedItem)
            ' The list's position would otherwise stay past its new end and the rebinding below throw (Mono).
            CType(ListBoxSteps.BindingContext(ExecutionSteps), CurrencyManager).Refresh()
            ' A List(Of T) raises no change notifications, so detaching and reattaching the source
            ' makes the list box show the current contents; add and edit rebind the same way.
            ListBoxSteps.DataSource = Nothing
            ListBoxSteps.SelectedIndex = -1
            ListBoxSteps.DataSource = ExecutionSteps
            ListBoxSteps.DisplayMember = "Name"
            If ListBoxSteps.Items.Count > 0 Then
                ListBoxSteps.SelectedIndex = ListBoxSteps.Items.Count - 1
            End If
            If ListBoxSteps.SelectedItem Is Nothing Then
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

        ' Only an exact ExecutionStepBAPI matches; any other type, subclasses included, reaches
        ' the exception below.
        If ListBoxSteps.SelectedItem.GetType() = GetType(ExecutionStepBAPI) Then
            Dim ExecutionUpdated As ExecutionStepBAPI = ListBoxSteps.SelectedItem
            ' The editor changes the selected object directly, so this copy, taken beforehand,
            ' replaces it at the same index when the editor is not accepted.
            Dim Clone As ExecutionStepBAPI = Utility.Clone(ExecutionUpdated)
            Dim FormExecution = New FormExecutionStepBAPISetup(ExecutionUpdated, DataFieldList, ParameterList)
            FormExecution.ShowDialog()
            If FormExecution.AcceptChanges = True Then
                AnythingChanged = True
                ButtonSave.Enabled = True
            Else
                ExecutionSteps(ListBoxSteps.SelectedIndex) = Clone
            End If
            ListBoxSteps.DataSource = Nothing
            ListBoxSteps.DataSource = ExecutionSteps
            ListBoxSteps.DisplayMember = "Name"
            ListBoxSteps.SelectedItem = ExecutionUpdated
            Return
        End If
        Throw New ApplicationException("Not implemented Action Type")
    End Sub


    Private Sub ButtonAddBAPI_Click(sender As Object, e As EventArgs) Handles ButtonAddBAPI.Click
        Dim NewExecution As New ExecutionStepBAPI
        Dim FormExecution = New FormExecutionStepBAPISetup(NewExecution, DataFieldList, ParameterList)
        FormExecution.ShowDialog()
        ' The new step joins the list only when accepted; otherwise it is discarded, though the
        ' list box is still rebound.
        If FormExecution.AcceptChanges = True Then
            ExecutionSteps.Add(NewExecution)

            AnythingChanged = True
            ButtonSave.Enabled = True

        End If
        ListBoxSteps.DataSource = Nothing
        ListBoxSteps.DataSource = ExecutionSteps
        ListBoxSteps.DisplayMember = "Name"
        ListBoxSteps.SelectedItem = NewExecution

    End Sub

    Private Sub ButtonAddTransaction_Click(sender As Object, e As EventArgs) Handles ButtonAddTransaction.Click

    End Sub

    Private Sub ButtonAddIdoc_Click(sender As Object, e As EventArgs) Handles ButtonAddIdoc.Click

    End Sub

    Private Sub ButtonAddTableRead_Click(sender As Object, e As EventArgs) Handles ButtonAddTableRead.Click

    End Sub

    Private Sub ButtonAddQuery_Click(sender As Object, e As EventArgs) Handles ButtonAddQuery.Click
    End Sub

End Class
