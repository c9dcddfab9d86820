''' <summary>
''' Lets the user edit an Action through data binding and tracks whether the user has changed it.
''' Load binds the controls to the action via BindingSource1 and then clears _loading. After that,
''' either BindingSource1 change event sets CheckSave, which relabels the close button "Save".
''' Cancel asks for confirmation only while a change is pending, and does nothing otherwise.
''' </summary>
Public Class FormAddAction
    Inherits Telerik.WinControls.UI.RadForm
    Public Property NewAction As Action
    Private Property _checkSave As Boolean = False
    Public Property CheckSave As Boolean
        Get
            Return _checkSave
        End Get

        Set(value As Boolean)
            _checkSave = value
            ' The label becomes "Save" on any assignment, False included. The cancel path writes
            ' _checkSave directly, so it leaves the label untouched.
            ButtonClose.Text = "Save"
        End Set
    End Property

    ''' <summary>
    ''' Starts True so that change events raised while Load sets up the bindings are not taken as
    ''' user edits.
    ''' </summary>
    Private Property _loading As Boolean = True

    Public Sub New(action As Action)
        InitializeComponent()
        Me.NewAction = action
    End Sub

    Private Sub FormAddAction_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' With a single object as DataSource, BindingSource1.Current is that action, so each
            ' binding below targets NewAction's properties.
            Me.BindingSource1.DataSource = Me.NewAction
            Me.ActionName.DataBindings.Add(New Binding("Text", Me.BindingSource1.Current, "Name", False))
            Me.Desc.DataBindings.Add(New Binding("Text", Me.BindingSource1.Current, "Description", False))
            Me.MenuText.DataBindings.Add(New Binding("Text", Me.BindingSource1.Current, "MenuText", False))
            Me.Active.DataBindings.Add(New Binding("Value", Me.BindingSource1.Current, "Active", True))

            Me.ActionName.Select()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Action")
        End Try
        ' From here on a change of the action is the user's.
        Me._loading = False

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Dim answer As MsgBoxResult

        If Me._checkSave Then
            ' Define the message, title, and button types
            Dim message As String = "Do you want to CANCEL all changes?"
            Dim title As String = "Cancel changes"
            Dim buttons As MsgBoxStyle = vbYesNo
            answer = MsgBox(message, buttons, title)
            If answer = MsgBoxResult.Yes Then
                ' Yes was clicked, discard the changes
                Me._checkSave = False
                Me.Close()
            End If
        End If

    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
    Private Sub BindingSource1_CurrentItemChanged(sender As Object, e As EventArgs) Handles BindingSource1.CurrentItemChanged
        If Not Me._loading Then
            Me.CheckSave = True
        End If
    End Sub

    ''' <summary>
    ''' Routes to the same flag as CurrentItemChanged, so either event marks the action as changed.
    ''' </summary>
    Private Sub BindingSource1_CurrentChanged(sender As Object, e As EventArgs) Handles BindingSource1.CurrentChanged
        If Not Me._loading Then
            Me.CheckSave = True
        End If
    End Sub
End Class
