' Stands in for Microsoft.Office.Interop.Excel: Range, Interior and Font.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>A block of cells of one sheet. It stays on its cells when columns are inserted or deleted before it,
    ''' and is deleted with its columns (any use then throws).</summary>
    Public Class Range
        Implements IEnumerable

        Private Enum Kind
            Cells
            Rows
            Columns
        End Enum

        Friend ReadOnly Sheet As Worksheet
        Private FirstRow, FirstColumn, EndRow, EndColumn As Integer
        Private ReadOnly Mode As Kind
        Friend Deleted As Boolean

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer)
            Me.New(sheet, row, column, lastRow, lastColumn, Kind.Cells)
        End Sub

        Private Sub New(sheet As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer, mode As Kind)
            If row < 1 OrElse column < 1 OrElse lastRow > Worksheet.MaxRows OrElse lastColumn > Worksheet.MaxColumns Then
                Throw New System.Runtime.InteropServices.COMException("The range lies outside the sheet.")
            End If
            Me.Sheet = sheet
            FirstRow = row
            FirstColumn = column
            EndRow = lastRow
            EndColumn = lastColumn
            Me.Mode = mode
            sheet.Register(Me)
        End Sub

        Friend Function Copy() As Range
            Check()
            Return New Range(Sheet, FirstRow, FirstColumn, EndRow, EndColumn)
        End Function

        Friend Sub Move(column As Integer, lastColumn As Integer)
            FirstColumn = column
            EndColumn = Math.Min(lastColumn, Worksheet.MaxColumns)
            If FirstColumn > Worksheet.MaxColumns Then Deleted = True
        End Sub

        Private Sub Check()
            If Deleted Then Throw New System.Runtime.InteropServices.COMException("The cells of this range have been deleted.")
        End Sub

        Friend ReadOnly Property LastRow As Integer
            Get
                Check()
                Return EndRow
            End Get
        End Property

        Friend ReadOnly Property LastColumn As Integer
            Get
                Check()
                Return EndColumn
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Check()
                Return FirstRow
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Check()
                Return FirstColumn
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Check()
                Return Sheet
            End Get
        End Property

        ''' <summary>The same block, counted and enumerated by rows.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Check()
                Return New Range(Sheet, FirstRow, FirstColumn, EndRow, EndColumn, Kind.Rows)
            End Get
        End Property

        ''' <summary>The same block, counted and enumerated by columns.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Check()
                Return New Range(Sheet, FirstRow, FirstColumn, EndRow, EndColumn, Kind.Columns)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Copy()
            End Get
        End Property

        ''' <summary>Cells, rows or columns, as the range was reached.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Check()
                Select Case Mode
                    Case Kind.Rows : Return EndRow - FirstRow + 1
                    Case Kind.Columns : Return EndColumn - FirstColumn + 1
                    Case Else : Return CInt(CLng(EndRow - FirstRow + 1) * (EndColumn - FirstColumn + 1))
                End Select
            End Get
        End Property

        Public Function Offset(Optional RowOffset As Integer = 0, Optional ColumnOffset As Integer = 0) As Range
            Check()
            Return New Range(Sheet, FirstRow + RowOffset, FirstColumn + ColumnOffset, EndRow + RowOffset, EndColumn + ColumnOffset)
        End Function

        Public ReadOnly Property EntireColumn As Range
            Get
                Check()
                Return New Range(Sheet, 1, FirstColumn, Worksheet.MaxRows, EndColumn)
            End Get
        End Property

        ''' <summary>"$B$5", "$B$5:$C$7", or "$B:$B" for whole columns.</summary>
        Public ReadOnly Property Address As String
            Get
                Check()
                Dim first = "$" & Worksheet.ColumnLetters(FirstColumn)
                Dim last = "$" & Worksheet.ColumnLetters(EndColumn)
                ' A block of whole rows gives "$A$5:$XFD$5" in this stub, where Excel gives
                ' "$5:$5", and the whole sheet gives "$A:$XFD", where Excel gives "$1:$1048576".
                If FirstRow = 1 AndAlso EndRow = Worksheet.MaxRows Then Return first & ":" & last
                first &= "$" & FirstRow
                last &= "$" & EndRow
                Return If(first = last, first, first & ":" & last)
            End Get
        End Property

        Private ReadOnly Property IsEntireColumn As Boolean
            Get
                Return FirstRow = 1 AndAlso EndRow = Worksheet.MaxRows
            End Get
        End Property

        ''' <summary>Inserts empty columns in front of these (whole) columns; this range moves right with its cells.</summary>
        Public Sub Insert()
            Check()
            ' Only whole columns can be inserted in this stub, which throws NotSupportedException
            ' otherwise; Excel inserts cells or rows too, shifting the others.
            If Not IsEntireColumn Then Throw New NotSupportedException("Only whole columns can be inserted.")
            Sheet.InsertColumns(FirstColumn, EndColumn - FirstColumn + 1)
        End Sub

        ''' <summary>Deletes these whole columns (Worksheet.Cells.Delete() clears the sheet).</summary>
        Public Sub Delete()
            Check()
            ' Only whole columns can be deleted in this stub, which throws otherwise; Excel
            ' deletes any block and shifts the remaining cells.
            If Not IsEntireColumn Then Throw New NotSupportedException("Only whole columns can be deleted.")
            Sheet.DeleteColumns(FirstColumn, EndColumn)
        End Sub

        ''' <summary>Get: the value of a single cell (Nothing when empty), else a 2-D array with lower bounds 1.
        ''' Set: a scalar goes to every cell; a 2-D array of any lower bounds is laid from the top left cell.
        ''' Numbers are kept as Double, "" and DBNull empty the cell.</summary>
        Public Property Value As Object
            Get
                Check()
                If FirstRow = EndRow AndAlso FirstColumn = EndColumn Then Return CellValue(FirstRow, FirstColumn)
                Dim values = CType(Array.CreateInstance(GetType(Object), {EndRow - FirstRow + 1, EndColumn - FirstColumn + 1}, {1, 1}), Object(,))
                For r = FirstRow To EndRow
                    For c = FirstColumn To EndColumn
                        values(r - FirstRow + 1, c - FirstColumn + 1) = CellValue(r, c)
                    Next
                Next
                Return values
            End Get
            Set(value As Object)
                Check()
                Dim values = TryCast(value, Array)
                If values Is Nothing OrElse values.Rank <> 2 Then
                    Dim stored = Normalize(value)
                    Sheet.ChangeCells(Me, Sub(d) d.Value = stored)
                    Return
                End If
                ' Cells of the range beyond the array's size are left as they were in this stub,
                ' unlike Excel, which fills them with #N/A.
                For r = 0 To Math.Min(values.GetLength(0), EndRow - FirstRow + 1) - 1
                    For c = 0 To Math.Min(values.GetLength(1), EndColumn - FirstColumn + 1) - 1
                        Dim stored = Normalize(values.GetValue(values.GetLowerBound(0) + r, values.GetLowerBound(1) + c))
                        Sheet.ChangeCell(FirstRow + r, FirstColumn + c, Sub(d) d.Value = stored)
                    Next
                Next
            End Set
        End Property

        Private Function CellValue(row As Integer, column As Integer) As Object
            Dim data = Sheet.GetCell(row, column)
            Return If(data Is Nothing, Nothing, data.Value)
        End Function

        Private Shared Function Normalize(value As Object) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            If TypeOf value Is String OrElse TypeOf value Is Char Then Return If(CStr(value) = "", Nothing, CStr(value))
            If TypeOf value Is Boolean OrElse TypeOf value Is Date Then Return value
            If IsNumeric(value) Then Return CDbl(value)
            Return value.ToString()
        End Function

        ''' <summary>The first cell's format; set on whole columns it also holds for cells written there later.</summary>
        Public Property NumberFormat As Object
            Get
                Check()
                ' Only the first cell's format is returned in this stub; Excel returns Null when
                ' the cells of the range have different formats.
                Return Sheet.CellFormat(FirstRow, FirstColumn)
            End Get
            Set(value As Object)
                Check()
                Dim format = CStr(value)
                If IsEntireColumn Then
                    For c = FirstColumn To EndColumn
                        Sheet.ColumnFormats(c) = format
                    Next
                End If
                Sheet.ChangeCells(Me, Sub(d) d.NumberFormat = format)
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Check()
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Check()
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>Makes this range the selection; its sheet must be the active sheet.</summary>
        Public Sub [Select]()
            Check()
            If Sheet.Book.Application.ActiveSheet IsNot Sheet Then Throw New System.Runtime.InteropServices.COMException("Select method of Range class failed")
            Sheet.Selected = Me
        End Sub

        ''' <summary>Cells row by row (or rows, or columns, as the range was reached).</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Check()
            Dim parts As New List(Of Range)
            Select Case Mode
                Case Kind.Rows
                    For r = FirstRow To EndRow
                        parts.Add(New Range(Sheet, r, FirstColumn, r, EndColumn))
                    Next
                Case Kind.Columns
                    For c = FirstColumn To EndColumn
                        parts.Add(New Range(Sheet, FirstRow, c, EndRow, c))
                    Next
                Case Else
                    For r = FirstRow To EndRow
                        For c = FirstColumn To EndColumn
                            parts.Add(New Range(Sheet, r, c, r, c))
                        Next
                    Next
            End Select
            Return parts.GetEnumerator()
        End Function

        ''' <summary>The first cell of the range, for Interior and Font.</summary>
        Friend Function FirstCell() As CellData
            Check()
            Return If(Sheet.GetCell(FirstRow, FirstColumn), New CellData())
        End Function

    End Class

    Public Class Interior

        Private ReadOnly Cells As Range

        Friend Sub New(cells As Range)
            Me.Cells = cells
        End Sub

        ''' <summary>The fill as an index of the standard palette (3 red, 4 green, 6 yellow ...); -4142 (xlColorIndexNone) for none.</summary>
        Public Property ColorIndex As Object
            Get
                ' Only the first cell's fill is read in this stub; Excel returns Null when the
                ' cells differ.
                Dim index = Cells.FirstCell().ColorIndex
                Return If(index = 0, -4142, index)
            End Get
            Set(value As Object)
                Dim index = Math.Max(CInt(value), 0)
                Cells.Sheet.ChangeCells(Cells, Sub(d) d.ColorIndex = index)
            End Set
        End Property

    End Class

    Public Class Font

        Private ReadOnly Cells As Range

        Friend Sub New(cells As Range)
            Me.Cells = cells
        End Sub

        ''' <summary>Points; 11 unless set.</summary>
        Public Property Size As Object
            Get
                Dim points = Cells.FirstCell().FontSize
                Return If(points = 0, 11.0, points)
            End Get
            Set(value As Object)
                Dim points = CDbl(value)
                Cells.Sheet.ChangeCells(Cells, Sub(d) d.FontSize = points)
            End Set
        End Property

        Public Property Bold As Object
            Get
                ' Only the first cell's boldness is read in this stub; Excel returns Null when the
                ' cells differ.
                Return Cells.FirstCell().Bold
            End Get
            Set(value As Object)
                Dim bold = CBool(value)
                Cells.Sheet.ChangeCells(Cells, Sub(d) d.Bold = bold)
            End Set
        End Property

    End Class

End Namespace
