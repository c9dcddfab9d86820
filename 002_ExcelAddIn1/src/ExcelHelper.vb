Public Module ExcelHelper

    ''' <summary>
    ''' Returns string value of cell [Row, Column] on worksheet Worksheet
    ''' </summary>
    ''' <param name="Worksheet"></param>
    ''' <param name="Row"></param>
    ''' <param name="Column"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CellValueString(Worksheet As Microsoft.Office.Interop.Excel.Worksheet, Row As Double, Column As Double) As String
        Dim range As Microsoft.Office.Interop.Excel.Range = Worksheet.Range("A1")
        ' Offset is zero-based from A1, so Row 1, Column 1 is A1 and Row 3, Column 2 is B3.
        Dim cell As Microsoft.Office.Interop.Excel.Range = range.Offset(Row - 1, Column - 1)

        Dim value As Object = cell.Value
        ' Value has already been copied into a .NET object, so the Range objects can be released
        ' before the value is examined.
        Utility.ReleaseComObject(cell)
        Utility.ReleaseComObject(range)

        If value Is Nothing Then
            Return String.Empty
        End If

        Return value.ToString
    End Function

    ''' <summary>
    ''' Returns date value of cell [Row, Column] on worksheet Worksheet
    ''' </summary>
    ''' <param name="Worksheet"></param>
    ''' <param name="Row"></param>
    ''' <param name="Column"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CellValueDate(Worksheet As Microsoft.Office.Interop.Excel.Worksheet, Row As Double, Column As Double) As Date
        Dim range As Microsoft.Office.Interop.Excel.Range = Worksheet.Range("A1")
        Dim cell As Microsoft.Office.Interop.Excel.Range = range.Offset(Row - 1, Column - 1)

        Dim value As Object = cell.Value
        Utility.ReleaseComObject(cell)
        Utility.ReleaseComObject(range)

        If value Is Nothing Then
            ' Date.MinValue stands for both an empty cell and text that cannot be parsed, so
            ' callers cannot tell the two apart.
            Return Date.MinValue
        ElseIf TypeOf value Is Date Then
            Return CDate(value)
        Else
            Dim dat As Date
            If Date.TryParse(value.ToString(), dat) Then
                Return dat
            Else
                Return Date.MinValue
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns boolean value of cell [Row, Column] on worksheet Worksheet
    ''' </summary>
    ''' <param name="Worksheet"></param>
    ''' <param name="Row"></param>
    ''' <param name="Column"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CellValueBoolean(Worksheet As Microsoft.Office.Interop.Excel.Worksheet, Row As Double, Column As Double) As Boolean
        Dim range As Microsoft.Office.Interop.Excel.Range = Worksheet.Range("A1")
        Dim cell As Microsoft.Office.Interop.Excel.Range = range.Offset(Row - 1, Column - 1)

        Dim value As Object = cell.Value
        Utility.ReleaseComObject(cell)
        Utility.ReleaseComObject(range)

        If value Is Nothing Then
            Return False
        ElseIf IsNumeric(value) Then
            If CDec(value) = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Try
                Return CBool(value)
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns double value of cell [Row, Column] on worksheet Worksheet
    ''' </summary>
    ''' <param name="Worksheet"></param>
    ''' <param name="Row"></param>
    ''' <param name="Column"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CellValueDouble(Worksheet As Microsoft.Office.Interop.Excel.Worksheet, Row As Double, Column As Double) As Double
        Dim range As Microsoft.Office.Interop.Excel.Range = Worksheet.Range("A1")
        Dim cell As Microsoft.Office.Interop.Excel.Range = range.Offset(Row - 1, Column - 1)

        Dim value As Object = cell.Value
        Utility.ReleaseComObject(cell)
        Utility.ReleaseComObject(range)

        If value Is Nothing Then
            Return 0
        ElseIf IsNumeric(value) Then
            Return CDbl(value)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns a Range object that represents the cell at the intersection of Row and Column
    ''' </summary>
    ''' <param name="Worksheet">Worksheet</param>
    ''' <param name="Row"></param>
    ''' <param name="Column"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cell(Worksheet As Microsoft.Office.Interop.Excel.Worksheet, Row As Double, Column As Double) As Microsoft.Office.Interop.Excel.Range
        Dim range As Microsoft.Office.Interop.Excel.Range = Worksheet.Range("A1")
        ' The returned Range is not released here, so the caller owns it and must release it.
        Dim cellRange As Microsoft.Office.Interop.Excel.Range = range.Offset(Row - 1, Column - 1)
        Utility.ReleaseComObject(range)
        Return cellRange
    End Function

    ''' <summary>
    ''' Writes DataTable content to Worksheet, first stores data types in row 1, then column names in row 3, and then data.
    ''' Text columns are formatted as text because by default dates show leading zero.
    ''' </summary>
    ''' <param name="Worksheet"></param>
    ''' <param name="Table"></param>
    ''' <remarks></remarks>
    Public Sub WriteTable(Worksheet As Microsoft.Office.Interop.Excel.Worksheet, Table As DataTable)
        Dim NumRows As Integer = Table.Rows.Count
        Dim NumCols As Integer = Table.Columns.Count

        Dim Error_Column As Integer
        ' Error_Row marks the current stage for the error message: -3 preparing, -2 types, -1
        ' names, -4 array write, and 0 or more the data row.
        Dim Error_Row As Integer = -3

        ' Rows 0 to NumRows+2 give NumRows+3 sheet rows: row 0 holds types, row 1 stays empty, row
        ' 2 holds names and data starts at row 3. For example, 5 rows by 2 columns makes an 8 by 2
        ' array written to A1:B8.
        Dim arr(NumRows + 2, NumCols - 1) As Object

        Dim wsCellsR As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim wsCellsRStart As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim wsCellsREnd As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim wsCellsRange As Microsoft.Office.Interop.Excel.Range = Nothing

        Dim wsC As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim wsC_Col As Microsoft.Office.Interop.Excel.Range = Nothing

        Try
            wsCellsR = Worksheet.Cells
            ' Deleting every cell first keeps rows and formats from an earlier, larger table from
            ' surviving below or beside the new data.
            wsCellsR.Delete()

            Error_Row = -2

            For Error_Column = 0 To NumCols - 1
                arr(0, Error_Column) = Table.Columns(Error_Column).DataType.ToString
                'text column should be converted to string because by default dates show leading zero
                Try
                    ' Cell returns a Range this loop owns, which is released in Finally for every
                    ' column, including when formatting fails.
                    wsC = Cell(Worksheet, 1, Error_Column + 1)
                    wsC_Col = wsC.EntireColumn
                    ' The column gets its text format before the array is written, so Excel stores
                    ' string values as written instead of converting them.
                    If Table.Columns(Error_Column).DataType.ToString = "System.String" Then
                        wsC_Col.NumberFormat = "@"
                    Else
                        wsC_Col.NumberFormat = "General"
                    End If

                Catch ex As Exception

                Finally
                    Utility.ReleaseComObject(wsC_Col)
                    Utility.ReleaseComObject(wsC)
                End Try

            Next

            Error_Row = -1
            For Error_Column = 0 To NumCols - 1
                arr(2, Error_Column) = Table.Columns(Error_Column).ColumnName
            Next

            For Error_Row = 0 To NumRows - 1
                For Error_Column = 0 To NumCols - 1
                    ' Values are copied as they are, so DBNull and typed values reach Excel
                    ' through the array conversion.
                    arr(Error_Row + 3, Error_Column) = Table.Rows(Error_Row)(Error_Column)
                Next
            Next

            Error_Row = -4
            wsCellsRStart = Cell(Worksheet, 1, 1)
            ' The end cell covers the three header rows plus all data rows. Its size must match
            ' arr, or the assignment would be truncated or padded.
            wsCellsREnd = Cell(Worksheet, NumRows + 3, NumCols)
            wsCellsRange = Worksheet.Range(wsCellsRStart, wsCellsREnd)
            ' Writing the whole array in one assignment makes a single cross-process call instead
            ' of one call per cell.
            wsCellsRange.Value = arr

        Catch ex As Exception
            Try
                Select Case Error_Row
                    Case -3
                        Throw New Exception("Error preparing the worksheet to store data table. " & ex.Message)
                    Case -2
                        Throw New Exception("Error writing data types. " & ex.Message)
                    Case -4
                        Throw New Exception("Error writing the array to the worksheet. " & ex.Message)
                    Case Else
                        Throw New Exception("Error writing data from row " & Error_Row + 1 & " column " & Table.Columns(Error_Column).ColumnName & ". " & ex.Message)
                End Select
            Catch ex2 As Exception
                Throw
            End Try
        Finally
            arr = Nothing
            ' Objects are released in reverse order of creation. Any that were never assigned are
            ' still Nothing here.
            Utility.ReleaseComObject(wsCellsRange)
            Utility.ReleaseComObject(wsCellsREnd)
            Utility.ReleaseComObject(wsCellsRStart)
            Utility.ReleaseComObject(wsCellsR)
        End Try

    End Sub

    ''' <summary>
    ''' Returns DataTable by reading Worksheets
    ''' </summary>
    ''' <param name="Worksheet">Worksheet containing data to be returned as DataTable</param>
    ''' <returns>DataTable with worksheet information</returns>
    ''' <remarks></remarks>
    Public Function ReadTable(Worksheet As Microsoft.Office.Interop.Excel.Worksheet) As DataTable
        Dim Error_Row As Integer = -3
        Dim Error_Column As Integer
        Dim NumRows, NumCols As Integer

        Dim arr(,) As Object
        Dim dt As New DataTable

        Dim wsCellsR As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim wsCellsRows As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim wsCellsCols As Microsoft.Office.Interop.Excel.Range = Nothing

        Try
            wsCellsR = Worksheet.UsedRange
            wsCellsRows = wsCellsR.Rows
            wsCellsCols = wsCellsR.Columns

            NumRows = wsCellsRows.Count
            NumCols = wsCellsCols.Count

            ' Assigning Value on the next line replaces this array with the one Excel returns.
            ReDim arr(0 To wsCellsRows.Count - 1, 0 To wsCellsCols.Count - 1)

            arr = wsCellsR.Value

            Error_Row = -1
            For Error_Column = 1 To NumCols
                ' Row 1 holds full type names such as System.String, as written by WriteTable, so
                ' Type.GetType can resolve them. Row 3 holds the column names. The array from
                ' Range.Value is 1-based in both dimensions.
                dt.Columns.Add(arr(3, Error_Column), Type.GetType(arr(1, Error_Column)))
            Next

            'Read datatable values from worksheet array
            For Error_Row = 4 To NumRows
                Dim dr As DataRow = dt.Rows.Add()
                For Error_Column = 1 To NumCols
                    dr(Error_Column - 1) = arr(Error_Row, Error_Column)
                Next
            Next

        Catch ex As Exception
            Try
                If Error_Row = -1 Then
                    Throw New Exception("Error reading header and data types. " & ex.Message)
                ElseIf Error_Row = -3 Then
                    Throw New Exception("Error reading the worksheet. " & ex.Message)
                Else
                    Throw New Exception("Error rading data from row " & Error_Row + 1 & " column " & dt.Columns(Error_Column - 1).ColumnName & ". " & ex.Message)
                End If
            Catch ex2 As Exception
                Throw
            End Try
        Finally
            arr = Nothing
            Utility.ReleaseComObject(wsCellsCols)
            Utility.ReleaseComObject(wsCellsRows)
            Utility.ReleaseComObject(wsCellsR)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns String value of an input Range
    ''' </summary>
    ''' <param name="Range">Range to be converted to string</param>
    ''' <returns>String Value of range</returns>
    ''' <remarks></remarks>
    Public Function ValueString(ByVal Range As Microsoft.Office.Interop.Excel.Range) As String
        Dim value As Object = Range.Value
        If value Is Nothing Then
            Return String.Empty
        End If

        Return value.ToString

    End Function

    ''' <summary>
    ''' Returns Boolean value of an input Range
    ''' </summary>
    ''' <param name="Range">Range to be converted to boolean</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValueBoolean(ByVal Range As Microsoft.Office.Interop.Excel.Range) As Boolean
        Dim value As Object = Range.Value
        If value Is Nothing Then
            Return False
        ElseIf IsNumeric(value) Then
            If CDec(value) = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Try
                Return CBool(value)
            Catch ex As Exception
                Return False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Returns Double value of an input Range
    ''' </summary>
    ''' <param name="Range">Range to be converted to double</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValueDouble(ByVal Range As Microsoft.Office.Interop.Excel.Range) As Double
        Dim value As Object = Range.Value
        If value Is Nothing Then
            Return 0
        ElseIf IsNumeric(value) Then
            Return CDbl(value)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Returns Date value of an input Range
    ''' </summary>
    ''' <param name="Range">Range to be converted to date</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValueDate(ByVal Range As Microsoft.Office.Interop.Excel.Range) As Date?
        Dim value As Object = Range.Value
        If value Is Nothing Then
            ' Unlike CellValueDate, empty or unparseable input yields Nothing rather than
            ' Date.MinValue.
            Return Nothing
        ElseIf TypeOf value Is Date Then
            Return CDate(value)
        Else
            Dim dat As Date
            If Date.TryParse(value.ToString(), dat) Then
                Return dat
            Else
                Return Nothing
            End If
        End If
    End Function

End Module
