' Wraps one open workbook that has a Data sheet and a BDC sheet, keeping COM references to the
' application, the workbook, its sheet collection and both sheets from construction until Dispose.
' The constructor finds the sheets, activates Data, resets some application settings and calls
' AddEventHandlers. If any of these stages fails, it logs the error, disposes and rethrows.
' ReadBDC turns the BDC sheet into BDCList, GetHeaderText reads the Data header cell, and Rename
' and Close act on the workbook. Close also disposes, so no member should be used after it.
Imports Microsoft.Office.Interop

Partial Public Class OldWorkbookHandler
    Implements IDisposable

    ''' <summary>
    ''' Sheets are looked up by exact name, so a workbook missing either sheet fails construction.
    ''' </summary>
    Const SHEETNAME_DATA = "Data"
    Const SHEETNAME_BDC = "BDC"
    ''' <summary>
    ''' The same address is read on both sheets: on BDC it decides whether ReadBDC has anything to
    ''' read, and on Data it holds the header text.
    ''' </summary>
    Const HEADER1_CELL = "A1"

    Dim App As Excel.Application
    Dim Wb As Excel.Workbook
    Dim Worksheets As Excel.Sheets
    Dim WksData, WksBDC As Excel.Worksheet
    Dim ErrorLog As ErrorLog

    Public Property BDCList As List(Of BDCLine)
    Sub New(ByVal Wb As Excel.Workbook)


        ' Every later failure path reports through the error log, so its absence is checked before
        ' anything else.
        ErrorLog = Globals.ThisAddIn.ErrorLog
        If ErrorLog Is Nothing Then
            Dispose()
            Throw New ApplicationException("Missing errorlog class")
        End If

        Try
            App = Wb.Application ' the application that opens the workbooks
            Me.Wb = Wb
            Worksheets = Wb.Worksheets
            ' Sheets.Item throws when the name is absent, which lands in the catch below.
            WksData = Worksheets.Item(SHEETNAME_DATA)
            WksBDC = Worksheets.Item(SHEETNAME_BDC)
        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.FileError, "Error identifying worksheets. " & ex.Message)
            Dispose()
            Throw ex
        End Try

        Try
            WksData.Activate()
            ' These settings apply to the whole application, not just this workbook.
            App.EnableEvents = True
            App.StatusBar = False
            App.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error initializing application. " & ex.Message)
            Dispose()
            Throw ex
        End Try

        Try
            AddEventHandlers()
        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error adding event handlers. " & ex.Message)
            Dispose()
            Throw ex
        End Try
    End Sub

    Sub ReadBDC()

        ' An empty header cell means there is nothing to read, and BDCList keeps its previous
        ' value, which is Nothing if ReadBDC never ran.
        If ExcelHelper.ValueString(WksBDC.Range(HEADER1_CELL)) = String.Empty Then Return

        ' If a failure happens before the loop starts, the error message reports row -3.
        Dim RowIndex As Integer = -3, ColumnIndex As Integer

        Dim DataTable As New DataTable
        Dim objValues(,) As Object


        BDCList = New List(Of BDCLine)
        Dim UsedRange As Excel.Range = Nothing
        Dim Rows As Excel.Range = Nothing
        Dim Columns As Excel.Range = Nothing
        Try
            UsedRange = WksBDC.UsedRange
            Rows = UsedRange.Rows
            Columns = UsedRange.Columns
            Dim nRows As Integer = Rows.Count
            Dim nColumns As Integer = Columns.Count
            ReDim objValues(nRows - 1, nColumns - 1)

            ' Value of a multi-cell range is a 1-based two-dimensional array, counted from the
            ' used range's top-left cell; row 1 is the header.
            objValues = UsedRange.Value
            RowIndex = 2
            For RowIndex = 2 To nRows

                Dim bdcline = New BDCLine

                ' Reading stops at the first row with a blank first column, even if later rows
                ' hold data.
                If objValues(RowIndex, 1) Is Nothing OrElse objValues(RowIndex, 1).ToString = String.Empty Then Exit For


                bdcline.LineNum = objValues(RowIndex, 1)
                bdcline.Program = objValues(RowIndex, 2)
                bdcline.Dynpro = objValues(RowIndex, 3)
                bdcline.DynBegin = objValues(RowIndex, 4)
                bdcline.FNam = objValues(RowIndex, 5)
                bdcline.FVal = objValues(RowIndex, 6)
                bdcline.Table = objValues(RowIndex, 7)
                bdcline.Field = objValues(RowIndex, 8)
                bdcline.Text = objValues(RowIndex, 9)
                ' CBool throws on text that is neither boolean nor numeric, and the catch then
                ' reports the current row.
                bdcline.DynamicField = CBool(objValues(RowIndex, 10))
                bdcline.Skip = CBool(objValues(RowIndex, 11))
                bdcline.FixedValue = CBool(objValues(RowIndex, 12))
                bdcline.SkipIfEmpty = CBool(objValues(RowIndex, 19))
                ' A set flag in column 13 copies the line number from column 15, and a set flag in
                ' column 14 forces DynamicField on regardless of column 10.
                If CBool(objValues(RowIndex, 13)) Then bdcline.CopyFromLineNumber = objValues(RowIndex, 15)
                If CBool(objValues(RowIndex, 14)) = True Then bdcline.DynamicField = True
                BDCList.Add(bdcline)

            Next

        Catch ex As Exception
            ' The BDC sheet is shown so the user can see the faulty row; a failure here is ignored
            ' so the read error is still raised.
            Try
                WksBDC.Visible = Excel.XlSheetVisibility.xlSheetVisible
                WksBDC.Activate()
            Catch

            End Try
            Throw New Exception("Error rading data from row " & RowIndex & ". " & ex.Message)
        Finally
            objValues = Nothing
            ' Released in reverse order of acquisition, on success and failure alike.
            Utility.ReleaseComObject(Columns)
            Utility.ReleaseComObject(Rows)
            Utility.ReleaseComObject(UsedRange)

        End Try

    End Sub
    Function GetHeaderText() As String

        Dim CurrentCell As Excel.Range = Nothing
        Try

            CurrentCell = WksData.Range(HEADER1_CELL)
            ' An empty cell gives Nothing, whose ToString raises, so the catch returns Nothing for
            ' empty cells as well as for failed reads.
            Return CurrentCell.Value.ToString
        Catch

            Return Nothing

        Finally
            Utility.ReleaseComObject(CurrentCell)
        End Try

    End Function

    Sub Rename(ByVal NewFileName As String, Optional ByVal Path As String = Nothing)

        If String.IsNullOrWhiteSpace(Path) Then Path = Wb.Path
        ' Saves in the Excel 97-2003 format; without a path, the file goes to the current folder,
        ' and Wb then refers to the new file.
        Wb.SaveAs(System.IO.Path.Combine(Path, NewFileName), Excel.XlFileFormat.xlExcel8)

    End Sub

    Sub Close()

        Wb.Close()
        Dispose()

    End Sub

    Private Sub Wb_Activate()
        ' Shows the ribbon group only while this workbook is active; Wb_Deactivate hides it again.
        Globals.Ribbons.Ribbon1.GroupOldTemplate.Visible = True
    End Sub

    Private Sub Wb_Deactivate()
        Globals.Ribbons.Ribbon1.GroupOldTemplate.Visible = False
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            ' Collecting and finalizing twice lets wrappers held by unreachable temporaries go
            ' before the stored references are released explicitly.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()

            Utility.ReleaseComObject(WksData)
            Utility.ReleaseComObject(WksBDC)
            Utility.ReleaseComObject(Worksheets)
            Utility.ReleaseComObject(Wb)

        End If
        ' Once this is set, repeat calls skip the release.
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
