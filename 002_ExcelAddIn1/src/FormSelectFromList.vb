''' <summary>
''' Shows a list of strings under the given title. Each selection change stores the chosen entry's
''' text, which callers read through SelectedItem.
''' </summary>
Public Class FormSelectFromList
    Private _SelectedItem As String
    Public ReadOnly Property SelectedItem() As String
        Get
            Return _SelectedItem
        End Get
    End Property

    Public Sub New(SelectionList As List(Of String), Title As String)
        InitializeComponent()
        Me.ListBox1.DataSource = SelectionList
        Me.Text = Title
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        _SelectedItem = Me.ListBox1.SelectedItem.ToString
    End Sub
End Class
