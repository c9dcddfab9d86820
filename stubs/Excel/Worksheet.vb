' Stands in for Microsoft.Office.Interop.Excel: Worksheet, with the in-memory cells of one sheet.
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxColumns As Integer = 16384

        Friend ReadOnly Book As Workbook
        Private SheetName As String
        Private Visibility As XlSheetVisibility = XlSheetVisibility.xlSheetVisible
        ' Cells that hold a value or a format, keyed by CellKey(row, column).
        Friend CellMap As New Dictionary(Of Long, CellData)
        ' Number formats given to whole columns.
        Friend ColumnFormats As New Dictionary(Of Integer, String)
        ' Every Range made on this sheet, so that inserted and deleted columns move them.
        Private ReadOnly LiveRanges As New List(Of WeakReference)
        Private PruneAt As Integer = 1000
        Private SelectedRange As Range

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            SheetName = name
            Names = New Names(book, Me)
        End Sub

        ''' <summary>The names scoped to this sheet.</summary>
        Public ReadOnly Property Names As Names

        Public Property Name As String
            Get
                Return SheetName
            End Get
            Set(value As String)
                SheetName = value
            End Set
        End Property

        ''' <summary>1-based position in the workbook.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return Book.SheetList.IndexOf(Me) + 1
            End Get
        End Property

        ''' <summary>Hiding the active sheet makes the first visible sheet active.</summary>
        Public Property Visible As XlSheetVisibility
            Get
                Return Visibility
            End Get
            Set(value As XlSheetVisibility)
                Visibility = value
                If value <> XlSheetVisibility.xlSheetVisible AndAlso Book.Active Is Me Then
                    Dim other = Book.SheetList.Find(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible)
                    If other IsNot Nothing Then Book.Active = other
                End If
            End Set
        End Property

        ''' <summary>Range("B5"), Range("B5:C7"), Range(name) for a name of this sheet (or a workbook name on this sheet),
        ''' or Range(cell1, cell2) for the block spanning both.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim first = ToRange(Cell1)
                If Cell2 Is Nothing Then Return first
                Dim second = ToRange(Cell2)
                Return New Range(Me, Math.Min(first.Row, second.Row), Math.Min(first.Column, second.Column),
                                 Math.Max(first.LastRow, second.LastRow), Math.Max(first.LastColumn, second.LastColumn))
            End Get
        End Property

        ''' <summary>All cells of the sheet.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            End Get
        End Property

        ''' <summary>The block from the first to the last cell holding a value or a format (A1 on an empty sheet).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                If CellMap.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Dim rows = CellMap.Keys.Select(Function(k) KeyRow(k)).ToList()
                Dim columns = CellMap.Keys.Select(Function(k) KeyColumn(k)).ToList()
                Return New Range(Me, rows.Min(), columns.Min(), rows.Max(), columns.Max())
            End Get
        End Property

        ''' <summary>Makes this sheet (and its workbook) active.</summary>
        Public Sub Activate()
            Book.Active = Me
            Book.Activate()
        End Sub

        ''' <summary>Copies the sheet (cells, formats, fills, visibility, its names) into Before's workbook, in front of Before.
        ''' The copy gets this sheet's name, or "Name (2)" when the name is taken, and becomes active.</summary>
        Public Sub Copy(Before As Object)
            Dim place = CType(Before, Worksheet)
            Dim target = place.Book
            Dim sheet As New Worksheet(target, target.FreeSheetName(SheetName))
            For Each pair In CellMap
                sheet.CellMap.Add(pair.Key, pair.Value.Clone())
            Next
            sheet.ColumnFormats = New Dictionary(Of Integer, String)(ColumnFormats)
            sheet.Visibility = Visibility
            target.SheetList.Insert(place.Index - 1, sheet)
            For Each found In Book.NameList.ToList()
                If found.Target Is Nothing OrElse found.Target.Deleted OrElse found.Target.Sheet IsNot Me Then Continue For
                If found.Scope IsNot Me AndAlso found.Scope IsNot Nothing Then Continue For
                ' A workbook name goes along as a workbook name when the other workbook does not have it.
                Dim scope = If(found.Scope Is Nothing AndAlso target IsNot Book AndAlso target.FindName(Nothing, found.LocalName) Is Nothing, Nothing, sheet)
                Dim copied As New Name(target, scope, found.LocalName)
                copied.Target = New Range(sheet, found.Target.Row, found.Target.Column, found.Target.LastRow, found.Target.LastColumn)
                target.NameList.Add(copied)
            Next
            sheet.Activate()
        End Sub

        ''' <summary>Removes the sheet; its names go with it, and workbook names on it turn to #REF.</summary>
        Public Sub Delete()
            Dim position = Book.SheetList.IndexOf(Me)
            Book.SheetList.Remove(Me)
            Book.NameList.RemoveAll(Function(n) n.Scope Is Me)
            For Each live In LiveList()
                live.Deleted = True
            Next
            If Book.Active Is Me Then
                Book.Active = Book.SheetList.Skip(position).Concat(Book.SheetList.Take(position).Reverse()).FirstOrDefault(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible)
            End If
        End Sub

        ''' <summary>The selection of this sheet (A1 until something is selected).</summary>
        Friend Property Selected As Range
            Get
                If SelectedRange Is Nothing OrElse SelectedRange.Deleted Then SelectedRange = New Range(Me, 1, 1, 1, 1)
                Return SelectedRange
            End Get
            Set(value As Range)
                SelectedRange = value
            End Set
        End Property

        Private Function ToRange(cell As Object) As Range
            Dim given = TryCast(cell, Range)
            If given IsNot Nothing Then Return given
            Dim text = CStr(cell)
            Dim box = ParseAddress(text)
            If box IsNot Nothing Then Return New Range(Me, box(0), box(1), box(2), box(3))
            Dim found = Book.FindName(Me, text)
            If found Is Nothing Then
                found = Book.FindName(Nothing, text)
                If found IsNot Nothing AndAlso (found.Target Is Nothing OrElse found.Target.Sheet IsNot Me) Then found = Nothing
            End If
            If found Is Nothing Then Throw New System.Runtime.InteropServices.COMException("Method 'Range' of object '_Worksheet' failed: " & text)
            Return found.RefersToRange
        End Function

#Region "Cells"

        Friend Shared Function CellKey(row As Integer, column As Integer) As Long
            Return (CLng(row) << 14) Or (column - 1)
        End Function

        Friend Shared Function KeyRow(key As Long) As Integer
            Return CInt(key >> 14)
        End Function

        Friend Shared Function KeyColumn(key As Long) As Integer
            Return CInt(key And 16383) + 1
        End Function

        Friend Function GetCell(row As Integer, column As Integer) As CellData
            Dim data As CellData = Nothing
            CellMap.TryGetValue(CellKey(row, column), data)
            Return data
        End Function

        ''' <summary>Changes one cell; a cell left with no value and no format is dropped.</summary>
        Friend Sub ChangeCell(row As Integer, column As Integer, change As Action(Of CellData))
            Dim key = CellKey(row, column)
            Dim data As CellData = Nothing
            If Not CellMap.TryGetValue(key, data) Then data = New CellData()
            change(data)
            If data.IsEmpty Then CellMap.Remove(key) Else CellMap(key) = data
        End Sub

        ''' <summary>Changes every cell of the block; on a huge block (whole columns) only the cells that exist.</summary>
        Friend Sub ChangeCells(block As Range, change As Action(Of CellData))
            If CLng(block.LastRow - block.Row + 1) * (block.LastColumn - block.Column + 1) > 100000 Then
                For Each key In CellMap.Keys.ToList()
                    Dim r = KeyRow(key), c = KeyColumn(key)
                    If r >= block.Row AndAlso r <= block.LastRow AndAlso c >= block.Column AndAlso c <= block.LastColumn Then ChangeCell(r, c, change)
                Next
                Return
            End If
            For r = block.Row To block.LastRow
                For c = block.Column To block.LastColumn
                    ChangeCell(r, c, change)
                Next
            Next
        End Sub

        ''' <summary>The number format a cell shows: its own, else its column's, else "General".</summary>
        Friend Function CellFormat(row As Integer, column As Integer) As String
            Dim data = GetCell(row, column)
            If data IsNot Nothing AndAlso data.NumberFormat IsNot Nothing Then Return data.NumberFormat
            Dim format As String = Nothing
            If ColumnFormats.TryGetValue(column, format) Then Return format
            Return "General"
        End Function

#End Region

#Region "Live ranges and column edits"

        Friend Sub Register(made As Range)
            LiveRanges.Add(New WeakReference(made))
            If LiveRanges.Count > PruneAt Then
                LiveRanges.RemoveAll(Function(w) Not w.IsAlive)
                PruneAt = Math.Max(1000, LiveRanges.Count * 2)
            End If
        End Sub

        Private Function LiveList() As List(Of Range)
            Return LiveRanges.Select(Function(w) TryCast(w.Target, Range)).Where(Function(r) r IsNot Nothing AndAlso Not r.Deleted).ToList()
        End Function

        ''' <summary>Inserts count empty columns at column: cells, column formats, ranges and names from there on move right.</summary>
        Friend Sub InsertColumns(column As Integer, count As Integer)
            ShiftColumns(Function(c) If(c >= column, c + count, c))
            For Each live In LiveList()
                If live.Column >= column Then
                    live.Move(live.Column + count, live.LastColumn + count)
                ElseIf live.LastColumn >= column Then
                    live.Move(live.Column, live.LastColumn + count)
                End If
            Next
        End Sub

        ''' <summary>Deletes columns first to last: cells right of them move left, ranges inside them (and names on them) are deleted.</summary>
        Friend Sub DeleteColumns(first As Integer, last As Integer)
            Dim count = last - first + 1
            ShiftColumns(Function(c) If(c < first, c, If(c > last, c - count, 0)))
            For Each live In LiveList()
                If live.Column >= first AndAlso live.LastColumn <= last Then
                    live.Deleted = True
                ElseIf live.Column > last Then
                    live.Move(live.Column - count, live.LastColumn - count)
                ElseIf live.LastColumn >= first Then
                    live.Move(Math.Min(live.Column, first), If(live.LastColumn > last, live.LastColumn - count, first - 1))
                End If
            Next
        End Sub

        ''' <summary>Moves cells and column formats to the column newColumn gives (0 or past the last column: dropped).</summary>
        Private Sub ShiftColumns(newColumn As Func(Of Integer, Integer))
            Dim moved As New Dictionary(Of Long, CellData)
            For Each pair In CellMap
                Dim c = newColumn(KeyColumn(pair.Key))
                If c >= 1 AndAlso c <= MaxColumns Then moved(CellKey(KeyRow(pair.Key), c)) = pair.Value
            Next
            CellMap = moved
            Dim formats As New Dictionary(Of Integer, String)
            For Each pair In ColumnFormats
                Dim c = newColumn(pair.Key)
                If c >= 1 AndAlso c <= MaxColumns Then formats(c) = pair.Value
            Next
            ColumnFormats = formats
        End Sub

#End Region

#Region "Addresses"

        Private Shared ReadOnly AddressPattern As New Regex("^\$?([A-Z]{1,3})\$?([0-9]{1,7})(?::\$?([A-Z]{1,3})\$?([0-9]{1,7}))?$", RegexOptions.IgnoreCase)

        ''' <summary>"B5" or "$B$5:$C$7" as {first row, first column, last row, last column}; Nothing when it is no address.</summary>
        Friend Shared Function ParseAddress(text As String) As Integer()
            Dim found = AddressPattern.Match(text.Trim())
            If Not found.Success Then Return Nothing
            Dim c1 = ColumnNumber(found.Groups(1).Value), r1 = CInt(found.Groups(2).Value)
            Dim c2 = c1, r2 = r1
            If found.Groups(3).Success Then
                c2 = ColumnNumber(found.Groups(3).Value)
                r2 = CInt(found.Groups(4).Value)
            End If
            If Math.Min(r1, r2) < 1 OrElse Math.Max(r1, r2) > MaxRows OrElse Math.Max(c1, c2) > MaxColumns Then Return Nothing
            Return {Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2)}
        End Function

        Private Shared Function ColumnNumber(letters As String) As Integer
            Dim n = 0
            For Each ch In letters.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        Friend Shared Function ColumnLetters(column As Integer) As String
            Dim letters = ""
            While column > 0
                letters = ChrW(AscW("A"c) + (column - 1) Mod 26) & letters
                column = (column - 1) \ 26
            End While
            Return letters
        End Function

        ''' <summary>A sheet name as it appears in references: quoted when it holds more than letters, digits, _ and .</summary>
        Friend Shared Function QuoteName(name As String) As String
            If Regex.IsMatch(name, "^[A-Za-z_][A-Za-z0-9_.]*$") Then Return name
            Return "'" & name.Replace("'", "''") & "'"
        End Function

        Friend Shared Function UnquoteName(name As String) As String
            If name.Length >= 2 AndAlso name.StartsWith("'") AndAlso name.EndsWith("'") Then Return name.Substring(1, name.Length - 2).Replace("''", "'")
            Return name
        End Function

#End Region

    End Class

    ''' <summary>What one cell holds.</summary>
    Friend Class CellData
        Public Value As Object
        Public ColorIndex As Integer
        Public NumberFormat As String
        Public FontSize As Double
        Public Bold As Boolean

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Value Is Nothing AndAlso ColorIndex = 0 AndAlso NumberFormat Is Nothing AndAlso FontSize = 0 AndAlso Not Bold
            End Get
        End Property

        Public Function Clone() As CellData
            Return CType(MemberwiseClone(), CellData)
        End Function
    End Class

End Namespace
