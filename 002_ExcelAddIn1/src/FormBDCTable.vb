' Shows a list of BDCLine records in an editable grid and, on closing, reports through
' ChangesAccepted whether the user chose to keep the changes. The constructor and the Load handler
' set a private Status. A grid edit, a row deletion, or the Save and Cancel buttons then move it,
' and FormClosing turns it into ChangesAccepted, asking the user only while it is DataChanged.
' Three views (normal, full and loop) reuse the same bound columns; each switches which columns
' and rows are visible and recolors rows in groups, and each group starts at a row whose DynBegin
' is "X". Check box clicks in the Skip, SkipIfEmpty and FixedValue columns keep those options
' exclusive within a row and restyle the cells that depend on them.
Imports Microsoft.Office.Interop.Excel

Public Class FormBDCTable

    ''' <summary>
    ''' Drives the close behaviour: only DataChanged makes FormClosing ask the user, and the other
    ''' three values decide ChangesAccepted without a prompt.
    ''' </summary>
    Private Enum StatusType
        NoChangesMade = 0
        DataChanged = 1
        CancelClicked = 2
        SaveChangesClicked = 3
    End Enum

    'this status is used to check in the formclosing event 
    'if the data shoudl be saved or not
    Private Status As StatusType

    ''' <summary>
    ''' Set only in FormClosing: True after Save Changes or a Yes answer, and False after Cancel, a
    ''' No answer, or closing with nothing changed.
    ''' </summary>
    Public Property ChangesAccepted As Boolean

    Public Property WorkbookHandler As CallTransactionWorkbookHandler

    ''' <summary>
    ''' Holds the same list object the constructor receives, so ButtonDelete's removals change the
    ''' caller's list directly, whatever ChangesAccepted ends up as.
    ''' </summary>
    Public Property BDCTable As List(Of BDCLine)

    ''' <summary>
    ''' A new recording starts in DataChanged, so even an untouched table asks to be saved on close.
    ''' Otherwise the buttons keep their designer state until the first cell change.
    ''' </summary>
    Public Sub New(ByRef BDCTable As List(Of BDCLine), ByVal IsNewRecording As Boolean)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.BDCTable = BDCTable

        If IsNewRecording Then
            'changes possible
            Me.ButtonOK.Text = "Save Changes"
            Me.ButtonCancel.Visible = True
            Me.Status = StatusType.DataChanged
        Else
            'no changes possible
            Status = StatusType.NoChangesMade
        End If

    End Sub

    Private Sub FormBDCTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call DataBindGrid()
        Call ShowNormalTable()
        ' The change handler is attached only after binding and the first ShowNormalTable, so the
        ' values ShowNormalTable clears while loading are not taken as a user's edit. A new
        ' recording needs no handler, because it is already DataChanged.
        If Me.Status <> StatusType.DataChanged Then
            AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
            Me.Status = StatusType.NoChangesMade
        End If

        'set mouse cursor back to default
        Globals.ThisAddIn.Application.Cursor = XlMousePointer.xlDefault

    End Sub

    Private Sub DataBindGrid()

        ' Every column name used below must match a BDCLine property. A missing one makes
        ' Columns() return Nothing, and the following line then fails.
        ' Through a BindingList over the same list (no new rows, as a plain list gives): Mono's grid lets the user
        ' edit only a list that says it allows editing. A workbook without a recording shows an empty grid.
        DataGridView1.DataSource = New System.ComponentModel.BindingList(Of BDCLine)(If(Me.BDCTable, New List(Of BDCLine))) With {.AllowNew = False}

        DataGridView1.Columns("LineNum").HeaderText = "ID"
        DataGridView1.Columns("Text").HeaderText = "Description"
        DataGridView1.Columns("FVal").HeaderText = "Example value / Fixed value"
        DataGridView1.Columns("DynamicField").HeaderText = "Input field"
        DataGridView1.Columns("Skip").HeaderText = "Skip field"
        DataGridView1.Columns("SkipIfEmpty").HeaderText = "Skip field if empty"
        DataGridView1.Columns("FixedValue").HeaderText = "Use fixed value"
        DataGridView1.Columns("CopyFromLineNumber").HeaderText = "Copy value from other field"
        DataGridView1.Columns("LoopStart").HeaderText = "Loop Start"
        DataGridView1.Columns("LoopEnd").HeaderText = "Loop End"

        ' Widths are also set for columns the current view hides, so they are ready when another
        ' view shows them.
        DataGridView1.Columns("LineNum").Width = 50
        DataGridView1.Columns("Program").Width = 100
        DataGridView1.Columns("Dynpro").Width = 60
        DataGridView1.Columns("DynBegin").Width = 60
        DataGridView1.Columns("FNam").Width = 150
        DataGridView1.Columns("FVal").Width = 150
        DataGridView1.Columns("Table").Width = 100
        DataGridView1.Columns("Field").Width = 100
        DataGridView1.Columns("Text").Width = 150
        DataGridView1.Columns("DynamicField").Width = 50
        DataGridView1.Columns("Skip").Width = 50
        DataGridView1.Columns("SkipIfEmpty").Width = 50
        DataGridView1.Columns("FixedValue").Width = 50
        DataGridView1.Columns("CopyFromLineNumber").Width = 50
        DataGridView1.Columns("Rule").Width = 100
        DataGridView1.Columns("LoopStart").Width = 50
        DataGridView1.Columns("LoopEnd").Width = 50

    End Sub

    Private Sub FormBDCTable_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Select Case Me.Status

            Case StatusType.NoChangesMade

                Me.ChangesAccepted = False

            Case StatusType.DataChanged

                Select Case MsgBox("Save Changes?", MsgBoxStyle.YesNoCancel)

                    Case MsgBoxResult.Yes

                        Me.ChangesAccepted = True

                    Case MsgBoxResult.No

                        Me.ChangesAccepted = False

                    ' Cancelling the prompt keeps the form open with Status still DataChanged, so
                    ' the next attempt to close asks again.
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
    ''' Attached in Load for existing recordings only. It removes itself at once: the first changed
    ''' cell switches the buttons and the status, and later changes have nothing more to switch.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)

        RemoveHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged

        Me.ButtonOK.Text = "Save Changes"
        Me.ButtonCancel.Visible = True
        Me.Status = StatusType.DataChanged

    End Sub

    ''' <summary>
    ''' The flat button marks the active view; each of the three view handlers flattens its own
    ''' button and restores the other two.
    ''' </summary>
    Private Sub ButtonFullTable_Click(sender As Object, e As EventArgs) Handles ButtonFullTable.Click

        ButtonStandardTable.FlatStyle = FlatStyle.Standard
        ButtonFullTable.FlatStyle = FlatStyle.Flat
        ButtonLoopTable.FlatStyle = FlatStyle.Standard
        ShowFullTable()

    End Sub

    Private Sub ButtonLoopTable_Click(sender As Object, e As EventArgs) Handles ButtonLoopTable.Click

        ButtonStandardTable.FlatStyle = FlatStyle.Standard
        ButtonFullTable.FlatStyle = FlatStyle.Standard
        ButtonLoopTable.FlatStyle = FlatStyle.Flat
        ShowLoopTable()

    End Sub

    Private Sub ButtonStandardTable_Click(sender As Object, e As EventArgs) Handles ButtonStandardTable.Click

        ButtonStandardTable.FlatStyle = FlatStyle.Flat
        ButtonFullTable.FlatStyle = FlatStyle.Standard
        ButtonLoopTable.FlatStyle = FlatStyle.Standard
        ShowNormalTable()

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        ' With no change made, the status stays NoChangesMade and the close reports False. From
        ' DataChanged it moves to SaveChangesClicked, so FormClosing accepts the changes without
        ' asking.
        If Me.Status = StatusType.DataChanged Then
            Me.Status = StatusType.SaveChangesClicked
        End If

        Close()

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        ' Skips the prompt: FormClosing sees CancelClicked and reports False even if cells were
        ' edited.
        Me.Status = StatusType.CancelClicked
        Close()

    End Sub


#Region "Load BDC Table"

    ''' <summary>
    ''' Default view: shows only rows marked DynamicField, colored by screen group, loop and Skip
    ''' state. Example of grouping: rows with DynBegin X, -, -, X give the first three rows
    ''' MistyRose and the fourth Lavender, because each X row toggles the color before its row is
    ''' painted.
    ''' </summary>
    Private Sub ShowNormalTable()

        Dim color As Color = Color.Lavender
        Dim fontColor As Color = Color.Black
        DataGridView1.Columns("LineNum").Visible = True
        DataGridView1.Columns("Program").Visible = False
        DataGridView1.Columns("Dynpro").Visible = False
        DataGridView1.Columns("DynBegin").Visible = False
        DataGridView1.Columns("FNam").Visible = False
        DataGridView1.Columns("Rule").Visible = False
        DataGridView1.Columns("DynamicField").Visible = False
        DataGridView1.Columns("Skip").Visible = True
        DataGridView1.Columns("SkipIfEmpty").Visible = True
        DataGridView1.Columns("FixedValue").Visible = True
        DataGridView1.Columns("CopyFromLineNumber").Visible = True
        DataGridView1.Columns("HeaderKey").Visible = False
        DataGridView1.Columns("LoopStart").Visible = False
        DataGridView1.Columns("LoopEnd").Visible = False

        ' Clears the current cell before rows are hidden, since the grid will not hide the row
        ' that holds the current cell.
        DataGridView1.CurrentCell = Nothing

        For Each line As DataGridViewRow In DataGridView1.Rows

            If line.Cells("DynBegin").Value.ToString = "X" Then
                If color = Color.Lavender Then
                    color = Color.MistyRose
                Else
                    color = Color.Lavender
                End If
            End If

            ' fontColor carries over from row to row. It is DarkBlue from a LoopStart row until a
            ' LoopEnd row, and the LoopEnd row itself turns back to Black because LoopEnd is
            ' tested second. Example: LoopStart on row 4 and LoopEnd on row 9 give rows 4 to 8
            ' dark blue text.
            If CBool(line.Cells("LoopStart").Value) Then
                fontColor = Color.DarkBlue
            End If
            If CBool(line.Cells("LoopEnd").Value) Then
                fontColor = Color.Black
            End If

            'hide everything that is not usually seen in the default table
            If Not CBool(line.Cells("DynamicField").Value) Then
                Try
                    line.Visible = False
                Catch ex As Exception

                End Try
            Else

                ' Another view may have hidden it.
                line.Visible = True

                'show only the importent columns for non technical users               
                For Each cell As DataGridViewCell In line.Cells
                    cell.Style.BackColor = color
                    If CBool(line.Cells("Skip").Value) Then
                        cell.Style.ForeColor = Color.Gray
                    Else
                        cell.Style.ForeColor = fontColor
                    End If
                Next

                ' White stands out from the group color on Text, and on FVal only when FixedValue
                ' is set.
                line.Cells("Text").Style.BackColor = Color.White
                If CBool(line.Cells("FixedValue").Value) Then
                    line.Cells("FVal").Style.BackColor = Color.White
                End If

                ' Skip or FixedValue clears Rule and CopyFromLineNumber in the bound data, not
                ' only on screen. The two cells turn white only when neither flag is set.
                If CBool(line.Cells("Skip").Value) Or CBool(line.Cells("FixedValue").Value) Then
                    'rules can only be selected if no fixed values are entered
                    'and vice versa
                    line.Cells("Rule").Value = String.Empty
                    line.Cells("CopyFromLineNumber").Value = String.Empty
                Else
                    line.Cells("Rule").Style.BackColor = Color.White
                    line.Cells("CopyFromLineNumber").Style.BackColor = Color.White
                End If

            End If
        Next

        ' Deleting rows is offered only in the full view, where every row is visible.
        Me.ButtonDelete.Visible = False

    End Sub

    ''' <summary>
    ''' Shows every row and nearly every column with group coloring and black text, widens the form
    ''' and offers row deletion. ButtonDelete also calls it after rebinding.
    ''' </summary>
    Public Sub ShowFullTable()

        Dim color As Color = Color.Lavender

        DataGridView1.Columns("LineNum").Visible = True
        DataGridView1.Columns("Program").Visible = True
        DataGridView1.Columns("Dynpro").Visible = True
        DataGridView1.Columns("DynBegin").Visible = True
        DataGridView1.Columns("FNam").Visible = True
        DataGridView1.Columns("Rule").Visible = False
        DataGridView1.Columns("DynamicField").Visible = True
        DataGridView1.Columns("Skip").Visible = True
        DataGridView1.Columns("SkipIfEmpty").Visible = True
        DataGridView1.Columns("FixedValue").Visible = True
        DataGridView1.Columns("CopyFromLineNumber").Visible = True
        DataGridView1.Columns("HeaderKey").Visible = False
        DataGridView1.Columns("LoopStart").Visible = False
        DataGridView1.Columns("LoopEnd").Visible = False

        For Each line As DataGridViewRow In DataGridView1.Rows

            line.Visible = True

            If line.Cells("DynBegin").Value.ToString = "X" Then
                If color = Color.Lavender Then
                    color = Color.MistyRose
                Else
                    color = Color.Lavender
                End If
            End If

            ' Resetting ForeColor to Black undoes the gray and dark blue that the normal view set.
            For Each cell As DataGridViewCell In line.Cells
                cell.Style.BackColor = color
                cell.Style.ForeColor = Color.Black
            Next

        Next

        ' ShowNormalTable does not change the width, so after the full or loop view the form stays
        ' this wide.
        Me.Width = 1500

        Me.ButtonDelete.Visible = True

    End Sub

    ''' <summary>
    ''' Loop view: shows rows that start a screen, DynamicField rows and rows whose FNam is
    ''' BDC_OKCODE, unless they are skipped. It lets loop markers be set only on rows that start a
    ''' screen, and HeaderKey only on input rows outside a loop.
    ''' </summary>
    Private Sub ShowLoopTable()

        Dim color As Color = Color.Lavender
        Dim loop_active As Boolean = False

        DataGridView1.Columns("LineNum").Visible = True
        DataGridView1.Columns("Program").Visible = True
        DataGridView1.Columns("Dynpro").Visible = True
        DataGridView1.Columns("DynBegin").Visible = True
        DataGridView1.Columns("FNam").Visible = True
        DataGridView1.Columns("Rule").Visible = False
        DataGridView1.Columns("DynamicField").Visible = False
        DataGridView1.Columns("Skip").Visible = False
        DataGridView1.Columns("SkipIfEmpty").Visible = False
        DataGridView1.Columns("FixedValue").Visible = False
        DataGridView1.Columns("CopyFromLineNumber").Visible = False
        DataGridView1.Columns("HeaderKey").Visible = True
        DataGridView1.Columns("LoopStart").Visible = True
        DataGridView1.Columns("LoopEnd").Visible = True

        DataGridView1.CurrentCell = Nothing

        For Each line As DataGridViewRow In DataGridView1.Rows

            If line.Cells("DynBegin").Value.ToString = "X" Then
                If color = Color.Lavender Then
                    color = Color.MistyRose
                Else
                    color = Color.Lavender
                End If
            End If

            ' On rows that do not start a screen, the loop check boxes are locked, unchecked in
            ' the data and drawn in the group color, so a loop can only begin or end on a DynBegin
            ' X row.
            If line.Cells("DynBegin").Value.ToString <> "X" Then
                Dim cbLoopStart As DataGridViewCheckBoxCell = CType(line.Cells("LoopStart"), DataGridViewCheckBoxCell)
                cbLoopStart.ReadOnly = True
                cbLoopStart.FlatStyle = FlatStyle.Flat
                cbLoopStart.Value = False
                cbLoopStart.Style.ForeColor = color
                Dim cbLoopEnd As DataGridViewCheckBoxCell = CType(line.Cells("LoopEnd"), DataGridViewCheckBoxCell)
                cbLoopEnd.ReadOnly = True
                cbLoopEnd.FlatStyle = FlatStyle.Flat
                cbLoopEnd.Value = False
                cbLoopEnd.Style.ForeColor = color
            End If

            ' loop_active runs from a LoopStart row up to the row before LoopEnd. The LoopEnd row
            ' itself counts as outside the loop, because the end test runs second.
            If CBool(line.Cells("LoopStart").Value) Then
                loop_active = True
            End If
            If CBool(line.Cells("LoopEnd").Value) Then
                loop_active = False
            End If

            ' Not applies only to the parenthesis, so loop_active alone is enough to lock
            ' HeaderKey. The check box stays editable only on a row that is DynamicField, not
            ' Skip, not FixedValue and outside a loop. Example: an input row between LoopStart and
            ' LoopEnd is locked and unchecked.
            If Not (CBool(line.Cells("DynamicField").Value) And Not CBool(line.Cells("Skip").Value) And Not CBool(line.Cells("FixedValue").Value)) Or loop_active Then
                Dim cbheaderKey As DataGridViewCheckBoxCell = CType(line.Cells("HeaderKey"), DataGridViewCheckBoxCell)
                cbheaderKey.ReadOnly = True
                cbheaderKey.FlatStyle = FlatStyle.Flat
                cbheaderKey.Value = False
                cbheaderKey.Style.ForeColor = color
            Else
                Dim cbheaderKey As DataGridViewCheckBoxCell = CType(line.Cells("HeaderKey"), DataGridViewCheckBoxCell)
                cbheaderKey.ReadOnly = False
                cbheaderKey.FlatStyle = FlatStyle.Standard
                cbheaderKey.Style.ForeColor = Color.White
            End If

            ' The Or with Skip sits outside the negation, so a Skip row stays hidden even when its
            ' DynBegin is X or its FNam is BDC_OKCODE.
            If Not (CBool(line.Cells("DynamicField").Value) Or _
                    line.Cells("DynBegin").Value.ToString = "X" Or _
                    line.Cells("FNam").Value.ToString = "BDC_OKCODE") Or _
                    CBool(line.Cells("Skip").Value) Then

                'hide everything that is not needed for this table
                Try
                    line.Visible = False
                Catch ex As Exception

                End Try
            Else

                line.Visible = True

                For Each cell As DataGridViewCell In line.Cells
                    cell.Style.BackColor = color
                    cell.Style.ForeColor = Color.Black
                Next

            End If
        Next

        Me.Width = 1500

        Me.ButtonDelete.Visible = False

    End Sub

#End Region

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        ' SelectedRows counts only fully selected rows, so selecting single cells leaves the
        ' delete button disabled.
        If Me.DataGridView1.SelectedRows.Count > 0 Then
            Me.ButtonDelete.Enabled = True
        Else
            Me.ButtonDelete.Enabled = False
        End If

    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click

        ' Rows are removed from the list by their grid index. That index matches the list index
        ' because the grid is bound to the list in order, with no new-row line.
        Dim row_numbers As New List(Of Integer)

        For Each row As DataGridViewRow In Me.DataGridView1.SelectedRows
            row_numbers.Add(row.Index)
        Next

        ' Removing from the highest index down keeps the lower indices valid. Example: with rows 2
        ' and 5 selected, row 5 is removed first, then row 2; in the other order, the second
        ' removal would take the old row 6.
        row_numbers.Sort()
        row_numbers.Reverse()

        For Each row As Integer In row_numbers
            Me.BDCTable.RemoveAt(row)
        Next

        Me.DataGridView1.ClearSelection()
        ' The grid is unbound and then bound again, so it is rebuilt from the shortened list.
        Me.DataGridView1.DataSource = Nothing

        Call Me.DataBindGrid()
        ' The new columns and rows take the full view again.
        Call Me.ShowFullTable()

        ' A deletion is a change to save, as an edit is.
        Me.ButtonOK.Text = "Save Changes"
        Me.ButtonCancel.Visible = True
        Me.Status = StatusType.DataChanged

    End Sub

    ''' <summary>
    ''' Guards the dirty-state handler against running inside itself, since its EndEdit and its
    ''' writes to other cells in the row can raise grid events while it runs.
    ''' </summary>
    Private CurrentCellDirtyTriggered As Boolean

    ' Mono's grid raises no CurrentCellDirtyStateChanged for a check box click; CellContentClick comes at that point.
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' Forwards only the three columns whose rules the dirty-state handler applies. It passes e
        ' along, which that handler accepts as plain EventArgs.
        If {"Skip", "SkipIfEmpty", "FixedValue"}.Contains(DataGridView1.Columns(e.ColumnIndex).Name) Then DataGridView1_CurrentCellDirtyStateChanged(sender, e)
    End Sub

    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        ' Only check box (Boolean) cells are handled, and a nested call returns at once while the
        ' flag is set.
        If CurrentCellDirtyTriggered OrElse Me.DataGridView1.CurrentCell.ValueType IsNot Type.GetType("System.Boolean") Then Exit Sub

        CurrentCellDirtyTriggered = True

        ' Committing the edit first makes CurrentCell.Value the new check state rather than the
        ' old one.
        Me.DataGridView1.EndEdit()

        If Me.DataGridView1.CurrentCell.OwningColumn.Name = "Skip" Then
            'If skip checkbox is activated - set all other checkboxes of this row to deactivated    
            If CType(Me.DataGridView1.CurrentCell.Value, Boolean) Then
                Me.DataGridView1.CurrentCell.OwningRow.Cells("SkipIfEmpty").Value = False
                Me.DataGridView1.CurrentCell.OwningRow.Cells("FixedValue").Value = False
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Value = String.Empty
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Value = String.Empty

                ' The clicked cell's background is the row's group color, so the dependent cells
                ' lose the white they have in the normal view.
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor
                Me.DataGridView1.CurrentCell.OwningRow.Cells("FVal").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor

                For Each cell As DataGridViewCell In Me.DataGridView1.CurrentCell.OwningRow.Cells
                    cell.Style.ForeColor = Color.Gray
                Next

            Else

                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Style.BackColor = Color.White
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Style.BackColor = Color.White

                ' A row's text color depends on the loop markers above it, so the rows are scanned
                ' from the top, as ShowNormalTable does, and the color reached at the current row
                ' is applied to it.
                Dim fontColor As Color = Color.Black
                For Each line As DataGridViewRow In Me.DataGridView1.Rows

                    If CBool(line.Cells("LoopStart").Value) Then
                        fontColor = Color.DarkBlue
                    End If
                    If CBool(line.Cells("LoopEnd").Value) Then
                        fontColor = Color.Black
                    End If

                    If line.Index = Me.DataGridView1.CurrentCell.OwningRow.Index Then
                        For Each cell As DataGridViewCell In line.Cells
                            cell.Style.ForeColor = fontColor
                        Next
                    End If
                Next

            End If
        End If

        If Me.DataGridView1.CurrentCell.OwningColumn.Name = "SkipIfEmpty" Then
            'If skipIfEmpty checkbox is activated - set the other checkboxes of this row to deactivated 
            If CType(Me.DataGridView1.CurrentCell.Value, Boolean) Then
                ' Unlike Skip and FixedValue, SkipIfEmpty keeps the Rule and CopyFromLineNumber
                ' values and turns those cells white; only FVal goes back to the group color.
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Skip").Value = False
                Me.DataGridView1.CurrentCell.OwningRow.Cells("FixedValue").Value = False
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Style.BackColor = Color.White
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Style.BackColor = Color.White
                Me.DataGridView1.CurrentCell.OwningRow.Cells("FVal").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor
            End If
        End If

        If Me.DataGridView1.CurrentCell.OwningColumn.Name = "FixedValue" Then
            'If fixed value checkbox is activated - set the other checkboxes of this row to deactivated 
            If CType(Me.DataGridView1.CurrentCell.Value, Boolean) = True Then
                ' FixedValue clears Rule and CopyFromLineNumber, matching the rule ShowNormalTable
                ' keeps, and makes FVal the white cell.
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Skip").Value = False
                Me.DataGridView1.CurrentCell.OwningRow.Cells("SkipIfEmpty").Value = False
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Value = String.Empty
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Value = String.Empty

                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor
                Me.DataGridView1.CurrentCell.OwningRow.Cells("FVal").Style.BackColor = Color.White
            Else
                ' Unchecking reverses the coloring only; the cleared values are not restored.
                Me.DataGridView1.CurrentCell.OwningRow.Cells("Rule").Style.BackColor = Color.White
                Me.DataGridView1.CurrentCell.OwningRow.Cells("CopyFromLineNumber").Style.BackColor = Color.White
                Me.DataGridView1.CurrentCell.OwningRow.Cells("FVal").Style.BackColor = Me.DataGridView1.CurrentCell.Style.BackColor
            End If
        End If

        ' Reset at the end, so the next check box click is handled.
        CurrentCellDirtyTriggered = False
    End Sub

End Class
