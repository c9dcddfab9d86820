' Lets the user review and edit a list of BDCLine records in a Telerik grid. The grid can switch
' between three views: a normal view of input rows, a full view of every line, and a loop view for
' marking header keys and loop bounds. The constructor takes the caller's list, and SetUpGrid
' builds named columns and binds that list. The three Show…Table methods then change which columns
' and rows are visible, and tint blocks of rows that start at a DynBegin of "X". Checkbox clicks
' are committed at once in DataGridView1_ValueChanged, while DataGridView1_CellValidating checks
' loop ticks against the _loop fields and copy sources against existing LineNum values. Inserts
' and deletes change the list itself and rebind the grid, and Status records whether anything
' changed and how the form was closed.
Option Strict On

Imports System.ComponentModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Public Class FormBDCTable1
    Public Property ChangesAccepted As Boolean
    Public Property WorkbookHandler As CallTransactionWorkbookHandler
    ''' <summary>
    ''' Holds the same list object passed to the constructor, so grid edits, inserts and deletes
    ''' made here change the caller's list.
    ''' </summary>
    Public Property BDCTable As List(Of BDCLine)

    ''' <summary>
    ''' Set by the first accepted Loop Start tick and cleared by DataGridView1_ValueChanged once no
    ''' row holds a Loop Start; while set, further Loop Start validations need a header key row.
    ''' </summary>
    Private _loopStartPressed As Boolean = False
    ''' <summary>
    ''' Set by the first accepted Loop End tick and cleared by DataGridView1_ValueChanged once no
    ''' row holds a Loop End; while set, further Loop End validations need a header key row.
    ''' </summary>
    Private _loopEndPressed As Boolean = False
    ''' <summary>
    ''' Dynpro of the row that took the first accepted Loop Start tick; later accepted ticks do not
    ''' refresh it until _loopStartPressed has been cleared.
    ''' </summary>
    Private _loopStart_DynPro As String = String.Empty
    ''' <summary>
    ''' Dynpro of the row that took the first accepted Loop End tick; later accepted ticks do not
    ''' refresh it until _loopEndPressed has been cleared.
    ''' </summary>
    Private _loopEnd_DynPro As String = String.Empty


    ''' <summary>
    ''' True only while DataGridView1_ValueChanged handles a checkbox change, from just before its
    ''' EndEdit call to the end of that handling.
    ''' </summary>
    Dim CurrentCellDirtyTriggered As Boolean


    ''' <summary>
    ''' A new recording counts as changed from the start: OK reads Save, Cancel is enabled, and
    ''' Status is DataChanged, so the Load handler never attaches the change watcher for it.
    ''' </summary>
    Sub New(ByRef BDCTable As List(Of BDCLine), IsNewRecording As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.BDCTable = BDCTable

        If IsNewRecording = True Then
            ButtonOK.Text = "Save"
            ButtonCancel.Enabled = True
            Status = StatusType.DataChanged
        Else
            ' An existing recording starts unchanged; the first cell value change after Load flips
            ' it through DataGridView1_CellValueChanged.
            Status = StatusType.NoChangesMade
        End If

    End Sub

    ''' <summary>
    ''' SetUpGrid must build and bind the grid before ShowNormalTable runs, because that method
    ''' looks up columns by name and reads every row's cells.
    ''' </summary>
    Private Sub FormBDCTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetUpGrid()
        Me.ShowNormalTable()
        If Status <> StatusType.DataChanged Then
            ' The one-shot change watcher is attached only after ShowNormalTable, so the
            ' CopyFromLineNumber values that view clears are already set before it listens; it
            ' removes itself on the first change it sees.
            AddHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
            Status = StatusType.NoChangesMade
        End If
        ' The insert button belongs to the full view, the one view that shows every row;
        ' ButtonFullTable_Click makes it visible again.
        Me.InsertRow.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
    End Sub

    ''' <summary>
    ''' Save state of the dialog. The constructor and Load set the first two values,
    ''' DataGridView1_CellValueChanged moves to DataChanged, and the Cancel and OK handlers record
    ''' how the form was closed.
    ''' </summary>
    Private Enum StatusType
        NoChangesMade = 0
        DataChanged = 1
        CancelClicked = 2
        SaveChangesClicked = 3
    End Enum

    Private Status As StatusType

#Region " Grid "
    ' Grid section

    Private Sub SetUpGrid()
        ' Set up grid basic properties

        With DataGridView1
            .TableElement.BorderWidth = 0
            .TableElement.BorderBoxStyle = BorderBoxStyle.FourBorders

            .TableElement.BorderTopWidth = 0.0
            .TableElement.BorderLeftWidth = 0.0
            .TableElement.BorderBottomWidth = 0.0
            .TableElement.BorderRightWidth = 0.0

            ' Rows can be edited but not added, deleted, reordered or resized through the grid
            ' itself; inserts and deletes go through InsertRow_Click and ButtonDelete_Click, which
            ' change BDCTable and rebind.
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

            ' The tall header row leaves room for the captions that
            ' DataGridView1_ViewCellFormatting wraps onto several lines.
            .TableElement.TableHeaderHeight = 74
            .Visible = True
            ' Whole-row, multi-row selection feeds ButtonDelete_Click, which removes the line of
            ' every selected row.
            .SelectionMode = Telerik.WinControls.UI.GridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .HideSelection = True
            .AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

            ' Columns are added before DataSource is set, and each is created from the string the
            ' rest of the form uses to find it, such as Columns("Dynpro") or Cells("LineNum").
            SetUpGridColumns()

            ' The grid is bound to the list itself, so rows appear in list order until
            ' InsertRow_Click rebinds to a LineNum-ordered query.
            .DataSource = Me.BDCTable
        End With
    End Sub


    ''' <summary>
    ''' Creates one column per BDCLine value the form shows, in display order; on/off settings get
    ''' checkbox columns, everything else text box columns. The columns left editable are exactly
    ''' those with the edit icon in their header, and DataGridView1_ViewCellFormatting draws those
    ''' headers bold; the rest are ReadOnly.
    ''' </summary>
    Private Sub SetUpGridColumns()
        ' Group Type column

        With DataGridView1
            Dim LineNum As New Telerik.WinControls.UI.GridViewTextBoxColumn("LineNum")
            LineNum.HeaderText = " ID"
            LineNum.HeaderTextAlignment = ContentAlignment.BottomCenter
            LineNum.TextAlignment = ContentAlignment.BottomRight
            ' LineNum is the row's identity: CopyFromLineNumber entries are checked against it and
            ' GetNewLineNum picks new numbers between existing ones, so it is never editable here.
            LineNum.ReadOnly = True
            .Columns.Add(LineNum)

            Dim Table As New Telerik.WinControls.UI.GridViewTextBoxColumn("Table")
            Table.HeaderText = "Table"
            Table.HeaderTextAlignment = ContentAlignment.BottomCenter
            Table.TextAlignment = ContentAlignment.BottomLeft
            Table.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            Table.ReadOnly = True
            .Columns.Add(Table)


            Dim Field As New Telerik.WinControls.UI.GridViewTextBoxColumn("Field")
            Field.HeaderText = "Field"
            Field.HeaderTextAlignment = ContentAlignment.BottomCenter
            Field.TextAlignment = ContentAlignment.BottomLeft
            Field.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            Field.ReadOnly = True
            .Columns.Add(Field)


            Dim Text As New Telerik.WinControls.UI.GridViewTextBoxColumn("Text")
            Text.HeaderText = "Description"
            Text.HeaderTextAlignment = ContentAlignment.BottomCenter
            Text.HeaderImage = My.Resources.icons8_Edit_16
            Text.TextAlignment = ContentAlignment.BottomLeft
            Text.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(Text)

            Dim FVal As New Telerik.WinControls.UI.GridViewTextBoxColumn("FVal")
            FVal.HeaderText = "Example value  / Fixed value"
            FVal.HeaderTextAlignment = ContentAlignment.BottomCenter
            FVal.TextAlignment = ContentAlignment.BottomLeft
            FVal.HeaderImage = My.Resources.icons8_Edit_16
            FVal.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(FVal)

            Dim Program As New Telerik.WinControls.UI.GridViewTextBoxColumn("Program")
            Program.HeaderText = "Program"
            Program.HeaderTextAlignment = ContentAlignment.BottomCenter
            Program.TextAlignment = ContentAlignment.BottomLeft
            Program.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            Program.ReadOnly = True
            .Columns.Add(Program)

            Dim DynPro As New Telerik.WinControls.UI.GridViewTextBoxColumn("Dynpro")
            DynPro.HeaderText = "Dynpro"
            DynPro.HeaderTextAlignment = ContentAlignment.BottomCenter
            DynPro.TextAlignment = ContentAlignment.BottomLeft
            DynPro.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            DynPro.ReadOnly = True
            .Columns.Add(DynPro)

            Dim DynBegin As New Telerik.WinControls.UI.GridViewTextBoxColumn("DynBegin")
            DynBegin.HeaderText = "DynBegin"
            DynBegin.HeaderTextAlignment = ContentAlignment.BottomCenter
            DynBegin.TextAlignment = ContentAlignment.BottomLeft
            DynBegin.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            DynBegin.ReadOnly = True
            .Columns.Add(DynBegin)

            Dim FNam As New Telerik.WinControls.UI.GridViewTextBoxColumn("FNam")
            FNam.HeaderText = "FNam"
            FNam.HeaderTextAlignment = ContentAlignment.BottomCenter
            FNam.TextAlignment = ContentAlignment.BottomLeft
            FNam.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            FNam.ReadOnly = True
            .Columns.Add(FNam)

            Dim DynamicField As New Telerik.WinControls.UI.GridViewCheckBoxColumn("DynamicField")
            DynamicField.HeaderText = "Input Field"
            DynamicField.HeaderTextAlignment = ContentAlignment.BottomCenter
            DynamicField.HeaderImage = My.Resources.icons8_Edit_16
            DynamicField.TextAlignment = ContentAlignment.BottomLeft
            DynamicField.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(DynamicField)

            Dim Skip As New Telerik.WinControls.UI.GridViewCheckBoxColumn("Skip")
            Skip.HeaderText = "Skip field"
            Skip.HeaderTextAlignment = ContentAlignment.BottomCenter
            Skip.HeaderImage = My.Resources.icons8_Edit_16
            Skip.TextAlignment = ContentAlignment.BottomLeft
            Skip.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(Skip)

            Dim SkipIfEmpty As New Telerik.WinControls.UI.GridViewCheckBoxColumn("SkipIfEmpty")
            SkipIfEmpty.HeaderText = "Skip field if empty"
            SkipIfEmpty.HeaderTextAlignment = ContentAlignment.BottomCenter
            SkipIfEmpty.HeaderImage = My.Resources.icons8_Edit_16
            SkipIfEmpty.TextAlignment = ContentAlignment.BottomLeft
            SkipIfEmpty.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells

            .Columns.Add(SkipIfEmpty)

            Dim HeaderKey As New Telerik.WinControls.UI.GridViewCheckBoxColumn("HeaderKey")
            HeaderKey.HeaderText = "HeaderKey"
            HeaderKey.HeaderTextAlignment = ContentAlignment.BottomCenter
            HeaderKey.HeaderImage = My.Resources.icons8_Edit_16
            HeaderKey.TextAlignment = ContentAlignment.BottomLeft
            HeaderKey.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(HeaderKey)

            Dim LoopStart As New Telerik.WinControls.UI.GridViewCheckBoxColumn("LoopStart")
            LoopStart.HeaderText = "Loop Start"
            LoopStart.HeaderTextAlignment = ContentAlignment.BottomCenter
            LoopStart.HeaderImage = My.Resources.icons8_Edit_16
            LoopStart.TextAlignment = ContentAlignment.BottomLeft
            LoopStart.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(LoopStart)

            Dim LoopEnd As New Telerik.WinControls.UI.GridViewCheckBoxColumn("LoopEnd")
            LoopEnd.HeaderText = "Loop End"
            LoopEnd.HeaderTextAlignment = ContentAlignment.BottomCenter
            LoopEnd.HeaderImage = My.Resources.icons8_Edit_16
            LoopEnd.TextAlignment = ContentAlignment.BottomLeft
            LoopEnd.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(LoopEnd)

            Dim FixedValue As New Telerik.WinControls.UI.GridViewCheckBoxColumn("FixedValue")
            FixedValue.HeaderText = "Use fixed value"
            FixedValue.HeaderTextAlignment = ContentAlignment.BottomCenter
            FixedValue.HeaderImage = My.Resources.icons8_Edit_16
            FixedValue.TextAlignment = ContentAlignment.BottomLeft
            FixedValue.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(FixedValue)

            ' Holds the LineNum of another row as text; DataGridView1_CellValidating refuses
            ' numbers that match no LineNum.
            Dim CopyFromLineNumber As New Telerik.WinControls.UI.GridViewTextBoxColumn("CopyFromLineNumber")
            CopyFromLineNumber.HeaderText = "Copy value from other field"
            CopyFromLineNumber.HeaderTextAlignment = ContentAlignment.BottomCenter
            CopyFromLineNumber.HeaderImage = My.Resources.icons8_Edit_16
            CopyFromLineNumber.TextAlignment = ContentAlignment.BottomLeft
            CopyFromLineNumber.AutoSizeMode = Telerik.WinControls.UI.BestFitColumnMode.AllCells
            .Columns.Add(CopyFromLineNumber)
        End With

    End Sub

    ''' <summary>
    ''' Made once from the first cell and header that turn bold, and shared by the cells after them.
    ''' </summary>
    Private BoldFont As Font
    Private BoldHeaderFont As Font

    ''' <summary>
    ''' Per-cell font rule: Text cells are always bold, while FVal and CopyFromLineNumber cells are
    ''' bold only on rows whose FixedValue is ticked. All of them share BoldFont, made lazily from
    ''' the font of the first cell that needs it.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.CellElement.ColumnInfo.Name = "Text" Then
            If BoldFont Is Nothing Then BoldFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
            e.CellElement.Font = BoldFont
        End If

        If e.CellElement.ColumnInfo.Name = "FVal" Then
            ' CBool of a missing value gives False, so a row without a FixedValue setting is
            ' treated as not fixed.
            If CBool(e.CellElement.RowInfo.Cells("FixedValue").Value) = True Then
                If BoldFont Is Nothing Then BoldFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldFont
            Else
                ' The reset matters because the grid reuses cell elements across rows; without it,
                ' a bold font set for a fixed-value row would stay on the element when it shows
                ' another row.
                e.CellElement.ResetValue(VisualElement.FontProperty)
            End If
        End If

        If e.CellElement.ColumnInfo.Name = "CopyFromLineNumber" Then
            If CBool(e.CellElement.RowInfo.Cells("FixedValue").Value) = True Then
                If BoldFont Is Nothing Then BoldFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldFont
            Else
                e.CellElement.ResetValue(VisualElement.FontProperty)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Header cells only: captions wrap, and the headers of the ten editable columns are drawn
    ''' bold. They use BoldHeaderFont, kept apart from BoldFont because it is sized from a header
    ''' cell's font.
    ''' </summary>
    Private Sub DataGridView1_ViewCellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles DataGridView1.ViewCellFormatting
        If TypeOf e.CellElement Is Telerik.WinControls.UI.GridHeaderCellElement Then
            Dim headerElement = DirectCast(e.CellElement, Telerik.WinControls.UI.GridHeaderCellElement)
            headerElement.TextWrap = True
            If e.CellElement.ColumnInfo.Name = "Text" Or e.CellElement.ColumnInfo.Name = "FVal" Or e.CellElement.ColumnInfo.Name = "CopyFromLineNumber" Then
                If BoldHeaderFont Is Nothing Then BoldHeaderFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldHeaderFont
            End If
            If e.CellElement.ColumnInfo.Name = "DynamicField" Or e.CellElement.ColumnInfo.Name = "Skip" Or e.CellElement.ColumnInfo.Name = "SkipIfEmpty" Or e.CellElement.ColumnInfo.Name = "HeaderKey" Or e.CellElement.ColumnInfo.Name = "LoopStart" Or e.CellElement.ColumnInfo.Name = "LoopEnd" Or e.CellElement.ColumnInfo.Name = "FixedValue" Then
                If BoldHeaderFont Is Nothing Then BoldHeaderFont = New Font(e.CellElement.Font.Name, e.CellElement.Font.Size, FontStyle.Bold)
                e.CellElement.Font = BoldHeaderFont
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attached by the Load handler for existing recordings only. On the first value change it
    ''' detaches itself, switches OK to Save, enables Cancel and sets Status to DataChanged; later
    ''' changes would only repeat those steps.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs)
        RemoveHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
        ButtonOK.Text = "Save"
        ButtonCancel.Enabled = True
        Status = StatusType.DataChanged
    End Sub

    Private Sub DataGridView1_CellValidated(sender As Object, e As Telerik.WinControls.UI.CellValidatedEventArgs) Handles DataGridView1.CellValidated

    End Sub

    ''' <summary>
    ''' Checks a value before the grid commits it, keyed on the current cell's column. Loop Start
    ''' and Loop End ticks go through ValidateStartLoop and ValidateEndLoop, and a
    ''' CopyFromLineNumber entry must name an existing LineNum. Setting e.Cancel to True refuses the
    ''' value; an accepted value clears the cell's error look.
    ''' </summary>
    Private Sub DataGridView1_CellValidating(sender As Object, e As CellValidatingEventArgs) Handles DataGridView1.CellValidating
        If DataGridView1.CurrentCell IsNot Nothing Then
            Dim validationResult As Boolean = False

            If DataGridView1.CurrentCell.ColumnInfo.Name = "LoopStart" Then
                ' The validators ignore e.Value, so clearing a tick goes through the same checks
                ' as setting one.
                validationResult = ValidateStartLoop()
                e.Cancel = Not validationResult
                If Not validationResult Then
                    Exit Sub
                Else
                    Me.ShowCellinError(DataGridView1.CurrentCell, False)
                End If
            End If

            If DataGridView1.CurrentCell.ColumnInfo.Name = "LoopEnd" Then
                validationResult = ValidateEndLoop()
                e.Cancel = Not validationResult
                If Not validationResult Then
                    Exit Sub
                Else
                    Me.ShowCellinError(DataGridView1.CurrentCell, False)
                End If
            End If

            ' A numeric entry passes only when its text equals some row's LineNum text exactly.
            ' With a LineNum of 12, "12" passes, while "12.0" and "012" parse as numbers yet are
            ' refused. Text that does not parse as a number skips this check.
            If DataGridView1.CurrentCell.ColumnInfo.Name = "CopyFromLineNumber" Then
                Dim newValueD As Decimal = 0
                If Decimal.TryParse(e.Value.ToString, newValueD) Then

                    ' Every row is searched, including rows that the current view hides.
                    For Each row As GridViewRowInfo In DataGridView1.Rows
                        For Each cellinfo As GridViewCellInfo In row.Cells
                            If cellinfo.ColumnInfo.Name = "LineNum" Then
                                If cellinfo.Value.ToString = e.Value.ToString Then
                                    e.Cancel = False
                                    Me.ShowCellinError(DataGridView1.CurrentCell, False)
                                    Exit Sub
                                End If
                            End If
                        Next
                    Next

                    ' Reached only when no row matched: the value is refused, and the message is
                    ' shown both as row error text, since ShowRowErrors is on, and on the cell.
                    e.Cancel = True

                    e.Row.ErrorText = "Validation Error: The values in this column must be equal to values in the ID Column!"
                    Me.ShowCellinError(DataGridView1.CurrentCell, True, "Validation Error: The values in this column must be equal to values in the ID Column!")
                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' A tick is refused while another row already holds a loop start. The first accepted tick records
    ''' the current row's Dynpro and sets _loopStartPressed.
    ''' </summary>
    Private Function ValidateStartLoop() As Boolean
        ' Does a Loop Start already exist on another row?
        For Each row As GridViewRowInfo In DataGridView1.Rows
            ' A ticked Loop Start on any other row refuses the tick outright; the current row is
            ' left out so its own tick does not count against it.
            For Each cellinfo As GridViewCellInfo In row.Cells
                If cellinfo.ColumnInfo.Name = "LoopStart" AndAlso row IsNot DataGridView1.CurrentRow Then
                    If DirectCast(cellinfo.Value, Boolean) = True Then
                        Me.ShowCellinError(DataGridView1.CurrentCell, False, "You have clicked a Loop Start on another row please check which entry is valid!")
                        Return False
                    End If
                End If
            Next
        Next

        ' No loop start was defined
        If _loopStartPressed = True Then
            ' Is a Loop End selected as well?
            If _loopEndPressed = True Then
                ' Is it the same DynPro as well?
                If _loopEnd_DynPro <> _loopStart_DynPro Then
                    ' On later ticks, with both markers recorded, the check compares the two
                    ' stored Dynpro values rather than the current row's, and refuses when they
                    ' differ.
                    Me.ShowCellinError(DataGridView1.CurrentCell, False, "The DynPro value for the Loop End is different to the value that you're trying to select for Loop Start!")
                    Return False
                End If
            End If

            ' Is a header selected as well?
            For Each row As GridViewRowInfo In DataGridView1.Rows
                ' A later tick also needs at least one row anywhere in the grid with HeaderKey
                ' ticked; the first tick skips this check.
                For Each cellinfo As GridViewCellInfo In row.Cells
                    If cellinfo.ColumnInfo.Name = "HeaderKey" Then
                        If CBool(cellinfo.Value) = True Then
                            Return True
                        End If
                    End If
                Next
            Next

            ' Refusals here pass False to ShowCellinError, so the message shows as the cell's
            ' tooltip without the error fill.
            Me.ShowCellinError(DataGridView1.CurrentCell, False, "At least one header text row must be selected as well!")
            Return False
        Else
            Me._loopStartPressed = True

            ' No header selected so far
            _loopStart_DynPro = DataGridView1.CurrentRow.Cells("Dynpro").Value.ToString
            Return True
        End If

    End Function

    ''' <summary>
    ''' Works like ValidateStartLoop but for the Loop End column. A ticked Loop End on another row
    ''' refuses the tick, and the first accepted tick sets _loopEndPressed and records the row's
    ''' Dynpro in _loopEnd_DynPro. Later ticks need matching stored Dynpro values when a start is
    ''' also recorded, and at least one HeaderKey row.
    ''' </summary>
    Private Function ValidateEndLoop() As Boolean
        ' Does a Loop End already exist on another row?
        For Each row As GridViewRowInfo In DataGridView1.Rows
            For Each cellinfo As GridViewCellInfo In row.Cells
                If cellinfo.ColumnInfo.Name = "LoopEnd" AndAlso row IsNot DataGridView1.CurrentRow Then
                    If CBool(cellinfo.Value) = True Then
                        Me.ShowCellinError(DataGridView1.CurrentCell, False, "You have clicked a Loop End on another row please check which entry is valid!")
                        Return False
                    End If
                End If
            Next
        Next


        ' No loop end was defined
        If _loopEndPressed = True Then
            ' Is a Loop Start selected as well?
            If _loopStartPressed = True Then
                ' Is it the same DynPro as well?
                If _loopEnd_DynPro <> _loopStart_DynPro Then
                    Me.ShowCellinError(DataGridView1.CurrentCell, False, "The DynPro value for the Loop Start is different to the value that you're trying to select for Loop Start!")
                    Return False
                End If
            End If

            ' Is a header selected as well?
            For Each row As GridViewRowInfo In DataGridView1.Rows
                For Each cellinfo As GridViewCellInfo In row.Cells
                    If cellinfo.ColumnInfo.Name = "HeaderKey" Then
                        If CBool(cellinfo.Value) = True Then
                            Return True
                        End If
                    End If
                Next
            Next

            Me.ShowCellinError(DataGridView1.CurrentCell, False, "At least one header text row must be selected as well!")
            Return False
        Else
            Me._loopEndPressed = True

            ' No header selected so far

            _loopEnd_DynPro = DataGridView1.CurrentRow.Cells("Dynpro").Value.ToString
            Return True
        End If
    End Function

    ''' <summary>
    ''' Gives a cell element an error look or removes it. With errorState True it sets a four-colour
    ''' linear gradient fill, a solid border and a raised ZIndex, so the element draws above its
    ''' neighbours. With False it resets each of those local values so the theme's values show
    ''' again. The tooltip is set to errorText either way, so a call with False and no text also
    ''' clears an earlier message.
    ''' </summary>
    Private Sub ShowCellinError(ByVal cellElement As GridCellElement, ByVal errorState As Boolean, Optional ByVal errorText As String = "")

        If errorState = True Then
            cellElement.DrawFill = True
            cellElement.GradientStyle = GradientStyles.Linear
            cellElement.GradientPercentage = 0.45F
            cellElement.GradientPercentage2 = 0.53F
            cellElement.NumberOfColors = 4
            cellElement.BackColor = Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(142, Byte), Integer))
            cellElement.BackColor2 = Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(86, Byte), Integer))
            cellElement.BackColor3 = Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
            cellElement.BackColor4 = Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
            cellElement.BorderGradientStyle = GradientStyles.Solid
            cellElement.BorderColor = Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
            cellElement.ZIndex = 100


            cellElement.ToolTipText = errorText

        Else
            cellElement.ResetValue(VisualElement.BackColorProperty)
            cellElement.ResetValue(LightVisualElement.DrawFillProperty)
            cellElement.ResetValue(LightVisualElement.GradientStyleProperty)
            cellElement.ResetValue(LightVisualElement.GradientPercentageProperty)
            cellElement.ResetValue(LightVisualElement.GradientPercentage2Property)
            cellElement.ResetValue(LightVisualElement.NumberOfColorsProperty)
            cellElement.ResetValue(LightVisualElement.BackColor2Property)
            cellElement.ResetValue(LightVisualElement.BackColor3Property)
            cellElement.ResetValue(LightVisualElement.BackColor4Property)
            cellElement.ResetValue(LightVisualElement.BorderGradientStyleProperty)
            cellElement.ResetValue(LightVisualElement.BorderColorProperty)
            cellElement.ResetValue(RadElement.ZIndexProperty)

            cellElement.ToolTipText = errorText

        End If


    End Sub


    ''' <summary>
    ''' Normal view: only rows with DynamicField ticked are shown, with LineNum, the never-hidden
    ''' Table, Field, Text and FVal columns, and the Skip, SkipIfEmpty, FixedValue and
    ''' CopyFromLineNumber settings.
    ''' </summary>
    Private Sub ShowNormalTable()
        ' Show the standard table
        ' set rows and headers that should be visible
        Dim color1 As Color = Color.Lavender

        ' Text colour for rows between a Loop Start and a Loop End, tracked down the rows: a Loop
        ' Start row switches it to DarkBlue and a Loop End row back to Black. Both checks run
        ' before the row's cells are painted, so the start row is drawn DarkBlue and the end row
        ' Black.
        Dim dynamiccolor As Color = Color.Black

        DataGridView1.Columns("LineNum").IsVisible = True
        DataGridView1.Columns("Program").IsVisible = False
        DataGridView1.Columns("Dynpro").IsVisible = False
        DataGridView1.Columns("DynBegin").IsVisible = False
        DataGridView1.Columns("FNam").IsVisible = False

        DataGridView1.Columns("DynamicField").IsVisible = False
        DataGridView1.Columns("Skip").IsVisible = True
        DataGridView1.Columns("SkipIfEmpty").IsVisible = True
        DataGridView1.Columns("FixedValue").IsVisible = True
        DataGridView1.Columns("CopyFromLineNumber").IsVisible = True
        DataGridView1.Columns("HeaderKey").IsVisible = False
        DataGridView1.Columns("LoopStart").IsVisible = False
        DataGridView1.Columns("LoopEnd").IsVisible = False

        If Not DataGridView1.CurrentCell Is Nothing Then DataGridView1.CurrentRow = Nothing

        For Each row As GridViewRowInfo In DataGridView1.Rows
            ' Band colours alternate at each row whose DynBegin is "X", so every block starting
            ' there shares one tint. With DynBegin X, blank, blank, X, the first three rows are
            ' MistyRose and the fourth Lavender, because the first toggle already leaves the
            ' starting Lavender. The toggle runs before the visibility test, so hidden rows still
            ' count.
            If row.Cells("DynBegin").Value.ToString = "X" Then
                ' switch colors
                If color1 = Color.Lavender Then
                    color1 = Color.MistyRose
                Else
                    color1 = Color.Lavender
                End If
            End If

            If CBool(row.Cells("LoopStart").Value) = True Then
                dynamiccolor = Color.DarkBlue
            End If

            If CBool(row.Cells("LoopEnd").Value) = True Then
                dynamiccolor = Color.Black
            End If

            ' Rows without DynamicField ticked are hidden and get no colouring; the Try ignores
            ' any exception raised while hiding a row.
            If CBool(row.Cells("DynamicField").Value) = False Then
                ' Dynamic Fields will be all in one row only

                Try
                    row.IsVisible = False
                Catch ex As Exception

                End Try


                Continue For
            Else
                For Each cell As GridViewCellInfo In row.Cells
                    cell.Style.BackColor = color1
                    ' Skipped rows are greyed whatever the loop colour.
                    If CBool(row.Cells("Skip").Value) = True Then
                        cell.Style.ForeColor = Color.Gray
                    Else
                        cell.Style.ForeColor = dynamiccolor
                    End If

                Next
                ' Highlight fixed value row
                If CBool(row.Cells("FixedValue").Value) = True Then
                    ' A ticked FixedValue turns FVal white against the row tint, as
                    ' DataGridView1_ValueChanged does when that box is ticked.
                    row.Cells("FVal").Style.BackColor = Color.White
                End If

                ' Skip or FixedValue rows lose any CopyFromLineNumber value, matching what
                ' DataGridView1_ValueChanged does when either box is ticked; other rows get a
                ' white CopyFromLineNumber cell.
                If CBool(row.Cells("Skip").Value) = True Or CBool(row.Cells("FixedValue").Value) = True Then
                    row.Cells("CopyFromLineNumber").Value = String.Empty
                Else
                    row.Cells("CopyFromLineNumber").Style.BackColor = Color.White
                End If

            End If
        Next

        ' Delete starts disabled in this view; DataGridView1_SelectionChanged turns it back on
        ' when the selection changes to include a row.
        ButtonDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Full view: every row and every column except HeaderKey, LoopStart and LoopEnd is shown. Rows
    ''' keep the DynBegin band tint and all text is black, so Skip greying and loop colouring are
    ''' not applied. The form is widened to 1500 pixels for the extra columns, and Delete is
    ''' enabled.
    ''' </summary>
    Public Sub ShowFullTable()
        ' Show the FULL table
        Dim color1 As Color = Color.Lavender

        DataGridView1.Columns("LineNum").IsVisible = True
        DataGridView1.Columns("Program").IsVisible = True
        DataGridView1.Columns("Dynpro").IsVisible = True
        DataGridView1.Columns("DynBegin").IsVisible = True
        DataGridView1.Columns("FNam").IsVisible = True
        DataGridView1.Columns("DynamicField").IsVisible = True
        DataGridView1.Columns("Skip").IsVisible = True
        DataGridView1.Columns("SkipIfEmpty").IsVisible = True
        DataGridView1.Columns("FixedValue").IsVisible = True
        DataGridView1.Columns("CopyFromLineNumber").IsVisible = True
        DataGridView1.Columns("HeaderKey").IsVisible = False
        DataGridView1.Columns("LoopStart").IsVisible = False
        DataGridView1.Columns("LoopEnd").IsVisible = False

        For Each row As GridViewRowInfo In DataGridView1.Rows

            ' Rows hidden by the other views become visible again here.
            row.IsVisible = True

            If row.Cells("DynBegin").Value.ToString = "X" Then
                ' switch colors
                If color1 = Color.Lavender Then
                    color1 = Color.MistyRose
                Else
                    color1 = Color.Lavender
                End If
            End If

            For Each cell As GridViewCellInfo In row.Cells
                cell.Style.BackColor = color1
                cell.Style.ForeColor = Color.Black
            Next
        Next
        Me.Width = 1500

        Me.ButtonDelete.Enabled = True

    End Sub

    ''' <summary>
    ''' Loop view: shows the identifying columns and the HeaderKey, LoopStart and LoopEnd checkboxes
    ''' that ValidateStartLoop and ValidateEndLoop work on, and hides the Skip, fixed-value and copy
    ''' settings.
    ''' </summary>
    Private Sub ShowLoopTable()
        ' Show the necessary table to validate loops
        Dim color1 As Color = Color.Lavender


        DataGridView1.Columns("LineNum").IsVisible = True
        DataGridView1.Columns("Program").IsVisible = True
        DataGridView1.Columns("Dynpro").IsVisible = True
        DataGridView1.Columns("DynBegin").IsVisible = True
        DataGridView1.Columns("FNam").IsVisible = True
        DataGridView1.Columns("DynamicField").IsVisible = False
        DataGridView1.Columns("Skip").IsVisible = False
        DataGridView1.Columns("SkipIfEmpty").IsVisible = False
        DataGridView1.Columns("FixedValue").IsVisible = False
        DataGridView1.Columns("CopyFromLineNumber").IsVisible = False
        DataGridView1.Columns("HeaderKey").IsVisible = True
        DataGridView1.Columns("LoopStart").IsVisible = True
        DataGridView1.Columns("LoopEnd").IsVisible = True

        If Not DataGridView1.CurrentCell Is Nothing Then DataGridView1.CurrentRow = Nothing

        For Each row As GridViewRowInfo In DataGridView1.Rows
            ' Rows whose DynBegin is Nothing are left as they are: they neither toggle the band
            ' tint nor change visibility or colour.
            If row.Cells("DynBegin").Value IsNot Nothing Then

                If row.Cells("DynBegin").Value.ToString = "X" Then
                    ' switch colors
                    If color1 = Color.Lavender Then
                        color1 = Color.MistyRose
                    Else
                        color1 = Color.Lavender
                    End If
                End If


                ' A row is shown when it is not skipped and is either an input row, a row with
                ' DynBegin "X", or a row whose FNam is BDC_OKCODE. For example, a skipped DynBegin
                ' "X" row stays hidden.
                If (CBool(row.Cells("DynamicField").Value) = True Or row.Cells("DynBegin").Value.ToString = "X" Or row.Cells("FNam").Value.ToString = "BDC_OKCODE") And CBool(row.Cells("Skip").Value) = False Then
                    row.IsVisible = True
                    For Each cell As GridViewCellInfo In row.Cells
                        cell.Style.BackColor = color1
                        cell.Style.ForeColor = Color.Black
                    Next

                Else
                    Try
                        row.IsVisible = False
                    Catch ex As Exception

                    End Try

                End If
            End If
        Next

        Me.Width = 1500

        ' As in the normal view, Delete stays off until DataGridView1_SelectionChanged sees a
        ' selection change.
        Me.ButtonDelete.Enabled = False

    End Sub
#End Region


    ''' <summary>
    ''' Each view button disables itself and enables the other two, so the disabled button marks the
    ''' current view; only the full view makes InsertRow visible.
    ''' </summary>
    Private Sub ButtonStandardTable_Click(sender As Object, e As EventArgs) Handles ButtonStandardTable.Click
        ButtonStandardTable.Enabled = False
        ButtonFullTable.Enabled = True
        ButtonLoopTable.Enabled = True
        ShowNormalTable()
        Me.InsertRow.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
    End Sub

    Private Sub ButtonLoopTable_Click(sender As Object, e As EventArgs) Handles ButtonLoopTable.Click
        ButtonStandardTable.Enabled = True
        ButtonFullTable.Enabled = True
        ButtonLoopTable.Enabled = False
        ShowLoopTable()
        Me.InsertRow.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
    End Sub

    Private Sub ButtonFullTable_Click(sender As Object, e As EventArgs) Handles ButtonFullTable.Click
        ButtonStandardTable.Enabled = True
        ButtonFullTable.Enabled = False
        ButtonLoopTable.Enabled = True
        ShowFullTable()
        Me.InsertRow.Visibility = Telerik.WinControls.ElementVisibility.Visible


    End Sub

    ''' <summary>
    ''' Delete is available exactly while at least one row is selected; switching views overrides
    ''' this until the selection changes again.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        If DataGridView1.SelectedRows.Count > 0 Then
            Me.ButtonDelete.Enabled = True
        Else
            Me.ButtonDelete.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Removes the BDCLine of every selected row from BDCTable, then rebinds the grid.
    ''' </summary>
    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim selectedIndexes As New List(Of Integer)
        ' Each row's line is looked up in BDCTable, as after an insert the grid lists it ordered by
        ' LineNum.
        For Each row As GridViewRowInfo In DataGridView1.SelectedRows
            selectedIndexes.Add(BDCTable.IndexOf(DirectCast(row.DataBoundItem, BDCLine)))
        Next

        ' Removing from the highest index down keeps the remaining indexes valid. For indexes 2
        ' and 5, removing 5 first leaves 2 in place, whereas removing 2 first would shift the old
        ' index 5 to 4.
        selectedIndexes.Sort()
        selectedIndexes.Reverse()

        For Each number As Integer In selectedIndexes
            BDCTable.RemoveAt(number)
        Next

        ' Clearing DataSource before assigning the same list makes the grid rebuild its rows from
        ' the shortened list.
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.DataSource = Me.BDCTable

    End Sub

    ''' <summary>
    ''' Cancel records CancelClicked whatever the earlier state, then closes.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Status = StatusType.CancelClicked
        Me.Close()

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' OK closes in every state but records SaveChangesClicked only when something changed;
        ' otherwise Status keeps its earlier value.
        If Status = StatusType.DataChanged Then Status = StatusType.SaveChangesClicked
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a blank BDCLine numbered by GetNewLineNum, appends it to BDCTable and rebinds to the
    ''' lines ordered by LineNum, so the new line shows among its neighbours rather than at the
    ''' list's end. Does nothing without a current row.
    ''' </summary>
    Private Sub InsertRow_Click(sender As Object, e As EventArgs) Handles InsertRow.Click
        If DataGridView1.CurrentRow IsNot Nothing Then
            Dim SavedRow As Integer = DataGridView1.CurrentRow.Index
            Dim NewLine As New BDCLine()
            NewLine.LineNum = GetNewLineNum()
            BDCTable.Add(NewLine)
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = From x In BDCTable Order By x.LineNum

            ' When a free number exists, the new line sorts just above the row that was current,
            ' so the saved index lands on the new line. With LineNums 10 and 20 and the 20 row
            ' current at index 1, the new line gets 19, the order becomes 10, 19, 20, and index 1
            ' is the 19 line.
            DataGridView1.CurrentRow = DataGridView1.Rows(SavedRow)
        End If
    End Sub

    ''' <summary>
    ''' Commits each checkbox click at once with EndEdit, so the row's other cells can be adjusted
    ''' from the new value, then applies the row rules. Skip, SkipIfEmpty and FixedValue exclude
    ''' each other, so ticking one clears the other two, and Skip or FixedValue also clear
    ''' CopyFromLineNumber. Removing the last Loop Start or Loop End tick in the grid clears the
    ''' matching pressed flag.
    ''' </summary>
    Private Sub DataGridView1_ValueChanged(sender As Object, e As EventArgs) Handles DataGridView1.ValueChanged

        ' Only a current cell whose value is a Boolean is handled; other cell values pass through
        ' untouched.
        If DataGridView1.CurrentCell IsNot Nothing AndAlso TypeOf DataGridView1.CurrentCell.Value Is Boolean Then
            ' Preventing recursion due to DataGridView_CellEndEdit
            CurrentCellDirtyTriggered = True

            ' OK, now for that one checkbox click:
            DataGridView1.EndEdit()
            If DataGridView1.CurrentCell.ColumnInfo.Name = "Skip" Then
                If CBool(DataGridView1.CurrentCell.Value) = True Then
                    DataGridView1.CurrentCell.RowInfo.Cells("SkipIfEmpty").Value = False
                    DataGridView1.CurrentCell.RowInfo.Cells("FixedValue").Value = False

                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Value = String.Empty
                    ' The copy and fixed-value cells take the current cell's back colour, so
                    ' neither stands out white as an input.
                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Style.BackColor = DataGridView1.CurrentCell.BackColor
                    DataGridView1.CurrentCell.RowInfo.Cells("FVal").Style.BackColor = DataGridView1.CurrentCell.BackColor

                    For Each cell As GridViewCellInfo In DataGridView1.CurrentCell.RowInfo.Cells
                        cell.Style.ForeColor = Color.Gray
                    Next
                Else
                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Style.BackColor = Color.White

                    ' Unticking Skip recomputes the row's text colour the way ShowNormalTable
                    ' does: scanning from the top, a Loop Start sets DarkBlue, a Loop End sets
                    ' Black, and the value reached at this row is applied. With a start on row 3
                    ' and an end on row 8, row 5 turns DarkBlue and row 9 Black.
                    Dim CurrentDynamicColor As Color = Color.Black

                    ' Check if loop start or stop is active
                    For Each row As GridViewRowInfo In DataGridView1.Rows
                        If CBool(row.Cells("LoopStart").Value) = True Then
                            CurrentDynamicColor = Color.DarkBlue
                        End If
                        If CBool(row.Cells("LoopEnd").Value) = True Then
                            CurrentDynamicColor = Color.Black
                        End If

                        If row.Index = DataGridView1.CurrentCell.RowInfo.Index Then
                            ' set the colour back in that row
                            For Each cell As GridViewCellInfo In row.Cells
                                cell.Style.ForeColor = CurrentDynamicColor
                            Next
                        End If
                    Next
                End If
            End If

            ' SkipIfEmpty clears Skip and FixedValue but keeps CopyFromLineNumber and leaves its
            ' cell white.
            If DataGridView1.CurrentCell.ColumnInfo.Name = "SkipIfEmpty" Then
                If CBool(DataGridView1.CurrentCell.Value) = True Then
                    DataGridView1.CurrentCell.RowInfo.Cells("Skip").Value = False

                    DataGridView1.CurrentCell.RowInfo.Cells("FixedValue").Value = False
                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Style.BackColor = Color.White
                    DataGridView1.CurrentCell.RowInfo.Cells("FVal").Style.BackColor = DataGridView1.CurrentCell.BackColor

                End If
            End If

            If DataGridView1.CurrentCell.ColumnInfo.Name = "FixedValue" Then
                ' FixedValue swaps which input stands out: when ticked, FVal turns white and
                ' CopyFromLineNumber is cleared and toned down; when unticked, the reverse.
                If CBool(DataGridView1.CurrentCell.Value) = True Then
                    DataGridView1.CurrentCell.RowInfo.Cells("Skip").Value = False
                    DataGridView1.CurrentCell.RowInfo.Cells("SkipIfEmpty").Value = False

                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Value = String.Empty
                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Style.BackColor = DataGridView1.CurrentCell.BackColor

                    DataGridView1.CurrentCell.RowInfo.Cells("FVal").Style.BackColor = Color.White
                Else
                    DataGridView1.CurrentCell.RowInfo.Cells("CopyFromLineNumber").Style.BackColor = Color.White
                    DataGridView1.CurrentCell.RowInfo.Cells("FVal").Style.BackColor = DataGridView1.CurrentCell.BackColor
                End If
            End If

            ' Loop End, reset _loopEndPressed if this is also the last element of loops are removed!
            Dim loopMarkerCount As Integer = 0

            ' Counts the Loop End ticks left after the change. Zero means the marker was taken off
            ' its only row, and clearing _loopEndPressed makes the next Loop End tick a first tick
            ' again, which records a fresh Dynpro.
            If DataGridView1.CurrentCell.ColumnInfo.Name = "LoopEnd" Then
                ' Removing a loopend or loopstart
                For Each row As GridViewRowInfo In DataGridView1.Rows
                    For Each cell As GridViewCellInfo In row.Cells
                        If cell.ColumnInfo.Name = "LoopEnd" AndAlso CBool(cell.Value) = True Then
                            loopMarkerCount += 1
                        End If
                    Next
                Next

                If loopMarkerCount = 0 Then
                    Me._loopEndPressed = False
                End If
            End If

            loopMarkerCount = 0
            ' Same recount for Loop Start. A zero count clears _loopStartPressed, so the next Loop
            ' Start tick is validated as a first tick.
            If DataGridView1.CurrentCell.ColumnInfo.Name = "LoopStart" Then
                ' Removing a loopend or loopstart
                For Each row As GridViewRowInfo In DataGridView1.Rows
                    For Each cell As GridViewCellInfo In row.Cells
                        If cell.ColumnInfo.Name = "LoopStart" AndAlso CBool(cell.Value) = True Then
                            loopMarkerCount += 1
                        End If
                    Next
                Next

                If loopMarkerCount = 0 Then
                    Me._loopStartPressed = False
                End If
            End If

            CurrentCellDirtyTriggered = False
        End If
    End Sub

    ''' <summary>
    ''' Picks a LineNum for a line inserted above the current row. The search runs from the current
    ''' LineNum minus 1 down to the LineNum of the row above, or down to 1 on the top row, and takes
    ''' the first number no row uses. It treats the row above as holding the next lower number, as
    ''' the LineNum-ordered binding after an insert gives. Returns -1 without a current row.
    ''' </summary>
    Private Function GetNewLineNum() As Integer
        ' Find a number two numbers are below/above
        Dim EndIndex As Integer = 0
        Dim StartIndex As Integer = 0


        If DataGridView1.CurrentRow IsNot Nothing Then
            ' With the row above at 10 and the current row at 13, 12 is tried first, then 11 if 12
            ' is taken; 10 belongs to the row above, so only 11 and 12 can be returned.
            EndIndex = CInt(DataGridView1.CurrentRow.Cells("LineNum").Value) - 1            ' Set to current linenumber minus 1 as start value
            ' which number is > 1 Select that


            If DataGridView1.CurrentRow.Index = 0 Then
                ' Top row
                StartIndex = 1
            Else
                If DataGridView1.CurrentRow.Index = DataGridView1.Rows.Count - 1 Then
                    StartIndex = CInt(DataGridView1.Rows(DataGridView1.CurrentRow.Index - 1).Cells("LineNum").Value)
                Else
                    StartIndex = CInt(DataGridView1.Rows(DataGridView1.CurrentRow.Index - 1).Cells("LineNum").Value)
                End If
            End If

            ' On a top row with LineNum 1, the range runs from 0 down to 1, which is empty, so
            ' GetNextNumberInRange returns 0.
            Return GetNextNumberInRange(StartIndex, EndIndex)
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Scans from EndIndex down to startIndex inclusive and returns the highest number not in use.
    ''' An empty range, or one whose numbers are all taken, returns 0. With adjacent LineNums 10 and
    ''' 11 and the 11 row current, the range holds only 10, which exists, so the new line is
    ''' numbered 0 and sorts above every positive LineNum.
    ''' </summary>
    Private Function GetNextNumberInRange(ByVal startIndex As Integer, ByVal EndIndex As Integer) As Integer
        Dim targetValue As Integer
        For targetValue = EndIndex To startIndex Step -1
            If DoesLineNumberExist(targetValue) = False Then
                Return targetValue
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Linear scan over every grid row, hidden ones included, comparing each LineNum cell as an
    ''' Integer; each candidate tried by GetNextNumberInRange costs one full scan.
    ''' </summary>
    Private Function DoesLineNumberExist(ByVal targetValue As Integer) As Boolean
        For Each row As GridViewRowInfo In DataGridView1.Rows
            For Each item As GridViewCellInfo In row.Cells
                If item.ColumnInfo.Name = "LineNum" Then
                    If CInt(item.Value) = targetValue Then
                        Return True
                    End If
                End If
            Next
        Next
        Return False
    End Function
End Class
