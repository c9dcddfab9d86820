' Shows a list of message lines in an editable Telerik grid and tracks whether the user has
' changed them. The constructor sorts the lines by language, ID and number into the MessageTable
' property, and Load binds that list to the grid. An edit or a deletion moves the Status field to
' DataChanged and relabels the OK button. Edits to the success, suppress and retry-delay columns
' are copied to every row with the same ID and number. On close, FormClosing turns Status into
' ChangesAccepted, and asks the user first when changes are pending and no button has settled
' them.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.UI


Public Class FormMessageTable1

    Private Status As StatusType      'Determines how exit is handled
    ''' <summary>
    ''' Status moves from NoChangesMade to DataChanged on the first edit or delete. It moves to
    ''' CancelClicked or SaveChangesClicked when a button closes the form, and OK only promotes it
    ''' from DataChanged.
    ''' </summary>
    Private Enum StatusType
        NoChangesMade
        DataChanged
        CancelClicked
        SaveChangesClicked
    End Enum
    ''' <summary>
    ''' Result for the caller: True only after OK was clicked following a change, or after Yes was
    ''' answered to the closing prompt.
    ''' </summary>
    Public Property ChangesAccepted As Boolean

    Public Property WorkbookHandler As CallTransactionWorkbookHandler

    Public Property MessageTable As List(Of MessageLine)

    Public Sub New(ByRef MessageTable As List(Of MessageLine))
        InitializeComponent()
        ' ToList builds a new list, so rows deleted later are removed from MessageTable and not
        ' from the list the caller passed in.
        Me.MessageTable = (From m In MessageTable Order By m.Language, m.Id, m.Number Select m).ToList
        Status = StatusType.NoChangesMade
    End Sub

    Private Sub FormMessageTable1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetUpGrid()
        If Status <> StatusType.DataChanged Then Status = StatusType.NoChangesMade
        ' The handler is attached only after the grid is bound, so value changes raised while
        ' columns and data are set up do not mark the data as changed.
        AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As GridViewCellEventArgs)
        ' The handler is detached while it writes to other rows' cells, since each of those writes
        ' would raise CellValueChanged again and recurse. The Finally block reattaches it even
        ' when an exception is thrown.
        RemoveHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
        Try
            ' The first edit relabels OK and enables Cancel; later edits skip this because Status
            ' is already DataChanged.
            If Status <> StatusType.DataChanged Then
                ButtonOK.Text = "Save Changes"
                ButtonCancel.Enabled = True
                Status = StatusType.DataChanged
            End If
            ' Rows are matched on the text of Id and Number, so a message listed once per language
            ' shares one setting. For example, ticking the box on the row with ID ZX, number 100,
            ' language E also ticks it on the row ZX, 100, language D. A RowIndex below zero is
            ' not a data row and is ignored.
            If DataGridView1.Columns(e.ColumnIndex).Name = "IsSuccessMessage" And e.RowIndex >= 0 Then
                Dim StatusValue As Boolean = CBool(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                Dim PkId As String = DataGridView1.Rows(e.RowIndex).Cells("Id").Value.ToString
                Dim PkNumber As String = DataGridView1.Rows(e.RowIndex).Cells("Number").Value.ToString
                For Each r In DataGridView1.Rows
                    If r.Cells("Id").Value.ToString = PkId And r.Cells("Number").Value.ToString = PkNumber Then
                        r.Cells("IsSuccessMessage").Value = StatusValue
                    End If
                Next
            End If
            ' Same propagation as above, applied to the suppress flag.
            If DataGridView1.Columns(e.ColumnIndex).Name = "SupressMessage" And e.RowIndex >= 0 Then
                Dim StatusValue As Boolean = CBool(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                Dim PkId As String = DataGridView1.Rows(e.RowIndex).Cells("Id").Value.ToString
                Dim PkNumber As String = DataGridView1.Rows(e.RowIndex).Cells("Number").Value.ToString
                For Each r In DataGridView1.Rows
                    If r.Cells("Id").Value.ToString = PkId And r.Cells("Number").Value.ToString = PkNumber Then
                        r.Cells("SupressMessage").Value = StatusValue
                    End If
                Next
            End If
            ' Same propagation for the delay, which is copied as text whatever was typed.
            If DataGridView1.Columns(e.ColumnIndex).Name = "RetryDelay" And e.RowIndex >= 0 Then
                Dim RetryDelayValue As String = CStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                Dim PkId As String = DataGridView1.Rows(e.RowIndex).Cells("Id").Value.ToString
                Dim PkNumber As String = DataGridView1.Rows(e.RowIndex).Cells("Number").Value.ToString
                For Each r In DataGridView1.Rows
                    If r.Cells("Id").Value.ToString = PkId And r.Cells("Number").Value.ToString = PkNumber Then
                        r.Cells("RetryDelay").Value = RetryDelayValue
                    End If
                Next
            End If

        Catch ex As Exception
        Finally
            AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
        End Try
    End Sub

    ''' <summary>
    ''' This flag is set while EndEdit runs, so that a ValueChanged raised by committing the edit
    ''' does not call EndEdit again.
    ''' </summary>
    Private CurrentCellDirtyTriggered As Boolean
    Private Sub DataGridView1_ValueChanged(sender As Object, e As EventArgs) Handles DataGridView1.ValueChanged
        'when clicking on a checkobx, the value changes instantly without needing to leave focus on the cell
        If CurrentCellDirtyTriggered = False Then
            ' Only Boolean values, that is the checkbox columns, are committed at once; text cells
            ' still commit when the user leaves them.
            If TypeOf DataGridView1.CurrentCell.Value Is Boolean Then
                CurrentCellDirtyTriggered = True
                DataGridView1.EndEdit()
                CurrentCellDirtyTriggered = False
            End If
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Delete is usable only while at least one row is selected.
        If DataGridView1.SelectedRows.Count > 0 Then
            ButtonDelete.Enabled = True
        Else
            ButtonDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Made once from the first cell and header that turn bold, and shared by the cells after them.
    ''' </summary>
    Private BoldFont As Font
    ''' <summary>
    ''' The headers of both text columns and both checkbox columns share this font, so its size
    ''' comes from whichever of those headers is formatted first.
    ''' </summary>
    Private BoldHeaderFont As Font

    Private Sub DataGridView1_CellFormatting(sender As Object, e As CellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Bold marks the Text and AlternativeText cells, whose headers also carry the edit icon.
        If e.CellElement.ColumnInfo.Name = "Text" Or e.CellElement.ColumnInfo.Name = "AlternativeText" Then
            If BoldFont Is Nothing Then BoldFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
            e.CellElement.Font = BoldFont
        End If
    End Sub

    Private Sub DataGridView1_ViewCellFormatting(sender As Object, e As CellFormattingEventArgs) Handles DataGridView1.ViewCellFormatting
        'Format the HeaderCells
        If TypeOf (e.CellElement) Is GridHeaderCellElement Then
            ' Wrapping lets long captions such as the retry-delay header use the header height of
            ' 74 set in SetUpGrid.
            e.CellElement.TextWrap = True
            If e.CellElement.ColumnInfo.Name = "Text" Or e.CellElement.ColumnInfo.Name = "AlternativeText" Then
                If BoldHeaderFont Is Nothing Then BoldHeaderFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldHeaderFont
            End If
            ' The two checkbox headers use the same bold font, but their cells are not made bold.
            If e.CellElement.ColumnInfo.Name = "IsSuccessMessage" Or e.CellElement.ColumnInfo.Name = "SupressMessage" Then
                If BoldHeaderFont Is Nothing Then BoldHeaderFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldHeaderFont
            End If


        End If
    End Sub

    ''' <summary>
    ''' Columns are added before the data source is set, so the bound list fills the named columns
    ''' rather than generated ones.
    ''' </summary>
    Private Sub SetUpGrid()
        With DataGridView1
            .TableElement.BorderWidth = 0
            .TableElement.BorderBoxStyle = Telerik.WinControls.BorderBoxStyle.FourBorders
            .TableElement.BorderTopWidth = 0
            .TableElement.BorderLeftWidth = 0
            .TableElement.BorderTopWidth = 0
            .TableElement.BorderRightWidth = 0
            ' Adding, deleting, reordering and resizing through the grid are all turned off, so
            ' rows leave only through ButtonDelete, which edits MessageTable itself.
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
            .ShowHeaderCellButtons = False
            .ShowRowHeaderColumn = False
            .ShowCellErrors = True
            .ShowRowErrors = True
            .TableElement.TableHeaderHeight = 74
            .Visible = True
            ' Full-row multi-selection fills SelectedRows, which ButtonDelete and the Delete
            ' button's enabled state both read.
            .SelectionMode = Telerik.WinControls.UI.GridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .HideSelection = True
            .AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

            'Add columns
            SetUpGridColumns()

            'Datasource
            .DataSource = Me.MessageTable
        End With
    End Sub

    Private Sub SetUpGridColumns()
        With DataGridView1
            ' Each column name is the MessageLine member it binds to and also the key the event
            ' handlers use to look up cells, so a rename must be made in both places. Type, Id and
            ' Number are read-only, and Id and Number decide which rows share settings.
            Dim column1 As GridViewTextBoxColumn = New GridViewTextBoxColumn("Type")
            column1.HeaderText = "Table"
            column1.HeaderTextAlignment = ContentAlignment.BottomCenter
            column1.TextAlignment = ContentAlignment.BottomLeft
            column1.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            column1.ReadOnly = True
            .Columns.Add(column1)

            Dim column2 As GridViewTextBoxColumn = New GridViewTextBoxColumn("Id")
            column2.HeaderText = " ID"
            column2.HeaderTextAlignment = ContentAlignment.BottomCenter
            column2.TextAlignment = ContentAlignment.BottomRight
            column2.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            column2.ReadOnly = True
            .Columns.Add(column2)

            Dim column3 = New GridViewTextBoxColumn("Number")
            column3.HeaderText = "Number"
            column3.HeaderTextAlignment = ContentAlignment.BottomCenter
            column3.TextAlignment = ContentAlignment.BottomLeft
            column3.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            column3.ReadOnly = True
            .Columns.Add(column3)

            Dim column4 = New GridViewTextBoxColumn("Text")
            column4.HeaderText = "Text"
            column4.HeaderTextAlignment = ContentAlignment.BottomCenter
            ' The edit icon marks the Text, IsSuccessMessage, SupressMessage and AlternativeText
            ' headers; RetryDelay and Language are editable too but carry no icon.
            column4.HeaderImage = My.Resources.icons8_Edit_16
            column4.TextAlignment = ContentAlignment.BottomLeft
            column4.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            .Columns.Add(column4)

            Dim column5 As GridViewCheckBoxColumn = New GridViewCheckBoxColumn("IsSuccessMessage")
            column5.HeaderText = "Is SuccessMessage"
            column5.HeaderTextAlignment = ContentAlignment.BottomCenter
            column5.HeaderImage = My.Resources.icons8_Edit_16
            column5.TextAlignment = ContentAlignment.BottomLeft
            column5.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            .Columns.Add(column5)

            Dim column6 As GridViewCheckBoxColumn = New GridViewCheckBoxColumn("SupressMessage")
            column6.HeaderText = "Supress Message"
            column6.HeaderTextAlignment = ContentAlignment.BottomCenter
            column6.HeaderImage = My.Resources.icons8_Edit_16
            column6.TextAlignment = ContentAlignment.BottomLeft
            column6.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            .Columns.Add(column6)

            Dim column7 = New GridViewTextBoxColumn("RetryDelay")
            column7.HeaderText = "Retry after delay (ms)"
            column7.HeaderTextAlignment = ContentAlignment.BottomCenter
            column7.TextAlignment = ContentAlignment.BottomLeft
            column7.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            .Columns.Add(column7)

            Dim column8 = New GridViewTextBoxColumn("Language")
            column8.HeaderText = "Language"
            column8.HeaderTextAlignment = ContentAlignment.BottomCenter
            column8.TextAlignment = ContentAlignment.BottomLeft
            column8.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            .Columns.Add(column8)

            Dim column9 = New GridViewTextBoxColumn("AlternativeText")
            column9.HeaderText = "Alternative Text"
            column9.HeaderTextAlignment = ContentAlignment.BottomCenter
            column9.HeaderImage = My.Resources.icons8_Edit_16
            column9.TextAlignment = ContentAlignment.BottomLeft
            column9.AutoSizeMode = BestFitColumnMode.AllCellsExceptHeader
            .Columns.Add(column9)

        End With

    End Sub

    Private Sub FormMessageTable_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Closing from the title bar arrives here with Status still NoChangesMade or DataChanged.
        ' The buttons set a Clicked value first, so no prompt is shown for them.
        Select Case Status
            Case StatusType.NoChangesMade
                ChangesAccepted = False
                Exit Sub
            Case StatusType.DataChanged

                Select Case MsgBox("Save Changes?", MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.Yes
                        ChangesAccepted = True
                    Case MsgBoxResult.No
                        ChangesAccepted = False
                    Case Else
                        ' Cancel on the prompt keeps the form open and leaves Status at
                        ' DataChanged, so the next close attempt asks again.
                        e.Cancel = True

                End Select

            Case StatusType.CancelClicked
                ChangesAccepted = False
            Case StatusType.SaveChangesClicked
                ChangesAccepted = True
        End Select

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        DataGridView1.ClearSelection()
        ' OK with no edits leaves Status at NoChangesMade, so the form closes without a prompt and
        ' with ChangesAccepted False.
        If Status = StatusType.DataChanged Then
            Status = StatusType.SaveChangesClicked
        End If
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Status is set here from any state, so pending edits are dropped without asking.
        Status = StatusType.CancelClicked
        Me.Close()
    End Sub


    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim selectedRowIndexList As New List(Of Integer)
        'Save the selected rowIndex values in a list.
        For Each selectedRow As GridViewRowInfo In DataGridView1.SelectedRows
            selectedRowIndexList.Add(selectedRow.Index)
        Next
        'Sort the list to ensure row deletion in reverse order.
        selectedRowIndexList.Sort()
        ' Removing from the highest index down keeps the remaining indices valid. With rows 2 and
        ' 5 selected, removing 5 then 2 is correct, whereas removing 2 first would shift the old
        ' row 5 to 4.
        selectedRowIndexList.Reverse()
        'Delete the selected rows. Since a DataGridView supports multiselect, we need to loop through
        ' the selected rows individually.
        For Each selectedRowIndex As Integer In selectedRowIndexList
            MessageTable.RemoveAt(selectedRowIndex)
        Next
        Me.DataGridView1.ClearSelection()
        ' A List(Of T) raises no change notifications, so the grid is unbound and rebound to show
        ' the removals.
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.DataSource = Me.MessageTable
        ' A deletion is a change to save, as an edit is.
        ButtonOK.Text = "Save Changes"
        ButtonCancel.Enabled = True
        Status = StatusType.DataChanged
    End Sub

End Class
