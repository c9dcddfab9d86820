''' <summary>
''' Edits the step list of an RFC workbook in a grid over copies of its steps: rows can be
''' changed, added and deleted. Save hands the edited list back through FunctionStepsList and
''' ChangesAccepted; Cancel (or closing the form) drops the edits.
''' </summary>
Public Class FormFunctionSteps

    ' Through a BindingList without the grid's own new row, as FormBDCTable and FormMessageTable bind: Mono's grid fails
    ' on new and deleted rows of a DataTable, and on its new row of any list. A blank step at the end takes its place.
    Private Steps As System.ComponentModel.BindingList(Of FunctionStepLine)

    Private NewStep As New FunctionStepLine

    Public Property ChangesAccepted As Boolean

    Public Property FunctionStepsList As List(Of FunctionStepLine)

    Public Sub New(ByVal FunctionStepsList As List(Of FunctionStepLine))
        InitializeComponent()
        Me.FunctionStepsList = FunctionStepsList
        Steps = New System.ComponentModel.BindingList(Of FunctionStepLine)(FunctionStepsList.Select(Function(s) CType(s.Clone(), FunctionStepLine)).ToList()) With {.AllowNew = False}
        Steps.Add(NewStep)
    End Sub

    Private Sub FormFunctionSteps_Load(sender As Object, e As EventArgs) Handles Me.Load
        DataGridView1.DataSource = Steps
        ' Sets the Excel pointer back to default once the grid is filled.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' The cell and row being edited are committed first, so the last edit is not lost.
        DataGridView1.EndEdit()
        BindingContext(Steps).EndCurrentEdit()
        FunctionStepsList = Steps.Where(Function(s) s IsNot NewStep).ToList()
        ChangesAccepted = True
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' The blank step, once filled in, is a step of the list, and a new blank one follows it.
        If e.RowIndex >= 0 AndAlso Steps(e.RowIndex) Is NewStep Then
            NewStep = New FunctionStepLine
            Steps.Add(NewStep)
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ChangesAccepted = False
        Me.Close()
    End Sub

End Class
