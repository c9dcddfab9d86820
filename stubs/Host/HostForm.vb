' The host example: stands in for Excel's window. Shows the add-in's ribbon (clicks raised on the ribbon controls),
' the open workbooks, the sheet tabs of the active workbook and a grid of the active sheet that the user can type in
' and select cells of (the selection becomes Application.Selection), plus File Open / Save / Save As / Close.
Imports System.Globalization
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Public Class HostForm
    Inherits Form

    Private ReadOnly _app As Excel.Application
    Private ReadOnly _shown As New Dictionary(Of RibbonComponent, Control)
    Private ReadOnly _books As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 250}
    Private ReadOnly _sheets As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 30}
    Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .RowHeadersWidth = 60}
    Private _refreshing As Boolean
    Private _refreshPosted As Boolean

    Public Sub New(app As Excel.Application, ribbon As RibbonBase)
        _app = app
        Text = "Excel (host example)"
        Size = New Size(1300, 850)

        Dim tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 140}
        For Each ribbonTab In ribbon.Tabs
            Dim groups = ribbonTab.Groups.Where(Function(g) g.Items.Count > 0).ToList()
            If groups.Count = 0 Then Continue For
            Dim page As New TabPage(ribbonTab.Label)
            Dim row As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False}
            For Each group In groups
                row.Controls.Add(GroupView(group))
            Next
            page.Controls.Add(row)
            tabs.TabPages.Add(page)
        Next

        Dim menu As New MenuStrip()
        Dim file As New ToolStripMenuItem("File")
        file.DropDownItems.Add("Open...", Nothing, Sub() Act(AddressOf OpenBook))
        file.DropDownItems.Add("Save", Nothing, Sub() Act(Sub() _app.ActiveWorkbook.Save()))
        file.DropDownItems.Add("Save As...", Nothing, Sub() Act(AddressOf SaveBookAs))
        file.DropDownItems.Add("Close", Nothing, Sub() Act(Sub() _app.ActiveWorkbook.Close()))
        menu.Items.Add(file)
        menu.Items.Add(_books)
        AddHandler _books.SelectedIndexChanged, Sub() If Not _refreshing AndAlso _books.SelectedIndex >= 0 Then Act(Sub() _app.Workbooks.Item(_books.SelectedIndex + 1).Activate())

        AddHandler _grid.SelectionChanged, Sub() If Not _refreshing Then SetSelection()
        AddHandler _grid.CellEndEdit, AddressOf CellEdited

        Controls.Add(_grid)
        Controls.Add(_sheets)
        Controls.Add(tabs)
        Controls.Add(menu)
        MainMenuStrip = menu

        AddHandler _app.WorkbookOpen, Sub(wb) PostRefresh()
        AddHandler _app.NewWorkbook, Sub(wb) PostRefresh()
        AddHandler _app.WorkbookActivate, Sub(wb) PostRefresh()
        AddHandler _app.WorkbookDeactivate, Sub(wb) PostRefresh()
        AddHandler _app.WorkbookBeforeClose, Sub(wb As Excel.Workbook, ByRef cancel As Boolean) PostRefresh()
        RefreshView()
    End Sub

    ' ---- ribbon ----

    ''' <summary>A group: large buttons side by side, small controls stacked three to a column, as Office lays them out.</summary>
    Private Function GroupView(group As RibbonGroup) As Control
        Dim box As New GroupBox With {.Text = group.Label, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
        Dim items As New FlowLayoutPanel With {.AutoSize = True, .Location = New Point(3, 16), .WrapContents = False}
        Dim column As FlowLayoutPanel = Nothing
        For Each item In group.Items
            Dim shown As Control
            If TypeOf item Is RibbonCheckBox Then
                shown = New CheckBox With {.AutoCheck = False, .AutoSize = True}
            ElseIf TypeOf item Is RibbonSeparator Then
                shown = New Label With {.BorderStyle = BorderStyle.Fixed3D, .Width = 2, .Height = 70}
            Else
                Dim large = CType(item, RibbonButton).ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
                shown = New Button With {.Size = If(large, New Size(95, 70), New Size(150, 24)), .FlatStyle = FlatStyle.Flat,
                    .TextImageRelation = If(large, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)}
                CType(shown, Button).FlatAppearance.BorderSize = 0
            End If
            shown.Name = item.Name
            Dim control = item
            AddHandler shown.Click, Sub() ClickRibbon(control)
            Watch(item, shown)
            If shown.Height > 30 Then
                items.Controls.Add(shown)
                column = Nothing
            Else
                If column Is Nothing OrElse column.Controls.Count = 3 Then
                    column = New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
                    items.Controls.Add(column)
                End If
                column.Controls.Add(shown)
            End If
        Next
        box.Controls.Add(items)
        Watch(group, box)
        Return box
    End Function

    Private Sub Watch(component As RibbonComponent, shown As Control)
        _shown(component) = shown
        AddHandler component.Changed, Sub() If InvokeRequired Then BeginInvoke(New Action(Sub() Render(component))) Else Render(component)
        Render(component)
    End Sub

    Private Sub Render(component As RibbonComponent)
        Dim shown = _shown(component)
        shown.Visible = component.Visible
        If TypeOf component Is RibbonGroup Then Return
        Dim control = CType(component, RibbonControl)
        shown.Enabled = control.Enabled
        If TypeOf control Is RibbonCheckBox Then
            shown.Text = control.Label
            CType(shown, CheckBox).Checked = CType(control, RibbonCheckBox).Checked
        ElseIf TypeOf control Is RibbonButton Then
            Dim button = CType(control, RibbonButton)
            shown.Text = button.Label
            Dim side = If(button.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge, 32, 16)
            CType(shown, Button).Image = If(button.ShowImage AndAlso button.Image IsNot Nothing, New Bitmap(button.Image, side, side), Nothing)
        End If
    End Sub

    Private Sub ClickRibbon(control As RibbonControl)
        Act(AddressOf control.PerformClick)
    End Sub

    ' ---- workbooks, sheets, grid ----

    ''' <summary>Runs a user's action, shows its error as Excel would, and redraws once it has returned.</summary>
    Private Sub Act(action As Action)
        Try
            action()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text)
        End Try
        PostRefresh()
    End Sub

    Private Sub OpenBook()
        ' Only .xlsx workbooks are offered, whereas Excel's Open dialog also lists other formats
        ' such as .xls and .csv.
        Using dialog As New OpenFileDialog With {.Filter = "Excel workbooks (*.xlsx)|*.xlsx"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then _app.Workbooks.Open(dialog.FileName)
        End Using
    End Sub

    Private Sub SaveBookAs()
        Using dialog As New SaveFileDialog With {.Filter = "Excel workbooks (*.xlsx)|*.xlsx", .FileName = _app.ActiveWorkbook.Name,
                                           .InitialDirectory = _app.ActiveWorkbook.Path}
            If dialog.ShowDialog(Me) = DialogResult.OK Then _app.ActiveWorkbook.SaveAs(dialog.FileName, Excel.XlFileFormat.xlOpenXMLWorkbook)
        End Using
    End Sub

    ''' <summary>Redraws after the event's work is done (events come from inside the add-in's and the stand-in's calls).</summary>
    Private Sub PostRefresh()
        If _refreshPosted OrElse Not IsHandleCreated Then Return
        _refreshPosted = True
        BeginInvoke(New Action(Sub()
                                   _refreshPosted = False
                                   RefreshView()
                               End Sub))
    End Sub

    Public Sub RefreshView()
        _refreshing = True
        Try
            Dim book = _app.ActiveWorkbook
            _books.Items.Clear()
            For Each wb As Excel.Workbook In _app.Workbooks
                _books.Items.Add(wb.Name)
                If wb Is book Then _books.SelectedIndex = _books.Items.Count - 1
            Next

            _sheets.Controls.Clear()
            Dim sheet As Excel.Worksheet = If(book Is Nothing, Nothing, book.ActiveSheet)
            If book IsNot Nothing Then
                For Each ws As Excel.Worksheet In book.Worksheets
                    If ws.Visible <> Excel.XlSheetVisibility.xlSheetVisible Then Continue For
                    Dim sheetTab As New RadioButton With {.Appearance = Appearance.Button, .AutoSize = True, .Text = ws.Name, .Checked = ws Is sheet,
                        .BackColor = If(ws Is sheet, Color.White, SystemColors.Control)}
                    Dim target = ws
                    AddHandler sheetTab.Click, Sub() Act(AddressOf target.Activate)
                    _sheets.Controls.Add(sheetTab)
                Next
            End If
            FillGrid(sheet)
        Finally
            _refreshing = False
        End Try
        SetSelection()
    End Sub

    Private Sub FillGrid(sheet As Excel.Worksheet)
        If sheet Is Nothing Then
            _grid.Rows.Clear()
            _grid.ColumnCount = 0
            Return
        End If
        Dim used = sheet.UsedRange
        ' The grid shows at least 50 rows and 26 columns and grows only to cover the used range,
        ' while an Excel sheet always has 1,048,576 rows and 16,384 columns.
        Dim lastRow = Math.Max(50, used.Row + used.Rows.Count - 1)
        Dim lastCol = Math.Max(26, used.Column + used.Columns.Count - 1)
        If _grid.ColumnCount <> lastCol Then
            _grid.ColumnCount = lastCol
            For c = 1 To lastCol
                _grid.Columns(c - 1).HeaderText = ColumnName(c)
                _grid.Columns(c - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End If
        If _grid.RowCount <> lastRow Then
            _grid.RowCount = lastRow
            For r = 1 To lastRow
                _grid.Rows(r - 1).HeaderCell.Value = r.ToString()
            Next
        End If
        For Each cell As Excel.Range In sheet.Range("A1:" & ColumnName(lastCol) & lastRow)
            Dim shown = _grid(cell.Column - 1, cell.Row - 1)
            shown.Value = Convert.ToString(cell.Value, CultureInfo.CurrentCulture)
            shown.Style.BackColor = Fill(cell.Interior.ColorIndex)
        Next
    End Sub

    Private Sub CellEdited(sender As Object, e As DataGridViewCellEventArgs)
        Dim text = Convert.ToString(_grid(e.ColumnIndex, e.RowIndex).Value)
        Dim number As Double, day As Date
        Dim value As Object = text
        ' Typed text becomes empty, a Double or a Date by the current culture, or else stays a
        ' string; Excel also turns input starting with = into a formula and reads percentages as
        ' numbers.
        If text = "" Then
            value = Nothing
        ElseIf Double.TryParse(text, number) Then
            value = number
        ElseIf Date.TryParse(text, day) Then
            value = day
        End If
        Act(Sub() _app.ActiveSheet.Range(ColumnName(e.ColumnIndex + 1) & (e.RowIndex + 1)).Value = value)
    End Sub

    ''' <summary>Application.Selection = the block of the active sheet that the grid's selected cells span.</summary>
    Private Sub SetSelection()
        ' The selected cells collapse to one rectangle from the lowest to the highest row and
        ' column, so selecting only B2 and D5 gives B2:D5, whereas Excel keeps a non-contiguous
        ' selection as separate areas.
        Dim cells = _grid.SelectedCells.Cast(Of DataGridViewCell)().ToList()
        If cells.Count = 0 OrElse _app.ActiveSheet Is Nothing Then Return
        Dim address = ColumnName(cells.Min(Function(c) c.ColumnIndex) + 1) & (cells.Min(Function(c) c.RowIndex) + 1) & ":" &
                      ColumnName(cells.Max(Function(c) c.ColumnIndex) + 1) & (cells.Max(Function(c) c.RowIndex) + 1)
        _app.Selection = _app.ActiveSheet.Range(address)
    End Sub

    Private Shared Function ColumnName(column As Integer) As String
        Dim name = ""
        While column > 0
            name = ChrW(AscW("A"c) + (column - 1) Mod 26) & name
            column = (column - 1) \ 26
        End While
        Return name
    End Function

    ''' <summary>The colours of Excel's default palette for the first ColorIndex values; no fill is white.</summary>
    Private Shared Function Fill(colorIndex As Object) As Color
        ' Only ColorIndex 1 and 3 to 8 get their palette colour; every other index shows white,
        ' unlike Excel's 56-colour palette.
        If Not IsNumeric(colorIndex) Then Return Color.White
        Select Case CInt(colorIndex)
            Case 1 : Return Color.Black
            Case 3 : Return Color.Red
            Case 4 : Return Color.Lime
            Case 5 : Return Color.Blue
            Case 6 : Return Color.Yellow
            Case 7 : Return Color.Magenta
            Case 8 : Return Color.Cyan
            Case Else : Return Color.White
        End Select
    End Function

End Class
