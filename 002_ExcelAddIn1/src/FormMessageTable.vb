''' <summary>
''' A dialog for viewing and editing a table of message definitions in a grid. The constructor keeps
''' a sorted copy of the passed list, and the grid is bound to that copy. Edits and deletions change
''' the list's rows directly. A change to a flag or retry delay is copied to every row with the same
''' Id and Number. The Status field records what happened, and FormClosing turns it into
''' ChangesAccepted. Closing the window with unsaved edits asks whether to save, and Cancel in that
''' prompt keeps the form open.
''' </summary>
Public Class FormMessageTable

#Region "Enums"
    ''' <summary>
    ''' Progress of the dialog. DataChanged is set by any edit or deletion. OK moves it on to
    ''' SaveChangesClicked, and the Cancel button sets CancelClicked.
    ''' </summary>
    Private Enum StatusType
        NoChangesMade = 0
        DataChanged = 1
        CancelClicked = 2
        SaveChangesClicked = 3
    End Enum
#End Region

#Region "Variables"
    Private Status As StatusType
    ''' <summary>
    ''' Set only in FormClosing; stays False unless the user saved through OK or answered Yes to the
    ''' prompt.
    ''' </summary>
    Private _ChangesAccepted As Boolean
    Private _WorkbookHandler As CallTransactionWorkbookHandler
    Private _MessageTable As List(Of MessageLine)
#End Region

#Region "Constructor"
    Public Property ChangesAccepted As Boolean
        Get
            Return _ChangesAccepted
        End Get
        Set(value As Boolean)
            _ChangesAccepted = value
        End Set
    End Property

    Public Property WorkbookHandler As CallTransactionWorkbookHandler
        Get
            Return _WorkbookHandler
        End Get
        Set(value As CallTransactionWorkbookHandler)
            _WorkbookHandler = value
        End Set
    End Property

    Public Property MessageTable As List(Of MessageLine)
        Get
            Return _MessageTable
        End Get
        Set(value As List(Of MessageLine))
            _MessageTable = value
        End Set
    End Property

    ''' <summary>
    ''' ToList builds a new list, so the caller's list is neither reordered nor shortened by
    ''' deletions here. The sort by Language, then Id, then Number puts each language's messages
    ''' together in one block.
    ''' </summary>
    Public Sub New(ByRef MessageTable As List(Of MessageLine))
        InitializeComponent()
        Me.MessageTable = (From m In MessageTable Order By m.Language, m.Id, m.Number Select m).ToList

        Status = StatusType.NoChangesMade
    End Sub
#End Region

#Region "Events"
    Private Sub FormMessageTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' CellValueChanged is attached only after binding. That way the values the grid fills in
        ' while binding don't count as user edits.
        DataBindGrid()
        If Not Status = StatusType.DataChanged Then Status = StatusType.NoChangesMade

        'Disabled for the load process. But we enable it again here.
        AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged

        ' Puts Excel's pointer back to the default arrow now that the grid is shown.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub DataBindGrid()
        ' Column names must match the MessageLine property names, including the spelling
        ' "SupressMessage", or the lookups below fail.
        ' Through a BindingList over the same list: Mono's grid lets the user edit only a list that says it allows
        ' editing.
        DataGridView1.DataSource = New System.ComponentModel.BindingList(Of MessageLine)(MessageTable) With {.AllowNew = False}

        ' Binding generates one column per public property of MessageLine, so these names rely on
        ' the generated columns.
        DataGridView1.Columns("Type").HeaderText = "Type"
        DataGridView1.Columns("Id").HeaderText = "Id"
        DataGridView1.Columns("Number").HeaderText = "Number"
        DataGridView1.Columns("Text").HeaderText = "Text"
        DataGridView1.Columns("IsSuccessMessage").HeaderText = "Success Message"
        DataGridView1.Columns("SupressMessage").HeaderText = "Supress Message"
        DataGridView1.Columns("RetryDelay").HeaderText = "Retry after delay (ms)"
        DataGridView1.Columns("Language").HeaderText = "Language"
        DataGridView1.Columns("AlternativeText").HeaderText = "Alternative Text"

        DataGridView1.Columns("Type").Width = 50
        DataGridView1.Columns("Id").Width = 100
        DataGridView1.Columns("Number").Width = 50
        DataGridView1.Columns("Text").Width = 350
        DataGridView1.Columns("IsSuccessMessage").Width = 65
        DataGridView1.Columns("SupressMessage").Width = 65
        DataGridView1.Columns("RetryDelay").Width = 100
        DataGridView1.Columns("Language").Width = 65
        DataGridView1.Columns("AlternativeText").Width = 250
    End Sub

    ''' <summary>
    ''' Worked case: the user edits a cell, then closes with the window's X. Status is still
    ''' DataChanged, so the prompt appears. Yes accepts, No discards, and Cancel sets e.Cancel so
    ''' the form stays open and Status is unchanged.
    ''' </summary>
    Private Sub FormMessageTable_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case Status
            Case StatusType.NoChangesMade
                Me.ChangesAccepted = False
            Case StatusType.DataChanged
                Select Case MsgBox("Save Changes?", MsgBoxStyle.YesNoCancel)
                    Case vbYes
                        Me.ChangesAccepted = True
                    Case vbNo
                        Me.ChangesAccepted = False
                    Case Else
                        e.Cancel = True
                End Select
            Case StatusType.CancelClicked
                Me.ChangesAccepted = False
            Case StatusType.SaveChangesClicked
                Me.ChangesAccepted = True
        End Select
    End Sub

    ''' <summary>
    ''' Attached by hand in Load, not with Handles, so it can be detached around its own writes.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        'Disable Eventhandler for non user input
        RemoveHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged

        Try
            ' Only the first edit relabels OK and shows Cancel; later edits skip this.
            If Status <> StatusType.DataChanged Then
                ButtonOK.Text = "Save Changes"
                ButtonCancel.Visible = True

                Status = StatusType.DataChanged
            End If

            ' Id and Number identify a message across languages. Example: ticking the flag on the
            ' Id "A", Number "10" row in one language also ticks it on the Id "A", Number "10"
            ' rows of every other language. Values are compared as strings, and an empty Id or
            ' Number cell makes ToString fail into the Catch.
            If DataGridView1.Columns(e.ColumnIndex).Name = "IsSuccessMessage" And e.RowIndex >= 0 Then
                Dim Value As Boolean = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Dim Id As String = DataGridView1.Rows(e.RowIndex).Cells("Id").Value.ToString
                Dim Number As String = DataGridView1.Rows(e.RowIndex).Cells("Number").Value.ToString

                For Each Row As DataGridViewRow In DataGridView1.Rows
                    If Row.Cells("Id").Value.ToString = Id And Row.Cells("Number").Value.ToString = Number Then
                        Row.Cells("IsSuccessMessage").Value = Value
                    End If
                Next
            End If

            If DataGridView1.Columns(e.ColumnIndex).Name = "SupressMessage" And e.RowIndex >= 0 Then
                Dim Value As Boolean = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Dim Id As String = DataGridView1.Rows(e.RowIndex).Cells("Id").Value.ToString
                Dim Number As String = DataGridView1.Rows(e.RowIndex).Cells("Number").Value.ToString

                For Each Row As DataGridViewRow In DataGridView1.Rows
                    If Row.Cells("Id").Value.ToString = Id And Row.Cells("Number").Value.ToString = Number Then
                        Row.Cells("SupressMessage").Value = Value
                    End If
                Next
            End If

            If DataGridView1.Columns(e.ColumnIndex).Name = "RetryDelay" And e.RowIndex >= 0 Then
                ' The cell value is converted to a String and written back as is to the matching
                ' rows.
                Dim Value As String = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Dim Id As String = DataGridView1.Rows(e.RowIndex).Cells("Id").Value.ToString
                Dim Number As String = DataGridView1.Rows(e.RowIndex).Cells("Number").Value.ToString

                For Each Row As DataGridViewRow In DataGridView1.Rows
                    If Row.Cells("Id").Value.ToString = Id And Row.Cells("Number").Value.ToString = Number Then
                        Row.Cells("RetryDelay").Value = Value
                    End If
                Next
            End If

        Catch ex As Exception
            Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteToLog("FormMessageTable.DataGridView1_CellValueChanged", ErrorLog.MessageClass.ApplicationError, ex)
        Finally
            'Enable Eventhandler
            AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
        End Try


    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        DataGridView1.ClearSelection()
        If Status = StatusType.DataChanged Then
            Status = StatusType.SaveChangesClicked
        End If
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Status = StatusType.CancelClicked
        Me.Close()
    End Sub

    Private CurrentCellDirtyTriggered As Boolean
    ''' <summary>
    ''' A checkbox normally commits only when its cell loses focus. Calling EndEdit commits the tick
    ''' at once, so CellValueChanged fires straight away. The flag blocks re-entry if EndEdit raises
    ''' this event again.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        'Needed for Checkbox check/uncheck to trigger immeadiatly
        If CurrentCellDirtyTriggered Then Exit Sub
        ' Text cells are left in edit mode, so typing is not cut off after each key.
        If Me.DataGridView1.CurrentCell.ValueType Is Type.GetType("System.Boolean") Then
            CurrentCellDirtyTriggered = True
            Me.DataGridView1.EndEdit()
            CurrentCellDirtyTriggered = False
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        '-> Colorize selected Row
        If DataGridView1.SelectedRows IsNot Nothing And DataGridView1.SelectedRows.Count = 1 Then
            For Each RowFromGrid As DataGridViewRow In DataGridView1.Rows
                For Each CellFromRow As DataGridViewCell In RowFromGrid.Cells
                    If CType(RowFromGrid.DataBoundItem, MessageLine).Id = CType(DataGridView1.SelectedRows(0).DataBoundItem, MessageLine).Id And
                       CType(RowFromGrid.DataBoundItem, MessageLine).Number = CType(DataGridView1.SelectedRows(0).DataBoundItem, MessageLine).Number Then
                        CellFromRow.Style.BackColor = Color.LightSkyBlue
                    Else
                        CellFromRow.Style.BackColor = Nothing
                    End If
                Next
            Next
        Else
            For Each RowFromGrid As DataGridViewRow In DataGridView1.Rows
                For Each CellFromRow As DataGridViewCell In RowFromGrid.Cells
                    CellFromRow.Style.BackColor = Nothing
                Next
            Next
        End If
        '<- Colorize selected Row

        'Check If rows are selected if Delete Button can be visible
        If DataGridView1.SelectedRows.Count > 0 Then
            ButtonDelete.Enabled = True
        Else
            ButtonDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Row indexes match MessageTable indexes because the grid is bound over that list with
    ''' AllowNew off, so there is no extra new-row line.
    ''' </summary>
    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim RowNumbersToDelete As New List(Of Integer)

        For Each _selectedrow As DataGridViewRow In DataGridView1.SelectedRows
            RowNumbersToDelete.Add(_selectedrow.Index)
        Next
        ' Removing from the highest index down keeps the lower indexes valid. Example: with rows 2
        ' and 5 selected, removing 5 first leaves row 2 where it was, while removing 2 first would
        ' move the old row 5 up to index 4.
        RowNumbersToDelete.Sort()
        RowNumbersToDelete.Reverse()
        For Each Number As Integer In RowNumbersToDelete
            Me.MessageTable.RemoveAt(Number)
        Next
        Me.DataGridView1.ClearSelection()
        ' Unbinding and binding again rebuilds the rows from the shortened list. It also generates
        ' the columns anew, which is why DataBindGrid reapplies the headers and widths.
        Me.DataGridView1.DataSource = Nothing

        DataBindGrid()
        ' A deletion is a change to save, as an edit is.
        ButtonOK.Text = "Save Changes"
        ButtonCancel.Visible = True
        Status = StatusType.DataChanged
    End Sub
#End Region
End Class
