' Connects the add-in to a workbook built from the function call template, which has Data,
' FunctionStepList and Parameters sheets. The step table on FunctionStepList describes an SAP RFC
' call, and the code uses it to upload selected rows of the Data sheet. The constructor caches COM
' references, reads the steps, hides the helper sheets and adds event handlers. WriteDataHeaders
' builds the Data columns from the steps and ties them to the steps through the sheet-scoped names
' "Data!Header<DataName>" and "Data!MessageFromSAP". RunSelection groups the selected rows into
' datasets, fills step values from cells and starts one asynchronous RFC per dataset, pumping
' messages until CallRFCCompletedHandler clears BackgroundWorkWait. Fields hold COM references
' until Dispose releases them, and locals are released in Finally blocks.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Excel

Partial Public Class FunctionCallWorkbookHandler : Implements IDisposable

    ''' <summary>
    ''' OpenNew combines this file name with the application base directory.
    ''' </summary>
    Const FILENAME_TEMPLATE As String = "FunctionCallTemplate.xlsx"

    'Formnames
    Const SHEETNAME_DATA = "Data"
    ''' <summary>
    ''' The constructor looks these sheets up by name, so a renamed or missing sheet makes
    ''' construction fail.
    ''' </summary>
    Const SHEETNAME_FunctionStepList = "FunctionStepList"
    Const SHEETNAME_Parameters = "Parameters"

    ''' <summary>
    ''' On the FunctionStepList sheet, a non-empty A1 means a step table is present. On the Data
    ''' sheet, A1 receives the user's description.
    ''' </summary>
    Const HEADER1_CELL As String = "A1"
    ''' <summary>
    ''' Holds the yellow-header warning, written only when SkipWarning was set.
    ''' </summary>
    Const HEADER2_CELL As String = "A2"
    ''' <summary>
    ''' When the message column has to be created, its header goes in this row. Every header added
    ''' later uses the row of the message cell.
    ''' </summary>
    Const DEFAULTHEADERROW As Integer = 5

    Dim App As Microsoft.Office.Interop.Excel.Application
    Dim Wb As Microsoft.Office.Interop.Excel.Workbook
    Dim NamedRanges As Microsoft.Office.Interop.Excel.Names
    Dim Worksheets As Microsoft.Office.Interop.Excel.Sheets
    Dim WksData As Microsoft.Office.Interop.Excel.Worksheet
    Dim WksFunctionStepList As Microsoft.Office.Interop.Excel.Worksheet
    Dim WksParameters As Microsoft.Office.Interop.Excel.Worksheet
    Dim ErrorLog As ErrorLog
    ''' <summary>
    ''' Working copy of the step table. It stays Nothing until a table is read and is re-read from
    ''' the sheet several times, so values and loop clones added during an upload are temporary.
    ''' </summary>
    Dim FunctionStepsList As List(Of FunctionStepLine)

    ''' <summary>
    ''' RunSelection sets this to True before each asynchronous call and spins on it.
    ''' CallRFCCompletedHandler sets it back to False.
    ''' </summary>
    Dim BackgroundWorkWait As Boolean

    ''' <summary>
    ''' Returns the cached Data sheet itself. RegenerateDataSheet uses it on a freshly opened
    ''' template to get a sheet to copy.
    ''' </summary>
    Public Function GetDataSheetTemplate() As Microsoft.Office.Interop.Excel.Worksheet

        Return WksData

    End Function

    ''' <summary>
    ''' Construction runs in three guarded stages: locating the sheets, preparing the workbook, and
    ''' adding handlers. A failure in any stage logs it, disposes whatever references were already
    ''' set and rethrows, so the caller never receives a partly built handler.
    ''' </summary>
    Public Sub New(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)

        ' The error log is shared from the add-in and must exist before anything else, because
        ' every later failure path writes to it.
        ErrorLog = Globals.ThisAddIn.ErrorLog
        If ErrorLog Is Nothing Then
            ErrorLog.ShowMessageBoxAndWriteToLog("ContractFormHandler.New", ErrorLog.MessageClass.FileError, "Errorlog is missing. ")
            Dispose()
            Throw New ApplicationException("Missing errorlog class")
        End If

        Try
            App = Wb.Application
            Me.Wb = Wb
            NamedRanges = Wb.Names
            Worksheets = Wb.Worksheets
            ' Indexing Sheets by a name that does not exist throws, and the Catch below reports it
            ' as a file error.
            WksData = Worksheets(SHEETNAME_DATA)
            WksFunctionStepList = Worksheets(SHEETNAME_FunctionStepList)
            WksParameters = Worksheets(SHEETNAME_Parameters)

        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.FileError, "Error identifying worksheets. " & ex.Message)
            Dispose()
            Throw ex

        End Try


        Try
            ' Steps are read while the step sheet is still in its opened state, before it is
            ' hidden.
            ReadFunctionStepsList()

            ' The step and parameter sheets are hidden, and Data is made visible and active so the
            ' user works only there.
            WksFunctionStepList.Visible = XlSheetVisibility.xlSheetHidden
            WksParameters.Visible = XlSheetVisibility.xlSheetHidden
            WksData.Visible = XlSheetVisibility.xlSheetVisible
            WksData.Activate()

            ' These are Application properties, so restoring events, the status bar and automatic
            ' calculation affects every workbook open in this Excel instance.
            App.EnableEvents = True
            App.StatusBar = False
            App.Calculation = XlCalculation.xlCalculationAutomatic

        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error initializing application. " & ex.Message)
            Dispose()
            Throw ex

        End Try

        Try
            ' Handlers are added last, after sheets and steps are ready. If adding them fails,
            ' Dispose still calls RemoveEventHandlers.
            AddEventHandlers()

        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error adding event handlers. " & ex.Message)
            Dispose()
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Replaces FunctionStepsList with a new list built from the step sheet's table. If A1 is
    ''' empty, the current list is left as it is, which is Nothing on a first read.
    ''' </summary>
    Private Sub ReadFunctionStepsList()
        If ExcelHelper.ValueString(WksFunctionStepList.Range(HEADER1_CELL)) <> String.Empty Then

            Dim FunctionStepsListDataTable As DataTable = ExcelHelper.ReadTable(WksFunctionStepList)
            FunctionStepsList = FunctionStepLine.FunctionStepDataTableToList(FunctionStepsListDataTable)

        End If

    End Sub
    ''' <summary>
    ''' Converts the in-memory list into a DataTable and writes it over the step sheet. The public
    ''' overload sets the list before calling this.
    ''' </summary>
    Private Sub WriteFunctionSteps()

        Dim FunctionStepsListDataTable As DataTable = FunctionStepLine.FunctionStepListToDataTable(FunctionStepsList)

        ExcelHelper.WriteTable(WksFunctionStepList, FunctionStepsListDataTable)

    End Sub

    ''' <summary>
    ''' Runs in stages. It scans the sheet's names and deletes columns of fields that are gone,
    ''' creates the message column if needed, appends one column per missing data field, then asks
    ''' for a description. With RegenerateAll False it also offers to save the workbook; with True
    ''' it only writes the description.
    ''' </summary>
    Public Sub WriteDataHeaders(Optional ByVal RegenerateAll As Boolean = False)

        'Deletes all columns which are not fixed or datafields. Fixed values are written as label in the data column
        'so all datacolumns without label (column 4 =  no label, just column name in data!header...) can be deleted

        'The fields are written in Data ! Header...
        'The Fields markes as SkipOnnBlank are written in yellow

        Dim MessageCellRow As Integer
        Dim MessageCellColumn As Integer
        Dim SkipWarning As Boolean = False
        Dim Names As Microsoft.Office.Interop.Excel.Names = Nothing
        Dim ExistingNamedRange As Microsoft.Office.Interop.Excel.Name = Nothing
        ' Maps DataName to its header range. It is used to skip fields that already have a column
        ' and is released in the outer Finally.
        Dim ExistingHeaders As New Dictionary(Of String, Microsoft.Office.Interop.Excel.Range)
        ' Rightmost column seen among existing headers. New columns are inserted just after it, so
        ' with headers in columns 2 and 3 the first new field lands in column 4.
        Dim MaxHeaderColumn As Integer = 0
        Dim FirstMessageCell As Microsoft.Office.Interop.Excel.Range = Nothing

        Try

            Names = WksData.Names

            ' Names scoped to the Data sheet come back prefixed with the sheet name. The prefix is
            ' stripped to get the step's DataName.
            For Each ExistingNamedRange In Names
                Dim CurrentRange As Microsoft.Office.Interop.Excel.Range = Nothing
                Try

                    ' Only header names and the message name matter here. Any other name on the
                    ' sheet is left alone.
                    If ExistingNamedRange.Name.StartsWith("Data!Header") Then

                        Dim FieldName As String = ExistingNamedRange.Name.Replace("Data!Header", "")

                        ' A name whose column was deleted refers to #REF. It is removed and not
                        ' counted as an existing header.
                        If CStr(ExistingNamedRange.RefersTo).Contains("#REF") Then
                            ExistingNamedRange.Delete()
                            Continue For
                        End If

                        CurrentRange = ExistingNamedRange.RefersToRange

                        ' The column is counted before deciding whether it will be deleted.
                        If CurrentRange.Column > MaxHeaderColumn Then MaxHeaderColumn = CurrentRange.Column
                        ' Dictionary.Add throws on a repeated DataName. The per-name Catch below
                        ' then moves on to the next name.
                        ExistingHeaders.Add(FieldName, CurrentRange)

                        Dim CurrentFieldStep = (From b In FunctionStepsList Where b.DataName = FieldName).Select(Function(b) b).SingleOrDefault

                        ' A column is deleted when its field is no longer in the step list or is
                        ' no longer a data field. SingleOrDefault throws if two steps share the
                        ' DataName, and the outer Catch then skips that name.
                        If CurrentFieldStep Is Nothing OrElse CurrentFieldStep.IsDataField = False Then

                            'Deletes all not found parameters and parameters which should no longer be fields, unless they have to keep the label

                            Dim WksRangeToBeDeleted As Microsoft.Office.Interop.Excel.Range = Nothing
                            Try
                                ' The whole sheet column is removed, including every data row
                                ' under the header. Its name then refers to #REF and is cleaned up
                                ' on the next scan.
                                WksRangeToBeDeleted = CurrentRange.EntireColumn
                                WksRangeToBeDeleted.Delete()

                            Catch ex As Exception
                                'Ignores errors when deleting non existing columns

                            Finally
                                Utility.ReleaseComObject(WksRangeToBeDeleted)

                            End Try

                            ' A deleted column must not be treated as a live header for the rest
                            ' of this iteration.
                            Continue For

                        End If

                    ElseIf ExistingNamedRange.Name = "Data!MessageFromSAP" Then
                        'Unless it is the message field, then deletion is not necessary because the messages will always be written
                        CurrentRange = ExistingNamedRange.RefersToRange
                        ' The message cell's row becomes the header row for every column inserted
                        ' below. A non-zero MessageCellRow also suppresses creating a second
                        ' message column.
                        MessageCellColumn = CurrentRange.Column
                        MessageCellRow = CurrentRange.Row
                        FirstMessageCell = CurrentRange

                    End If

                Catch ex As Exception
                    ' Any failure on one name only releases that name's COM object, and the scan
                    ' continues with the next name.
                    Utility.ReleaseComObject(ExistingNamedRange)

                End Try

            Next

            'Adds messagecell if not yet present

            If MessageCellRow = 0 Then

                ' MessageCellRow still 0 means no MessageFromSAP name was found. A new column 1 is
                ' then inserted, which shifts every existing column one place right.
                Dim InsertCell As Microsoft.Office.Interop.Excel.Range = Nothing
                Dim InsertRange As Microsoft.Office.Interop.Excel.Range = Nothing
                Dim InsertInterior As Microsoft.Office.Interop.Excel.Interior = Nothing

                Try

                    'Messagecoumn is first column
                    InsertCell = ExcelHelper.Cell(WksData, 1, 1)
                    InsertRange = InsertCell.EntireColumn
                    InsertRange.Insert()

                    ' The message header goes in DEFAULTHEADERROW of the new first column.
                    FirstMessageCell = ExcelHelper.Cell(WksData, DEFAULTHEADERROW, 1)
                    FirstMessageCell.Value = "Message from upload to SAP"
                    ' Registers the sheet-scoped name that the scan above and RunSelection look
                    ' for, so later runs reuse this column.
                    ExistingNamedRange = Names.Add("Data!MessageFromSAP", FirstMessageCell)
                    MessageCellRow = FirstMessageCell.Row

                    ''Set interior to red
                    InsertInterior = FirstMessageCell.Interior
                    ' Red, per the comment above. Errors in this block are swallowed, so a failure
                    ' leaves the sheet without a message name.
                    InsertInterior.ColorIndex = 3

                Catch ex As Exception

                Finally
                    Utility.ReleaseComObject(InsertInterior)
                    Utility.ReleaseComObject(InsertRange)
                    Utility.ReleaseComObject(InsertCell)

                End Try

            End If

            'Next loop through all fieldsteps - if the range is not there, make a new column to the right with the fieldname
            'if we are regenerating all the fieldnames will not exist because the old parameters were all deleted
            For X = 0 To FunctionStepsList.Count - 1

                ' Steps are visited in list order, so new columns appear left to right in the same
                ' order as the step table.
                Dim FunctionStepLine As FunctionStepLine = FunctionStepsList(X)

                ' A column is added only for data fields that are not skipped, not fixed, and not
                ' already present. ExistingHeaders is looked up by DataName.
                If FunctionStepLine.IsDataField = True And FunctionStepLine.Skip = False And ExistingHeaders.ContainsKey(FunctionStepLine.DataName) = False _
                    And FunctionStepLine.IsFixedValue = False Then

                    Dim InsertCell As Microsoft.Office.Interop.Excel.Range = Nothing
                    Dim InsertRange As Microsoft.Office.Interop.Excel.Range = Nothing
                    Dim InsertHeaderCell As Microsoft.Office.Interop.Excel.Range = Nothing
                    Dim InsertInterior As Microsoft.Office.Interop.Excel.Interior = Nothing

                    Try

                        ' Inserting at MaxHeaderColumn + 1 shifts that column right. The Insert
                        ' range follows the shifted cells, so InsertRange.Column - 1 below
                        ' addresses the new, empty column.
                        InsertCell = ExcelHelper.Cell(WksData, 1, MaxHeaderColumn + 1)
                        InsertRange = InsertCell.EntireColumn
                        InsertRange.Insert()

                        'Write FunctionStepname and text to data!Header..

                        InsertHeaderCell = ExcelHelper.Cell(WksData, MessageCellRow, InsertRange.Column - 1)
                        ' The header shows the field name and its text on two lines of the same
                        ' cell.
                        InsertHeaderCell.Value = FunctionStepLine.FieldName & vbLf & FunctionStepLine.Text
                        ' The sheet-scoped name lets later scans recognise this column. It also
                        ' lets RunSelection find it through "Header" & DataName.
                        ExistingNamedRange = Names.Add("Data!Header" & FunctionStepLine.DataName, InsertHeaderCell)

                        ' Keeps the next insert to the right of this one. With MaxHeaderColumn 3,
                        ' the first new field goes to column 4 and the second to column 5.
                        MaxHeaderColumn += 1

                        ''Set interior to yellow if skiponblank
                        InsertInterior = InsertHeaderCell.Interior
                        ' SkipIfEmpty fields get a yellow header and set SkipWarning. Other fields
                        ' get color index 4. Only columns inserted in this run can set the
                        ' warning.
                        If FunctionStepLine.SkipIfEmpty = True Then
                            InsertInterior.ColorIndex = 6
                            SkipWarning = True
                        Else
                            InsertInterior.ColorIndex = 4
                        End If

                    Catch ex As Exception


                    Finally
                        Utility.ReleaseComObject(InsertInterior)
                        Utility.ReleaseComObject(InsertHeaderCell)
                        Utility.ReleaseComObject(InsertRange)
                        Utility.ReleaseComObject(InsertCell)

                    End Try

                End If

            Next

            'Write headers alongwise
            Dim WksCell As Microsoft.Office.Interop.Excel.Range = Nothing
            Dim WksCell2 As Microsoft.Office.Interop.Excel.Range = Nothing
            Try
                ' RegenerateAll False is the template-creation path, which asks for a description
                ' and offers to save the workbook.
                If RegenerateAll = False Then

                    ' An empty step list makes First throw here. The error is passed on to the
                    ' caller, so then no description is written and nothing is saved.
                    Dim UsersHeaderText As String = InputBox("Please enter a description for this template", , FunctionStepsList.First.IsFixedValue & " enter your own description here")

                    WksCell = WksData.Range(HEADER1_CELL)
                    ' The description goes into A1 of the Data sheet. It is also reused below as
                    ' the suggested file name.
                    WksCell.Value = UsersHeaderText

                    If SkipWarning Then
                        WksCell2 = WksData.Range(HEADER2_CELL)
                        WksCell2.Value = "Fields with yellow header will remain unchanged in SAP if left blank in this file."

                    End If

                    ' The dialog is only configured here. Nothing is saved unless the user
                    ' confirms it.
                    Dim SaveFileDialog = New SaveFileDialog()
                    SaveFileDialog.AddExtension = True
                    SaveFileDialog.DefaultExt = ".xlsx"
                    ' Each character the file system forbids in a name becomes a space, and the
                    ' result is trimmed, so "Orders: Q1" is suggested as "Orders  Q1".
                    For Each c In Path.GetInvalidFileNameChars
                        UsersHeaderText = UsersHeaderText.Replace(c, " ").Trim
                    Next
                    SaveFileDialog.FileName = UsersHeaderText
                    SaveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
                    ' When the stored default save directory does not pass this check, the user's
                    ' personal documents folder is stored first, so InitialDirectory below reads a
                    ' real folder.
                    If Globals.ThisAddIn.UserSettings(UserSettings.Key.DefaultSaveDirectory) = False Then _
                        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.DefaultSaveDirectory, Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                    SaveFileDialog.InitialDirectory = Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.DefaultSaveDirectory)
                    SaveFileDialog.OverwritePrompt = True
                    SaveFileDialog.Title = "Save As"

                    ' Saves in xlsx format only on OK and remembers that folder for the next save.
                    ' Cancel leaves the workbook unsaved.
                    If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                        Wb.SaveAs(SaveFileDialog.FileName, XlFileFormat.xlOpenXMLWorkbook)
                        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.DefaultSaveDirectory, Path.GetDirectoryName(SaveFileDialog.FileName))
                    End If

                Else

                    ' The regenerate path asks for a description and writes the warning, but never
                    ' saves.
                    Dim UsersHeaderText As String = InputBox("Please enter a description for this recording", , FunctionStepsList.First.IsFixedValue & " enter your own description here")
                    WksCell = WksData.Range(HEADER1_CELL)
                    WksCell.Value = UsersHeaderText

                    If SkipWarning Then
                        WksCell2 = WksData.Range(HEADER2_CELL)
                        WksCell2.Value = "Fields with yellow header will remain unchanged in SAP if left blank in this file."

                    End If

                End If

            Catch ex As Exception
                Throw ex
            Finally
                Utility.ReleaseComObject(WksCell2)
                Utility.ReleaseComObject(WksCell)

            End Try

        Catch ex As Exception
            Throw ex

        Finally
            ' Releases the last name object the method held, the sheet's Names collection, and
            ' every header range collected in the scan.
            Utility.ReleaseComObject(ExistingNamedRange)
            Utility.ReleaseComObject(Names)

            For Each Entry In ExistingHeaders
                Utility.ReleaseComObject(Entry.Value)
            Next

        End Try


    End Sub

    ''' <summary>
    ''' Uploads the selected rows. Without loop steps, each selected row is one dataset. With loop
    ''' steps, consecutive rows whose HeaderKey cells are equal form one dataset, and every extra
    ''' row adds cloned loop steps. A dataset is sent when the next one starts, and the last one is
    ''' sent after the loop. Each RFC result lands on the first row of its dataset.
    ''' </summary>
    Public Sub RunSelection()

        Dim sel As Microsoft.Office.Interop.Excel.Range
        Dim SAPRFCClient As SAP_RFC_clientNETCon
        Dim MessageColumn As Integer
        ' Starts at 0, so the first selected cell always opens a new row. Later cells in the same
        ' row are skipped.
        Dim CurrentRow As Double
        Dim SelItem As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim ProgressForm As FormProgress
        ' First row of the dataset being collected. Its message cell receives the status of that
        ' dataset's call.
        Dim DataSetRow As Double
        Dim SelectionItems As Microsoft.Office.Interop.Excel.Range

        Try
            Try
                ' If the selection is not a cell range, the assignment fails and is reported as an
                ' invalid selection.
                sel = App.Selection

            Catch ex As Exception
                Throw New Exception("You have not selected a valid range for upload", ex)

            End Try

            'Determine the column number of the messagecolumn
            Dim MessageCell As Microsoft.Office.Interop.Excel.Range = Nothing
            Try
                ' The plain name resolves to the sheet-scoped "Data!MessageFromSAP" created by
                ' WriteDataHeaders. Only its column is kept, because each row gets its own message
                ' cell.
                MessageCell = WksData.Range("MessageFromSAP")
                MessageColumn = MessageCell.Column

            Catch ex As Exception
                Throw New Exception("Not able to find the column for messages", ex)

            Finally
                Utility.ReleaseComObject(MessageCell)

            End Try

            'Make SAP connection
            Try
                Dim LoginDialog = New LoginFormNETCon()
                ' The login dialog is modal. Aborting it ends the upload before any progress form
                ' or RFC is created.
                LoginDialog.ShowDialog()
                If LoginDialog.LoginAborted = True Then
                    App.Interactive = True
                    Return
                End If

                Dim SAPDestination As SAP.Middleware.Connector.RfcDestination
                ' The destination chosen in the dialog is turned into connector parameters by the
                ' add-in's stored configuration, and one client is shared by every call in this
                ' run.
                SAPDestination = SAP.Middleware.Connector.RfcDestinationManager.GetDestination(Globals.ThisAddIn.SAPDestinationConfigurationNETCon.GetParameters(LoginDialog.DestinationName))
                SAPRFCClient = New SAP_RFC_clientNETCon(SAPDestination)

            Catch ex As Exception
                Throw New Exception("Error in SAP connection", ex)

            End Try

            'Make progress screen
            SelectionItems = sel.Rows
            ' The progress total is the number of rows in the selection.
            ProgressForm = New FormProgress(SelectionItems.Count)
            Utility.ReleaseComObject(SelectionItems)

            'Show the progressbar. Use .Show() - will show the form but will not block the thread of the code
            ProgressForm.Show()

            'Make sure the operating system has time to draw the progressbar
            'This is another way to reserve processor time
            'You can use this to make sure the form is painted
            Try

                ' Lets the progress form paint before the first, possibly slow, cell access.
                System.Windows.Forms.Application.DoEvents()

                CurrentRow = 0
                ' A fresh step list ensures no values or loop clones from an earlier run reach the
                ' first dataset.
                ReadFunctionStepsList()

                Dim LoopsList As IEnumerable(Of Boolean) = (From b In FunctionStepsList Where b.LoopStart = True Select b.LoopStart)
                Dim HasLoops As Boolean
                Dim LoopStartList As New List(Of List(Of FunctionStepLine))

                If Not IsNothing(LoopsList) AndAlso LoopsList.Count > 0 Then HasLoops = True

                Dim CurrentRowEntry As String = String.Empty
                Dim PrevRowEntry As String = String.Empty
                Dim RowsToBeUploaded As Integer = 0

                'Create local loopstartlist
                If HasLoops = True Then
                    ' Builds one group per LoopStart step, holding clones of the steps from that
                    ' step up to but not including the next LoopEnd. For S0, S1(LoopStart), S2,
                    ' S3(LoopEnd), S4, group 0 is clones of S1 and S2.
                    Dim LoopNumber As Integer = -1
                    Dim IsLoopStart As Boolean = False

                    For Each OFunctionStepLine In FunctionStepsList
                        If OFunctionStepLine.LoopStart = True Then
                            IsLoopStart = True
                            LoopNumber = LoopNumber + 1
                            Dim NewLoopStartList As New List(Of FunctionStepLine)
                            LoopStartList.Add(NewLoopStartList)
                        End If

                        If OFunctionStepLine.LoopEnd = True Then IsLoopStart = False
                        If IsLoopStart = True Then LoopStartList(LoopNumber).Add(OFunctionStepLine.Clone)
                    Next

                End If

                ' Iterates every cell of the selection. The row check below makes a multi-column
                ' selection process each row once.
                For Each SelItem In sel

                    If SelItem.Row <> CurrentRow Then

                        'Checks if the form was closed and aborts if yes
                        If ProgressForm.Abort = True Then ProgressForm.Close() : Return

                        CurrentRow = SelItem.Row
                        ' The row key is rebuilt for each row and compared with the previous row's
                        ' key.
                        CurrentRowEntry = ""

                        If HasLoops = True Then

                            'Update function stepfield values from the cells to which the line is now pointing
                            Try
                                ' Concatenates the values of the HeaderKey columns in this row,
                                ' each preceded by "#|#". Keys 1000 and A give "#|#1000#|#A", and
                                ' an equal key on the next row continues the same dataset.
                                For Each FunctionStepLine In FunctionStepsList
                                    If FunctionStepLine.HeaderKey = True Then
                                        Dim DataRange As Microsoft.Office.Interop.Excel.Range = Nothing
                                        Dim DataCell As Microsoft.Office.Interop.Excel.Range = Nothing
                                        Try

                                            'Gets the datacolumn for the rowfield
                                            Try
                                                ' The column is looked up first by DataName, then by
                                                ' the sheet-scoped "Header" & DataName. If both
                                                ' fail, the user is told and the whole run ends; the
                                                ' outer Finally still closes the progress form.
                                                DataRange = WksData.Range(FunctionStepLine.DataName)
                                            Catch ex As Exception
                                                Try
                                                    DataRange = WksData.Range("Header" & FunctionStepLine.DataName)
                                                Catch ex2 As Exception
                                                    MsgBox("Not able to find data column with header name " & FunctionStepLine.DataName, MsgBoxStyle.Critical)
                                                    Return
                                                End Try
                                            End Try

                                            ' Reads the cell at the intersection of the current
                                            ' row and the field's column.
                                            DataCell = ExcelHelper.Cell(WksData, CurrentRow, DataRange.Column)

                                            CurrentRowEntry = CurrentRowEntry & "#|#" & ExcelHelper.ValueString(DataCell)

                                        Catch ex As Exception
                                            Throw ex
                                        Finally
                                            Utility.ReleaseComObject(DataCell)
                                            Utility.ReleaseComObject(DataRange)
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                Throw ex
                            Finally
                                ' The current selection cell is released once the row key has been
                                ' read.
                                Utility.ReleaseComObject(SelItem)

                            End Try

                        End If

                        'Checks if values of datasets have changed during loops
                        If (HasLoops = False Or CurrentRowEntry <> PrevRowEntry) And CurrentRow <> sel.Row Then

                            'If yes - executes the function
                            Dim MessageCellCombo As Microsoft.Office.Interop.Excel.Range = Nothing
                            ' A new dataset on any row other than the first selected row means the
                            ' previous dataset is complete, so it is sent before its step values
                            ' are overwritten. Its status goes to the message cell in DataSetRow.
                            Try
                                MessageCellCombo = ExcelHelper.Cell(WksData, DataSetRow, MessageColumn)
                                ' The same list object is passed to the call and is only reloaded
                                ' after the wait below ends.
                                SAPRFCClient.CallRFCAsynch(FunctionStepsList, MessageCellCombo, AddressOf CallRFCCompletedHandler)

                                ' Pumps Windows messages so Excel and the progress form stay
                                ' responsive until the completion handler clears the flag.
                                BackgroundWorkWait = True
                                While BackgroundWorkWait = True
                                    System.Windows.Forms.Application.DoEvents()
                                End While

                            Catch ex As Exception
                                Throw ex
                            End Try
                            ' Advances the progress bar by the rows of the dataset just sent and
                            ' starts counting the next dataset.
                            ProgressForm.AddRowFinished(RowsToBeUploaded)
                            RowsToBeUploaded = 0
                        End If

                        'Writes the info from the selection to the function steps, depending on hasloops or not

                        If HasLoops = False Or CurrentRowEntry <> PrevRowEntry Then

                            ' Reloading the list drops the loop clones and values of the previous
                            ' dataset before this row fills it.
                            Try

                                ReadFunctionStepsList()
                                DataSetRow = CurrentRow

                                For Each FunctionStepLine In FunctionStepsList

                                    ' Fixed, skipped and non-data steps keep their values from the
                                    ' step table.
                                    If FunctionStepLine.IsDataField = True And FunctionStepLine.Skip = False And FunctionStepLine.IsFixedValue = False Then

                                        Dim DataRange As Microsoft.Office.Interop.Excel.Range = Nothing
                                        Dim DataCell As Microsoft.Office.Interop.Excel.Range = Nothing

                                        Try

                                            'Gets the datacolumn for the rowfield
                                            Try
                                                DataRange = WksData.Range(FunctionStepLine.DataName)
                                            Catch ex As Exception
                                                Try
                                                    DataRange = WksData.Range("Header" & FunctionStepLine.DataName)
                                                Catch ex2 As Exception
                                                    MsgBox("Not able to find data column with header name " & FunctionStepLine.DataName, MsgBoxStyle.Critical)
                                                    Return
                                                End Try
                                            End Try

                                            DataCell = ExcelHelper.Cell(WksData, CurrentRow, DataRange.Column)

                                            ' A date cell is sent as yyyyMMdd text, and any other
                                            ' value as its string form.
                                            If TypeOf DataCell.Value Is Date Then
                                                FunctionStepLine.Value = ExcelHelper.ValueDate(DataCell).Value.ToString("yyyyMMdd")
                                            Else
                                                FunctionStepLine.Value = ExcelHelper.ValueString(DataCell)
                                            End If

                                        Catch ex As Exception
                                            Throw ex
                                        Finally
                                            Utility.ReleaseComObject(DataCell)
                                            Utility.ReleaseComObject(DataRange)

                                        End Try

                                    End If

                                Next

                            Catch ex As Exception
                                Throw ex
                            Finally
                                Utility.ReleaseComObject(SelItem)

                            End Try

                            RowsToBeUploaded = RowsToBeUploaded + 1

                        Else

                            'No new dataset
                            'The rowsused of the functionsteps are updated. The rowsused of the functionsteps being copied are found in the loop start list
                            Dim LoopNumber As Integer = -1
                            ' An extra row of the same dataset inserts clones of loop group n
                            ' before the n-th LoopEnd step and fills them from this row.
                            ' LoopNumber restarts at -1 for each row, so groups and LoopEnd steps
                            ' pair up in order.
                            Try
                                Dim StepIndex As Integer = 1
                                ' Count grows as clones are inserted, so the loop ends only after
                                ' the enlarged list has been walked. Scanning starts at index 1,
                                ' so step 0 is never treated as a LoopEnd.
                                While StepIndex <> FunctionStepsList.Count

                                    If FunctionStepsList(StepIndex).LoopEnd = True Then

                                        LoopNumber = LoopNumber + 1

                                        For Each LoopStepLine In LoopStartList(LoopNumber)

                                            Dim FunctionStepLine As FunctionStepLine = LoopStepLine.Clone
                                            ' Inserting at StepIndex puts the clone just before
                                            ' the LoopEnd step, which moves one place further
                                            ' down.
                                            FunctionStepsList.Insert(StepIndex, FunctionStepLine)

                                            If FunctionStepLine.IsDataField = True And FunctionStepLine.Skip = False And FunctionStepLine.IsFixedValue = False Then

                                                Dim DataRange As Microsoft.Office.Interop.Excel.Range = Nothing
                                                Dim DataCell As Microsoft.Office.Interop.Excel.Range = Nothing

                                                Try

                                                    'Gets the datacolumn for the rowfield
                                                    Try
                                                        DataRange = WksData.Range(FunctionStepLine.DataName)
                                                    Catch ex As Exception
                                                        Try
                                                            DataRange = WksData.Range("Header" & FunctionStepLine.DataName)
                                                        Catch ex2 As Exception
                                                            MsgBox("Not able to find data column with header name " & FunctionStepLine.DataName, MsgBoxStyle.Critical)
                                                            Return
                                                        End Try
                                                    End Try

                                                    DataCell = ExcelHelper.Cell(WksData, CurrentRow, DataRange.Column)

                                                    If TypeOf DataCell.Value Is Date Then
                                                        FunctionStepLine.Value = ExcelHelper.ValueDate(DataCell).Value.ToString("yyyyMMdd")
                                                    Else
                                                        FunctionStepLine.Value = ExcelHelper.ValueString(DataCell)
                                                    End If

                                                Catch ex As Exception
                                                    Throw ex

                                                Finally
                                                    Utility.ReleaseComObject(DataCell)
                                                    Utility.ReleaseComObject(DataRange)

                                                End Try

                                            End If

                                            ' Steps past the inserted clone. For [S0, S1, S2,
                                            ' S3(LoopEnd), S4] with group [S1, S2], the clones go
                                            ' to indexes 3 and 4 and StepIndex becomes 5, the
                                            ' shifted S3.
                                            StepIndex = StepIndex + 1

                                        Next

                                    End If

                                    ' Moves past the current step. In the example, the step after
                                    ' S3 is S4 at index 6, so S3 is handled once per row.
                                    StepIndex = StepIndex + 1
                                End While

                            Catch ex As Exception
                                Throw ex

                            Finally
                                Utility.ReleaseComObject(SelItem)

                            End Try

                            RowsToBeUploaded = RowsToBeUploaded + 1

                        End If

                        ' The key is remembered for the next row's comparison. Without loops both
                        ' keys stay empty.
                        PrevRowEntry = CurrentRowEntry
                    End If
                Next


                Dim MessageCellOneRow As Microsoft.Office.Interop.Excel.Range = Nothing
                Try

                    ' After the last row, the dataset still being collected is sent, with its
                    ' status written on its own first row.
                    MessageCellOneRow = ExcelHelper.Cell(WksData, DataSetRow, MessageColumn)
                    SAPRFCClient.CallRFCAsynch(FunctionStepsList, MessageCellOneRow, AddressOf CallRFCCompletedHandler)

                    BackgroundWorkWait = True
                    While BackgroundWorkWait = True
                        System.Windows.Forms.Application.DoEvents()
                    End While

                Catch ex As Exception

                    Throw ex
                End Try
                ProgressForm.AddRowFinished(RowsToBeUploaded)

            Catch ex As Exception
                Throw ex

            Finally
                Try
                    ' The completion handler selects each message cell, so the original selection
                    ' is restored afterwards. A failure to restore it is ignored.
                    sel.Select()

                Catch ex As Exception

                End Try

                App.Interactive = True

                Utility.ReleaseComObject(SelItem)
                Utility.ReleaseComObject(sel)

                ' Reloads the list so the handler keeps no upload values or loop clones after the
                ' run.
                ReadFunctionStepsList()

                ' The progress form may already have been closed by an abort or by the user.
                If ProgressForm.IsDisposed = False Then ProgressForm.Close()

            End Try

        Catch ex As Exception

            Throw ex

        Finally
            App.Interactive = True

        End Try

    End Sub

    ''' <summary>
    ''' Runs when an asynchronous RFC finishes. It writes the status into the message cell given to
    ''' CallRFCAsynch, then writes GetValue results into the same row of their data columns.
    ''' </summary>
    Private Sub CallRFCCompletedHandler(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

        Dim Result As RFCResult = e.Result
        Dim InteriorCell As Microsoft.Office.Interop.Excel.Interior = Nothing

        Dim RowNumber As Double

        Try

            'Writes the messagecell
            RowNumber = Result.TargetMessageCell.Row
            ' Selecting the cell brings each result into view as the upload proceeds.
            Result.TargetMessageCell.Select()
            Result.TargetMessageCell.Value = Result.ExceptionText

            InteriorCell = Result.TargetMessageCell.Interior

            ' Errors keep the exception text on a red cell. Success replaces the text with a fixed
            ' message on color index 4.
            If Result.ExceptionRaised = True Then
                Result.TargetMessageCell.Value = Result.ExceptionText
                InteriorCell.ColorIndex = 3
            Else
                Result.TargetMessageCell.Value = "SAP RFC Call completed"
                InteriorCell.ColorIndex = 4
            End If


        Catch ex As Exception
            ' A rethrow here skips the Finally of the second block, so the flag is cleared first
            ' to stop RunSelection waiting forever.
            BackgroundWorkWait = False
            Throw ex
        Finally
            Utility.ReleaseComObject(InteriorCell)
            ' The message cell was handed in by RunSelection and is released here once written.
            Utility.ReleaseComObject(Result.TargetMessageCell)

        End Try


        'If RFC gives a returnvalue for the function step. Return values are put to the excelsheet if they are not null. The ActionType = GetValue: This means the
        '  result is written to the data column of the field

        Try
            ' Only steps marked GetValue are written back. A Nothing result writes nothing
            ' further.
            If Not Result.Result Is Nothing Then

                For Each ReturnFunctionStep As FunctionStepLine In Result.Result

                    If ReturnFunctionStep.ActionType = "GetValue" Then

                        Dim DataRange As Microsoft.Office.Interop.Excel.Range = Nothing
                        Dim DataCell As Microsoft.Office.Interop.Excel.Range = Nothing

                        Try
                            Try
                                ' Same two-name lookup as RunSelection, but without a message box,
                                ' so a second failure throws.
                                DataRange = WksData.Range(ReturnFunctionStep.DataName)
                            Catch ex As Exception
                                DataRange = WksData.Range("Header" & ReturnFunctionStep.DataName)
                            End Try
                            ' RowNumber is the message cell's row, which is the first row of the
                            ' dataset.
                            DataCell = ExcelHelper.Cell(WksData, RowNumber, DataRange.Column)

                            ' Type "D" values are converted with CDate, which follows the current
                            ' culture. Any other type is written unchanged.
                            Select Case ReturnFunctionStep.AssociatedType
                                Case "D"
                                    DataCell.Value = CDate(ReturnFunctionStep.Value)
                                Case Else
                                    DataCell.Value = ReturnFunctionStep.Value

                            End Select

                        Catch ex As Exception
                            Throw ex

                        Finally
                            Utility.ReleaseComObject(DataCell)
                            Utility.ReleaseComObject(DataRange)

                        End Try

                    End If

                Next

            End If

        Catch ex As Exception
            Throw ex

        Finally
            ' Clearing the flag ends RunSelection's wait loop, whether or not writing the return
            ' values succeeded.
            BackgroundWorkWait = False

        End Try

    End Sub

    ''' <summary>
    ''' Adopts the caller's list as the working list and writes it to the step sheet.
    ''' </summary>
    Public Sub WriteFunctionSteps(ByVal FunctionStepsList As List(Of FunctionStepLine))

        Me.FunctionStepsList = FunctionStepsList
        WriteFunctionSteps()
    End Sub

    ''' <summary>
    ''' Opens a fresh template through CallTransactionWorkbookHandler.OpenNew and treats the last
    ''' entry of the add-in's WorkbooksCallTransaction collection as that new workbook. Its Data
    ''' sheet replaces this one, and the headers are rebuilt with RegenerateAll True, so nothing is
    ''' saved. DisplayAlerts is off so the sheet deletion is not confirmed by the user.
    ''' </summary>
    Public Sub RegenerateDataSheet()

        'First open a new sheet
        Try
            App.DisplayAlerts = False
            CallTransactionWorkbookHandler.OpenNew()
            Dim SourceWorksheet As Microsoft.Office.Interop.Excel.Worksheet = Globals.ThisAddIn.WorkbooksCallTransaction.Last.Value.GetDataSheetTemplate

            ' Renaming frees the name "Data", so the copied sheet keeps that name and the lookup
            ' below finds it.
            WksData.Name = "OldDataSheet"
            ' The copy is placed in front of the step list sheet.
            SourceWorksheet.Copy(WksFunctionStepList)
            WksData.Delete()
            Utility.ReleaseComObject(WksData)

            WksData = Worksheets(SHEETNAME_DATA)

            ' Closes the temporary template workbook through its key once its sheet has been
            ' copied.
            Globals.ThisAddIn.WorkbooksCallTransaction.Last.Key.Close()
            WriteDataHeaders(True)

        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error regenerating the data sheet. " & ex.Message)

        Finally
            ' Restored even when regeneration failed, because the failure is only logged.
            App.DisplayAlerts = True

        End Try

    End Sub

    ''' <summary>
    ''' The editor receives an empty list when no steps were read. The sheet is rewritten only if
    ''' the user accepts the changes.
    ''' </summary>
    Public Sub ShowEditScreen()

        Dim F As New FormFunctionSteps(If(FunctionStepsList, New List(Of FunctionStepLine)))
        F.ShowDialog()
        If F.ChangesAccepted Then WriteFunctionSteps(F.FunctionStepsList)

    End Sub

    'Shows the SAP RFC ribbon group while the workbook is active and hides it otherwise

    Private Sub Wb_Activate()
        Globals.Ribbons.Ribbon1.GroupRFC.Visible = True
    End Sub

    Private Sub Wb_Deactivate()
        Globals.Ribbons.Ribbon1.GroupRFC.Visible = False
    End Sub


    ''' <summary>
    ''' Opens the template from the add-in's base directory. A failure is logged and not rethrown,
    ''' so callers cannot tell whether a workbook was opened.
    ''' </summary>
    Public Shared Sub OpenNew()

        Try
            Globals.ThisAddIn.Workbooks.Open(Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, FILENAME_TEMPLATE), , True)
        Catch ex As Exception
            Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.FileError, "Cannot open " & FILENAME_TEMPLATE & " . " & ex.Message)
        End Try

    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Guards against repeated cleanup. It is set after the first call whatever happens inside.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Removes handlers and forces two collect-and-finalize passes, then releases the cached
        ' sheet, name and workbook references.
        If Not disposedValue Then

            RemoveEventHandlers()
            ' The second pass collects objects whose finalizers ran during the first.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()

            Utility.ReleaseComObject(WksData)
            Utility.ReleaseComObject(WksFunctionStepList)
            Utility.ReleaseComObject(WksParameters)
            Utility.ReleaseComObject(NamedRanges)
            Utility.ReleaseComObject(Worksheets)
            Utility.ReleaseComObject(Wb)

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Cleanup is the same whether called from the constructor's failure paths or by the owner.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
