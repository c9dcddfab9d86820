''' <summary>
''' Lets the user pick one string from a list: the constructor stores the list, Load binds it to the
''' list box, and IsCancelled stays True unless OK is pressed while a row is selected.
''' </summary>
Public Class FormSelectFromListOfString
    Public Property Items As List(Of String)
    Public Property SelectedItem As String
        Get
            Return ListBox1.SelectedItem.ToString
        End Get
        Set(value As String)
            ListBox1.SelectedItem = value
        End Set
    End Property
    Public Property IsCancelled As Boolean = True

    Private Sub FormSelectFromListOfString_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.DataSource = Items
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        If ListBox1.SelectedIndex >= 0 Then
            IsCancelled = False
            Me.Close()
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Clearing the selection and closing leaves IsCancelled True, so the caller sees a cancel.
        ListBox1.SelectedIndex = -1
        Me.Close()
    End Sub

    Public Sub New(Items As List(Of String))
        InitializeComponent()
        Me.Items = Items

    End Sub
End Class
