' Wraps an Excel workbook made from the upload template, which has Data, BDC, Info and Messages
' sheets, and drives both its editing and its row-by-row upload. The constructor finds the sheets
' and the named cells on the Info sheet, loads the BDC sheet into BDCList, hides the helper sheets
' and adds event handlers; if any step fails, the error is logged, the object is disposed and the
' exception is rethrown. The edit screens follow one pattern: read a sheet into a list, let a form
' change it, write the list back, then call WriteDataHeaders so the Data sheet's columns match
' BDCList again. RunSelection copies each selected Data row into BDCList and starts an
' asynchronous transaction call. It then pumps messages until CallTransactionCompletedHandler has
' written the result into the row's message cell and cleared BackgroundWorkWait. Dispose releases
' the sheet, range, name and workbook references held in the fields.
Imports Microsoft.Office.Interop
Imports System.Data
Imports System.Reflection
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Linq

Partial Public Class CallTransactionWorkbookHandler
    Implements IDisposable


#Region "Members"

    ''' <summary>
    ''' File name of the template workbook. OpenNew opens it read-only from the add-in's base
    ''' directory, and RegenerateDataSheet copies its Data sheet.
    ''' </summary>
    Const FILENAME_TEMPLATE As String = "EasyUploadTemplate.xlsx"

    'Worksheets
    Const SHEETNAME_DATA As String = "Data"
    ''' <summary>
    ''' The constructor hides the BDC and Info sheets, makes Data visible and activates it, and
    ''' leaves the visibility of Messages unchanged.
    ''' </summary>
    Const SHEETNAME_BDC As String = "BDC"
    Const SHEETNAME_INFO As String = "Info"
    Const SHEETNAME_MESSAGES As String = "Messages"

    'Named ranges
    Const HEADER1_CELL As String = "A1"
    ''' <summary>
    ''' A1 and A2 are plain cell addresses. On the BDC and Messages sheets a non-empty A1 is what
    ''' decides whether there is a table to read. On the Data sheet A1 holds the user's description
    ''' and A2 the note about yellow headers.
    ''' </summary>
    Const HEADER2_CELL As String = "A2"
    ''' <summary>
    ''' The remaining constants are workbook names resolved through WksInfo.Range, so each must
    ''' exist and point to a cell, or the constructor fails.
    ''' </summary>
    Const RECORDEDDATE_CELL As String = "Recorded_date"
    Const RECORDEDBY_CELL As String = "Recorded_by"
    Const TRANSACTION_CELL As String = "Transaction"
    Const CHANGEDDATE_CELL As String = "Last_changed_date"
    Const CHANGEDBY_CELL As String = "Last_changed_by"
    Const OKMESSAGEID_CELL As String = "OK_Message_ID"
    Const SUPRESSMESSAGES_CELL As String = "Supress_Messages"

    ''' <summary>
    ''' Row used for the message header cell when WriteDataHeaders has to recreate it; headers of
    ''' newly inserted columns are then placed on the same row.
    ''' </summary>
    Const DEFAULTHEADERROW As Integer = 5


    ''' <summary>
    ''' Returns the Data sheet this handler holds. RegenerateDataSheet calls it on the handler of a
    ''' freshly opened template to get an untouched Data sheet to copy.
    ''' </summary>
    Public Function GetDataSheetTemplate() As Excel.Worksheet
        GetDataSheetTemplate = WksData
    End Function

    ''' <summary>
    ''' COM references resolved once in the constructor and released in Dispose; WriteDataHeaders
    ''' reassigns several of the Info ranges before it writes to them.
    ''' </summary>
    Private App As Excel.Application
    Private Wb As Excel.Workbook
    Private NamedRanges As Excel.Names
    Private Worksheets As Excel.Sheets
    Private WksData As Excel.Worksheet
    Private WksBDC As Excel.Worksheet
    Private WksInfo As Excel.Worksheet
    Private WksMessages As Excel.Worksheet
    Private RangeRecordedDate As Excel.Range
    Private RangeRecordedBy As Excel.Range
    Private RangeLastChangedDate As Excel.Range
    Private RangeLastChangedBy As Excel.Range
    Private RangeTransaction As Excel.Range
    Private RangeOKMessageID As Excel.Range
    Private RangeSupressMessages As Excel.Range

    ''' <summary>
    ''' Every constructor and regeneration failure is reported through this log.
    ''' </summary>
    Private ErrorLog As ErrorLog

    ''' <summary>
    ''' Rows of the BDC sheet as BDCLine objects. ReadBDC replaces the list only when BDC!A1 is
    ''' filled, so an empty sheet leaves whatever the list held before. RunSelection writes FVal
    ''' into the entries and, in loop mode, inserts cloned lines, which is why it reloads the list
    ''' from the sheet when it ends.
    ''' </summary>
    Private BDCList As List(Of BDCLine)
    ''' <summary>
    ''' Rows of the Messages sheet. The list is passed to the connection object during an upload,
    ''' and that object may add to it before it is written back.
    ''' </summary>
    Private MessageList As List(Of MessageLine)

    ''' <summary>
    ''' Set by CallTransactionCompletedHandler from the result's RetryInMs. After each call
    ''' RunSelection retries at most 6 times, sleeping RetryDelay milliseconds before each one.
    ''' </summary>
    Private Retry As Boolean = False
    Private RetryDelay As Integer

    ''' <summary>
    ''' Set to True just before each asynchronous call and cleared in the completion handler's
    ''' Finally. RunSelection loops on Application.DoEvents while it is True, so each call is
    ''' finished before the next one starts.
    ''' </summary>
    Private BackgroundWorkWait As Boolean

    ''' <summary>
    ''' Makes Dispose run its release steps only once; the constructor's failure paths also call
    ''' Dispose.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

#End Region

    ''' <summary>
    ''' Requires a workbook with the four named sheets and the seven Info names. On any failure, the
    ''' partly resolved references are released through Dispose before the exception is rethrown, so
    ''' a caller never gets a half-built handler.
    ''' </summary>
    Public Sub New(ByVal Wb As Excel.Workbook)

        ErrorLog = Globals.ThisAddIn.ErrorLog

        If (ErrorLog Is Nothing) Then
            ErrorLog.ShowMessageBoxAndWriteToLog("ContractFormHandler.New", ErrorLog.MessageClass.FileError, "Errorlog is missing. ")
            Me.Dispose()
            Throw New ApplicationException("Missing errorlog class")
        End If

        'Find worksheets
        Try

            '#########################################
            'May throw error
            '#########################################

            App = Wb.Application
            ' Me is needed because the parameter has the same name as the field.
            Me.Wb = Wb
            NamedRanges = Wb.Names
            Worksheets = Wb.Worksheets
            ' Looking up a sheet by a name that does not exist throws here; the error is logged as
            ' a file error.
            WksData = CType(Worksheets(SHEETNAME_DATA), Excel.Worksheet)
            WksBDC = CType(Worksheets(SHEETNAME_BDC), Excel.Worksheet)
            WksInfo = CType(Worksheets(SHEETNAME_INFO), Excel.Worksheet)
            WksMessages = CType(Worksheets(SHEETNAME_MESSAGES), Excel.Worksheet)

            ' Each name must resolve to a range; a missing workbook name throws and is reported as
            ' "Error identifying worksheets".
            RangeLastChangedBy = WksInfo.Range(CHANGEDBY_CELL)
            RangeLastChangedDate = WksInfo.Range(CHANGEDDATE_CELL)
            RangeOKMessageID = WksInfo.Range(OKMESSAGEID_CELL)
            RangeRecordedBy = WksInfo.Range(RECORDEDBY_CELL)
            RangeRecordedDate = WksInfo.Range(RECORDEDDATE_CELL)
            RangeSupressMessages = WksInfo.Range(SUPRESSMESSAGES_CELL)
            RangeTransaction = WksInfo.Range(TRANSACTION_CELL)

        Catch e As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(e.StackTrace, ErrorLog.MessageClass.FileError, "Error identifying worksheets. " & e.Message)
            Me.Dispose()
            Throw e
        End Try

        Try

            ' BDCList is filled before anything else, because WriteDataHeaders and the edit
            ' screens read it.
            ReadBDC()

            WksBDC.Visible = Excel.XlSheetVisibility.xlSheetHidden
            WksInfo.Visible = Excel.XlSheetVisibility.xlSheetHidden
            WksData.Visible = Excel.XlSheetVisibility.xlSheetVisible
            WksData.Activate()

            ' Resets Excel to events on, the default status bar and automatic calculation.
            App.EnableEvents = True
            App.StatusBar = False
            App.Calculation = Excel.XlCalculation.xlCalculationAutomatic

        Catch e As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(e.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error initializing application. " & e.Message)
            Me.Dispose()
            Throw e
        End Try

        Try

            ' Handlers are added last, after all references exist; Dispose removes them through
            ' RemoveEventHandlers.
            AddEventHandlers()

        Catch e As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(e.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error adding event handlers. " & e.Message)
            Me.Dispose()
            Throw e
        End Try

    End Sub

    ''' <summary>
    ''' Reads the BDC sheet through ExcelHelper.ReadTable and converts the table with
    ''' BDCLine.BDCDataTableToList. If A1 is empty nothing is read and BDCList keeps its old value,
    ''' or Nothing on first use.
    ''' </summary>
    Private Sub ReadBDC()

        If ExcelHelper.ValueString(WksBDC.Range(HEADER1_CELL)) <> String.Empty Then
            Dim Table As DataTable = ExcelHelper.ReadTable(WksBDC)
            BDCList = BDCLine.BDCDataTableToList(Table)
        End If

    End Sub

    ''' <summary>
    ''' Inverse of ReadBDC: turns BDCList into a DataTable and writes it over the BDC sheet. This
    ''' does not touch the Data sheet columns; callers run WriteDataHeaders for that.
    ''' </summary>
    Private Sub WriteBDC()

        Dim Table As DataTable
        Table = BDCLine.BDCListToDataTable(BDCList)
        ExcelHelper.WriteTable(WksBDC, Table)

    End Sub

    ''' <summary>
    ''' Same pattern as ReadBDC for the Messages sheet; an empty A1 leaves MessageList unchanged.
    ''' </summary>
    Private Sub ReadMessages()

        If ExcelHelper.ValueString(WksMessages.Range(HEADER1_CELL)) <> String.Empty Then
            Dim Table As DataTable = ExcelHelper.ReadTable(WksMessages)
            MessageList = MessageLine.MessageDataTableToList(Table)
        End If

    End Sub

    ''' <summary>
    ''' Before writing, the flags of rows that share Id and Number are made to agree. The success
    ''' and suppress flags only ever change from False to True here. For RetryDelay the first
    ''' non-blank value in list order wins. For example, if two rows with Id X and Number 5 have
    ''' delays "100" and "200", the first pass sets the second to "100", so both end as "100".
    ''' </summary>
    Private Sub WriteMessages()

        'First, update all the rows that the user has updated manually in true/false columns

        For Each Msg As MessageLine In MessageList
            If Msg.IsSuccessMessage Then
                For Each M2 As MessageLine In (From m As MessageLine In MessageList Where m.Id = Msg.Id And m.Number = Msg.Number And Not m.IsSuccessMessage)
                    M2.IsSuccessMessage = True
                Next
            End If
            If Msg.SupressMessage Then
                For Each M2 As MessageLine In (From m As MessageLine In MessageList Where m.Id = Msg.Id And m.Number = Msg.Number And Not m.SupressMessage)
                    M2.SupressMessage = True
                Next
            End If
            If Not String.IsNullOrWhiteSpace(Msg.RetryDelay) Then
                For Each M2 As MessageLine In (From m As MessageLine In MessageList Where m.Id = Msg.Id And m.Number = Msg.Number And Not m.RetryDelay = Msg.RetryDelay)
                    M2.RetryDelay = Msg.RetryDelay
                Next
            End If
        Next

        ' The whole sheet is rewritten from the list, so rows missing from the list disappear from
        ' the sheet.
        Dim Table As DataTable = MessageLine.MessageListToDataTable(MessageList)

        ExcelHelper.WriteTable(WksMessages, Table)

    End Sub

    ''' <summary>
    ''' The BDC sheet is read again first, so the form edits the current sheet content. After the
    ''' dialog closes, ReadBDC runs again: if the changes were rejected, this throws away any edits
    ''' the form made to BDCList in memory.
    ''' </summary>
    Public Sub ShowEditBDCScreen()

        ReadBDC()
        Dim F As New FormBDCTable(BDCList, False)
        F.ShowDialog()
        If F.ChangesAccepted Then
            WriteBDC()
            WriteDataHeaders()
            ' The last-changed stamp is set only when the recording date is an earlier day; edits
            ' on the day of recording leave it empty.
            If ExcelHelper.ValueDate(RangeRecordedDate).Value < Today() Then
                RangeLastChangedDate.Value = Today()
                RangeLastChangedBy.Value = Environment.UserName
            End If
        End If
        ReadBDC()

    End Sub

    ''' <summary>
    ''' Same flow as ShowEditBDCScreen, applied to the Messages sheet and MessageList.
    ''' </summary>
    Public Sub ShowEditMessageScreen()

        ReadMessages()

        Dim F As New FormMessageTable(MessageList)
        F.ShowDialog()
        If F.ChangesAccepted Then
            ' The form edits a sorted copy of the list; rows deleted there are only missing from that copy.
            WriteMessages(F.MessageTable)
            WriteDataHeaders()
            If ExcelHelper.ValueDate(RangeRecordedDate).Value < Today() Then
                RangeLastChangedDate.Value = Today()
                RangeLastChangedBy.Value = Environment.UserName
            End If
        End If
        ' Reloads MessageList from the sheet, so edits made in memory by a rejected dialog do not
        ' survive.
        ReadMessages()

    End Sub

    ''' <summary>
    ''' Brings the Data sheet columns in line with BDCList using sheet-level names: "HeaderN", where
    ''' N is a BDC LineNum, and "MessageFromSAP". It works in three passes: delete columns whose BDC
    ''' line no longer needs input, recreate the message column if it is missing, then insert a
    ''' column for each input line that has none. It finishes with the Info stamps, the description
    ''' and, for a new recording, saving. All errors are swallowed, so a failure in the middle
    ''' leaves the sheet partly updated without any message.
    ''' </summary>
    Public Sub WriteDataHeaders(Optional RegenerateAll As Boolean = False, Optional HeaderText As String = Nothing, Optional SaveAsFileName As String = Nothing)

        Dim DataNames As Excel.Names = Nothing
        Dim DataName As Excel.Name = Nothing
        Dim HeadersInSheet As New Dictionary(Of Integer, Excel.Range)
        Dim RangeMessageFromSAP As Excel.Range = Nothing

        ' Starts at 0; a row index still at 0 after the scan means the MessageFromSAP name was not
        ' found. The column index is kept up to date as columns are inserted to its left.
        Dim ColumnIndex_MessageFromSAP As Integer
        Dim RowIndex_MessageFromSAP As Integer
        ' Becomes True when any newly inserted header belongs to a SkipIfEmpty line; it adds the
        ' explanation in A2.
        Dim RemoveEmptyFields As Boolean = False

        Try
            'Read the data sheet variables
            DataNames = WksData.Names
            'Loop through named ranges in sheet
            '-----------------------------------
            For Each DataName In DataNames

                Dim HeaderRangeInSheet As Excel.Range = Nothing

                Try
                    ' Sheet-level names report their Name with the sheet prefix. For
                    ' "Data!Header12", LineNumber becomes 12. A suffix that is not numeric makes
                    ' CInt throw, and the name is then skipped through the inner Catch.
                    If DataName.Name.StartsWith("Data!Header") Then

                        Dim LineNumber As Integer = CInt(DataName.Name.Replace("Data!Header", ""))

                        'Some earlier version seems to have created entries that point to errors. Remove these
                        If CStr(DataName.RefersTo).Contains("#REF") Then
                            ' When Excel deletes the cells a name points to, the name is left
                            ' referring to #REF!. Such names are dropped instead of being recorded
                            ' as headers.
                            DataName.Delete()
                            Continue For
                        End If

                        'Add header to dictionary
                        'This dictionary is for lookups of variable sheet data. The sheet may have been manually changed, so
                        'whatever the name manager, including search ranges for offsets, this is where the header is.
                        '-------------------------------------------------------
                        HeaderRangeInSheet = DataName.RefersToRange

                        ' A second name with the same number throws on Add and falls into the
                        ' inner Catch, so that name is neither recorded nor checked.
                        HeadersInSheet.Add(LineNumber, HeaderRangeInSheet)

                        ' SingleOrDefault throws if two BDC lines share a LineNum; that name is
                        ' then skipped, and its column stays.
                        Dim BDCEntry As BDCLine = (From b As BDCLine In BDCList Where b.LineNum = LineNumber).SingleOrDefault()

                        ' The column goes when no BDC line has this number, or when the line is
                        ' not an input column: not dynamic, skipped, copied from another line, or
                        ' fixed. This is the exact opposite of the test in the insert pass below,
                        ' so a header survives only when that pass would have created it.
                        If BDCEntry Is Nothing OrElse Not BDCEntry.DynamicField OrElse BDCEntry.Skip OrElse Not String.IsNullOrWhiteSpace(BDCEntry.CopyFromLineNumber) OrElse BDCEntry.FixedValue Then
                            'Delete range, this is a record of the old or the current header
                            Dim ColumnRange As Excel.Range = Nothing
                            Try
                                ' Deleting the whole column shifts every column to its right one
                                ' place left. The range stays in HeadersInSheet, so the insert
                                ' pass will not recreate it.
                                ColumnRange = HeaderRangeInSheet.EntireColumn
                                ColumnRange.Delete()
                            Catch ex As Exception
                                'Keep column if unable to delete, usually happens when reshaping
                            Finally
                                Utility.ReleaseComObject(ColumnRange)
                            End Try
                        End If

                    ElseIf DataName.Name = "Data!MessageFromSAP" Then

                        'Locate pointers to important cells in sheet
                        '--------------------------------------------
                        HeaderRangeInSheet = DataName.RefersToRange
                        ' Kept so new input columns can be inserted directly before the message
                        ' column and on its header row.
                        ColumnIndex_MessageFromSAP = HeaderRangeInSheet.Column
                        RowIndex_MessageFromSAP = HeaderRangeInSheet.Row 'Header row index
                        RangeMessageFromSAP = HeaderRangeInSheet

                    End If
                Catch ex As Exception
                    ' The current name object is released, and the scan goes on with the next
                    ' name.
                    Utility.ReleaseComObject(DataName)
                    'Continue for
                End Try
            Next

            'Check if message field exists in sheet, it may have been deleted
            '-----------------------------------------------------------------
            If RowIndex_MessageFromSAP = 0 Then
                ' No message column exists. A new column A is inserted, which moves all existing
                ' columns one place right, and the header is placed at row DEFAULTHEADERROW,
                ' coloured red.
                Dim FirstCell As Excel.Range = Nothing
                Dim FirstColumn As Excel.Range = Nothing
                Dim MessageHeaderInterior As Excel.Interior = Nothing
                Try
                    'Add column at left
                    FirstCell = ExcelHelper.Cell(WksData, 1, 1)
                    FirstColumn = FirstCell.EntireColumn
                    FirstColumn.Insert()

                    'Name column again, should be easiest
                    RangeMessageFromSAP = ExcelHelper.Cell(WksData, DEFAULTHEADERROW, 1)
                    RangeMessageFromSAP.Value = "Message from upload to SAP"
                    ' Adding "Data!MessageFromSAP" through the sheet's Names makes it a
                    ' sheet-level name, in the same form the scan above looks for.
                    DataName = DataNames.Add("Data!MessageFromSAP", RangeMessageFromSAP)

                    ColumnIndex_MessageFromSAP = 1
                    RowIndex_MessageFromSAP = RangeMessageFromSAP.Row

                    MessageHeaderInterior = RangeMessageFromSAP.Interior
                    MessageHeaderInterior.ColorIndex = 3 'Red
                Catch ex As Exception
                    'Continue
                Finally
                    Utility.ReleaseComObject(MessageHeaderInterior)
                    Utility.ReleaseComObject(FirstColumn)
                    Utility.ReleaseComObject(FirstCell)
                End Try
            End If

            'Then check if header exists in sheet for each line in BDCList
            '==============================================================
            For Ln As Integer = 0 To BDCList.Count - 1
                Dim HeaderRangeInSheet As Excel.Range = Nothing
                Dim BDCEntry As BDCLine = BDCList(Ln)

                'If header exists in sheet then go to next BDC entry
                If BDCEntry.DynamicField And Not BDCEntry.Skip And Not HeadersInSheet.ContainsKey(BDCEntry.LineNum) And Not BDCEntry.FixedValue And String.IsNullOrWhiteSpace(BDCEntry.CopyFromLineNumber) Then

                    'Header does not exist in sheet: regenerate
                    '-------------------------------------------
                    Dim MessageColumnCell As Excel.Range = Nothing
                    Dim ColToBeInserted As Excel.Range = Nothing
                    Dim HeaderCell As Excel.Range = Nothing
                    Dim Interior As Excel.Interior = Nothing

                    Try
                        ' A row-1 cell is used only to reach the whole message column.
                        MessageColumnCell = ExcelHelper.Cell(WksData, 1, ColumnIndex_MessageFromSAP)

                        ColToBeInserted = MessageColumnCell.EntireColumn

                        ColToBeInserted.Insert()

                        ' The range object follows its cells when they shift right, so its Column
                        ' is one past the new blank column; subtracting 1 addresses the inserted
                        ' column.
                        HeaderCell = ExcelHelper.Cell(WksData, RowIndex_MessageFromSAP, ColToBeInserted.Column - 1)
                        'To allow header change, add Fnam in between
                        HeaderCell.Value = BDCEntry.FNam & Chr(10) & BDCEntry.Text
                        HeaderRangeInSheet = HeaderCell
                        DataName = DataNames.Add("Data!Header" & BDCEntry.LineNum, HeaderRangeInSheet)

                        ' Keeps the index on the message column, which has just moved one place
                        ' right.
                        ColumnIndex_MessageFromSAP += 1 'Move the indicator column 

                        Interior = HeaderCell.Interior
                        ' Yellow marks SkipIfEmpty fields, where a blank cell leaves the target
                        ' value unchanged; every other new header is green.
                        If BDCEntry.SkipIfEmpty Then
                            Interior.ColorIndex = 6 'Yellow
                            RemoveEmptyFields = True
                        Else
                            Interior.ColorIndex = 4 'Green
                        End If
                    Catch ex As Exception
                        'Probably data sheet does not exist anymore
                        'Do nothing
                    Finally
                        Utility.ReleaseComObject(Interior)
                        Utility.ReleaseComObject(HeaderCell)
                        Utility.ReleaseComObject(ColToBeInserted)
                        Utility.ReleaseComObject(MessageColumnCell)
                        'Do not release HeaderRangeinSheet
                    End Try
                End If
            Next

            Dim ValueRangeHeader1 As Excel.Range = Nothing
            Dim ValueRangeHeader2 As Excel.Range = Nothing
            Try
                RangeRecordedDate = WksInfo.Range(RECORDEDDATE_CELL)
                ' An empty recording date means this is a new recording. It stamps the date, the
                ' user and the transaction (the first BDC line's FNam), asks for a description and
                ' saves. An empty BDCList makes First throw, which the Catch below silently ends.
                If ExcelHelper.ValueDate(RangeRecordedDate) Is Nothing Then
                    RangeRecordedDate.Value = Today()
                    RangeRecordedBy = WksInfo.Range(RECORDEDBY_CELL)
                    RangeRecordedBy.Value = My.User.Name

                    RangeTransaction = WksInfo.Range(TRANSACTION_CELL)
                    RangeTransaction.Value = BDCList.First().FNam

                    'Insert header
                    '-------------
                    Dim UsersHeaderText As String
                    If HeaderText Is Nothing Then
                        ' InputBox returns an empty string when cancelled, so both the description
                        ' and the suggested file name can end up empty.
                        UsersHeaderText = InputBox("Please enter a description for this recording", , BDCList.First().FNam & " enter your own description here")
                    Else
                        UsersHeaderText = HeaderText
                    End If
                    ValueRangeHeader1 = WksData.Range(HEADER1_CELL)
                    ValueRangeHeader1.Value = UsersHeaderText
                    If RemoveEmptyFields Then
                        ValueRangeHeader2 = WksData.Range(HEADER2_CELL)
                        ValueRangeHeader2.Value = "Fields with yellow header will remain unchanged in SAP if left blank in this file."
                    End If

                    ' When the caller supplies no file name, the user picks one in a save dialog.
                    If String.IsNullOrWhiteSpace(SaveAsFileName) Then

                        'Ask where to save it
                        Dim SaveFileDialog As New System.Windows.Forms.SaveFileDialog
                        SaveFileDialog.AddExtension = True
                        SaveFileDialog.DefaultExt = ".xlsx"

                        'Remove prohibited characters
                        For Each InvalidChar As Char In Path.GetInvalidFileNameChars()
                            ' Each character not allowed in file names becomes a space, and the
                            ' result is trimmed. "MM01/test" becomes "MM01 test".
                            UsersHeaderText = UsersHeaderText.Replace(InvalidChar, " ").Trim
                        Next
                        'Set standard file name
                        SaveFileDialog.FileName = UsersHeaderText
                        SaveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
                        ' If no save directory setting is stored, My Documents is
                        ' stored as the default before it is read back.
                        If Not Globals.ThisAddIn.UserSettings(UserSettings.Key.DefaultSaveDirectory) Then
                            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.DefaultSaveDirectory, Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
                        End If
                        SaveFileDialog.InitialDirectory = Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.DefaultSaveDirectory)
                        SaveFileDialog.OverwritePrompt = True
                        SaveFileDialog.Title = "Save As"
                        ' If the dialog is cancelled the workbook stays unsaved. The stored
                        ' directory changes only after a save has succeeded.
                        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                            Wb.SaveAs(SaveFileDialog.FileName, Excel.XlFileFormat.xlOpenXMLWorkbook)
                            'Save to Settings the chosen user directory for future reference
                            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.DefaultSaveDirectory, System.IO.Path.GetDirectoryName(SaveFileDialog.FileName))
                        End If
                    Else
                        Wb.SaveAs(SaveAsFileName, Excel.XlFileFormat.xlOpenXMLWorkbook)
                    End If


                ElseIf RegenerateAll Then
                    'If new user creating sample, provide space for people to add their own desciptions
                    Dim UsersHeaderText As String
                    If HeaderText Is Nothing Then
                        UsersHeaderText = InputBox("Please enter a description for this recording", , BDCList.First().FNam & " enter your own description here")
                    Else
                        UsersHeaderText = HeaderText
                    End If
                    ValueRangeHeader1 = WksData.Range(HEADER1_CELL)
                    ValueRangeHeader1.Value = UsersHeaderText
                    If RemoveEmptyFields Then
                        ValueRangeHeader2 = WksData.Range(HEADER2_CELL)
                        ValueRangeHeader2.Value = "Fields with yellow header will remain unchanged in SAP if left blank in this file."
                    End If
                    RangeLastChangedDate = WksInfo.Range(CHANGEDDATE_CELL)
                    RangeLastChangedDate.Value = Today()
                    RangeLastChangedBy = WksInfo.Range(CHANGEDBY_CELL)
                    RangeLastChangedBy.Value = My.User.Name
                Else
                    RangeLastChangedDate = WksInfo.Range(CHANGEDDATE_CELL)
                    RangeLastChangedDate.Value = Today()
                    RangeLastChangedBy = WksInfo.Range(CHANGEDBY_CELL)
                    RangeLastChangedBy.Value = My.User.Name
                End If
            Catch ex As Exception
                'Just return
            Finally
                Utility.ReleaseComObject(ValueRangeHeader2)
                Utility.ReleaseComObject(ValueRangeHeader1)
            End Try

        Catch ex As Exception
            'Just return
        Finally
            ' Releases the name objects and ranges collected during the passes, including every
            ' header range in the dictionary.
            Utility.ReleaseComObject(RangeMessageFromSAP)
            Utility.ReleaseComObject(DataName)
            Utility.ReleaseComObject(DataNames)
            For Each Entry In HeadersInSheet
                Utility.ReleaseComObject(Entry.Value)
            Next
        End Try

    End Sub

    ''' <summary>
    ''' Does anything only when the UseNETCon setting is "TRUE" (any case); otherwise it just
    ''' releases the selection. Mode is passed both to the destination configuration lookup and to
    ''' the connection object.
    ''' </summary>
    Public Sub RunSelection(ByVal Mode As ISAPCallTransaction.BatchMode)

        'Get the selection and validate it
        Dim Selection As Excel.Range = Nothing
        Dim TargetRange As Excel.Range = Nothing

        Try
            Selection = App.Selection
            ' Without a license, a selection of more than 3 rows is refused with a message before
            ' any connection is made.
            If Not Globals.ThisAddIn.RoboLicenseManager.IsLicensed And Selection.Rows.Count > 3 Then
                MessageBox.Show("This product is an unlicensed so it has limited functionality and will only import 3 rows at a time To SAP. Please contact RoboTransact to renew or purchase your license to stop seeing this message and to restore the product's full functionality again.", "RoboTransact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Utility.ReleaseComObject(Selection)
                Return
            End If
        Catch ex As Exception
            ' Any failure while reading the selection is wrapped with a message about the range.
            Throw New Exception("You have not selected a valid range for upload", ex)
        End Try

        Dim MessageRange As Excel.Range = Nothing
        Dim MessageColumnNo As Integer
        Try
            '#########################################
            'May throw error
            '#########################################
            MessageRange = WksData.Range("MessageFromSAP")
            MessageColumnNo = MessageRange.Column
        Catch ex As Exception
            Throw New Exception("Not able to find the column for messages", ex)
        Finally
            Utility.ReleaseComObject(MessageRange)
        End Try

        If Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.UseNETCon).ToUpper = "TRUE" Then
            'Using SAP interface NCO connector
            'Ask which destination (SAP system and version) to use
            'The different SAP systems will have different field widths, requiring different formats
            '----------------------------------------------------------------------------------------
            Dim NetDestination As ISAPCallTransaction
            Try
                ' The login form picks the destination. Aborting it restores interactivity and
                ' returns before anything is sent.
                Dim F As LoginFormNETCon = New LoginFormNETCon
                F.ShowDialog()
                If F.LoginAborted Then
                    'Reset cursor to normal mode
                    App.Interactive = True
                    Utility.ReleaseComObject(Selection)
                    Return
                End If

                'Prepare to start transactions to SAP
                NetDestination = New SAPCallTransactionNETCon(SAP.Middleware.Connector.RfcDestinationManager.GetDestination(Globals.ThisAddIn.SAPDestinationConfigurationNETCon.GetParameters(F.DestinationName, Mode)), Mode)

            Catch ex As Exception
                Throw New Exception("Error in SAP connection", ex)
            End Try

            Dim Row As Excel.Range = Selection.Rows()
            ' The progress bar is sized by the number of selected rows.
            Dim ProgressForm As New FormProgress(Row.Count)
            Utility.ReleaseComObject(Row)

            ProgressForm.Show()
            Try

                Application.DoEvents()

                'First read messages
                ReadMessages()

                ' The connection object gets the current message list and may add to it;
                ' MessageAdded then triggers a write-back.
                NetDestination.MessageList = MessageList


                ' Starts at 0 so the first selected row never matches the previous row.
                Dim CurrentRow As Double = 0

                'Then get the BDC list to copy dynamic fields to sheet
                '------------------------------------------------------
                ReadBDC()

                'We have two modes of operation
                '   1)  Normal BDC, copy one enter between header lines, call SAP for each line
                '   2)  Nested BDC, where the same BDC line is being used for each step of a loop
                'Identify if nested BDC
                '------------------------
                Dim LoopStart As BDCLine = (From b As BDCLine In BDCList Where b.LoopStart).SingleOrDefault()

                Dim NoOfCalls As Integer = 0
                Dim TargetCell As Excel.Range
                If LoopStart Is Nothing Then
                    '1. Call SAP Transaction in RunWorker
                    '------------------------------------
                    For Each TargetRange In Selection

                        NoOfCalls = NoOfCalls + 1

                        'Selection may include same row more than once, avoid this
                        '----------------------------------------------------------
                        If TargetRange.Row <> CurrentRow Then

                            ' Abort is checked only between rows; Return still runs the outer
                            ' Finally.
                            If ProgressForm.Abort Then
                                ProgressForm.Close()
                                Return
                            End If
                            CurrentRow = TargetRange.Row

                            'Read one BDC record (i.e. row) from the sheet
                            '-----------------------------------------------
                            Try
                                ' Reloading for every row gives each call a fresh copy of the
                                ' sheet's BDC lines, with no values left over from the previous
                                ' row.
                                ReadBDC()

                                For Each LineFromTable As BDCLine In BDCList
                                    ' Each input line takes its value from its own header column
                                    ' on the current row. Copy-from lines read the column of the
                                    ' line they name; they have no column of their own, because
                                    ' WriteDataHeaders removes it.
                                    If LineFromTable.DynamicField And Not LineFromTable.Skip And Not LineFromTable.FixedValue Then
                                        Dim FromHeader As Excel.Range = Nothing
                                        Dim FromValue As Excel.Range = Nothing
                                        Try
                                            'Dynamic values are for some columns are copied from another coulumn
                                            '--------------------------------------------------------------------
                                            If String.IsNullOrWhiteSpace(LineFromTable.CopyFromLineNumber) Then
                                                'Add the matching line in the BDCList from the line in file
                                                FromHeader = WksData.Range("Header" & LineFromTable.LineNum)
                                            Else
                                                FromHeader = WksData.Range("Header" & LineFromTable.CopyFromLineNumber)
                                            End If
                                            FromValue = ExcelHelper.Cell(WksData, CurrentRow, FromHeader.Column)

                                            ' Cells holding dates are formatted by the connection
                                            ' object; everything else goes through
                                            ' ExcelHelper.ValueString.
                                            If TypeOf FromValue.Value Is Date Then
                                                'Datum in Excel
                                                LineFromTable.FVal = NetDestination.ConvertToUsersDateFormat(ExcelHelper.ValueDate(FromValue).Value)
                                            Else
                                                LineFromTable.FVal = ExcelHelper.ValueString(FromValue)
                                            End If

                                        Catch ex As Exception
                                            MsgBox("Failed to read data for BDC line " & LineFromTable.LineNum.ToString & vbLf & vbLf & ex.Message)
                                            Throw ex
                                        Finally
                                            Utility.ReleaseComObject(FromValue)
                                            Utility.ReleaseComObject(FromHeader)
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                Throw ex
                            Finally
                                Utility.ReleaseComObject(TargetRange)
                            End Try

                            ProgressForm.AddRowFinished()

                            'Call SAP and get result message
                            '-------------------------------
                            TargetCell = Nothing
                            Try

                                '#########################################
                                'May throw error
                                '#########################################

                                TargetCell = ExcelHelper.Cell(WksData, CurrentRow, MessageColumnNo)

                                ' The call runs in the background, and its result reaches the
                                ' sheet only through CallTransactionCompletedHandler.
                                NetDestination.CallTransactionAsynch(BDCList, Nothing, TargetCell, AddressOf CallTransactionCompletedHandler)

                                BackgroundWorkWait = True
                                While BackgroundWorkWait
                                    Application.DoEvents()
                                End While

                                'Check if we have a retry message
                                Dim Retries As Integer = 0
                                ' Each retry is sent only if the previous call's result asked for
                                ' one, because the handler resets Retry each time. With RetryInMs
                                ' 2000 there are at most 6 retries and 12 seconds of Thread.Sleep,
                                ' which blocks Excel during that time.
                                While Retry And Retries < 6
                                    Retries += 1
                                    System.Threading.Thread.Sleep(RetryDelay)
                                    'Retry call
                                    NetDestination.CallTransactionAsynch(BDCList, Nothing, TargetCell, AddressOf CallTransactionCompletedHandler)

                                    BackgroundWorkWait = True
                                    While BackgroundWorkWait
                                        Application.DoEvents()
                                    End While
                                End While

                            Catch ex As Exception
                                Throw ex
                            End Try
                        End If
                    Next

                    'Add all new messages
                    If NetDestination.MessageAdded Then
                        WriteMessages(NetDestination.MessageList)
                    End If

                Else
                    '2. Nested BDC with loop
                    '----------------------------

                    'We need to be on the LoopStart element, read key and add all entries until the LoopEnd entry is found and
                    'call SAP Transactions everytime the key changes
                    'Read key
                    '---------
                    Dim CurrentKey As String = String.Empty
                    ' Rows with the same key make up one transaction. The first row of a key fills
                    ' the whole BDC list. Each following row with that key adds another copy of
                    ' the LoopStart to LoopEnd block, filled from that row. When the key changes,
                    ' the collected list is sent and the result goes to the group's first row.
                    Dim PreviousKey As String = String.Empty
                    Dim ThisLoop As New List(Of BDCLine)
                    ' Rows collected since the last call, added to the progress bar when the group
                    ' is sent.
                    Dim RowsSinceCall As Integer = 0
                    ' First row of the current group; the group's result message is written on
                    ' this row.
                    Dim TargetRow As Double


                    'Get the part between loopstart and loopend
                    'Needed to copy into BDC table after header finally we reach call
                    Dim SaveLoop As Boolean = False
                    ' Clones the lines from LoopStart up to, but not including, LoopEnd. For lines
                    ' [header, LoopStart, field, LoopEnd, tail] this gives [LoopStart, field]. If
                    ' there is no LoopEnd, every line after LoopStart is included.
                    For Each L As BDCLine In BDCList
                        If L.LoopStart Then SaveLoop = True
                        If L.LoopEnd Then SaveLoop = False
                        If SaveLoop Then ThisLoop.Add(CType(L.Clone, BDCLine))
                    Next

                    For Each TargetRange In Selection

                        If TargetRange.Row <> CurrentRow Then

                            If ProgressForm.Abort Then
                                ProgressForm.Close()
                                Return
                            End If
                            CurrentRow = TargetRange.Row

                            'Read one BDC record (i.e. row) from the sheet
                            '-----------------------------------------------
                            Try
                                'Read all the keys
                                '------------------
                                CurrentKey = ""

                                For Each LineFromTable As BDCLine In BDCList
                                    If LineFromTable.HeaderKey Then
                                        Dim FromHeader As Excel.Range = Nothing
                                        Dim FromValue As Excel.Range = Nothing
                                        'Dynamic values are for some columns are copied from another coulumn
                                        '--------------------------------------------------------------------
                                        Try
                                            If String.IsNullOrWhiteSpace(LineFromTable.CopyFromLineNumber) Then
                                                'Add the matching line in the BDCList from the line in file
                                                FromHeader = WksData.Range("Header" & LineFromTable.LineNum)
                                            Else
                                                'Special handling of copyfrom so that several columns may copy from the same source
                                                FromHeader = WksData.Range("Header" & LineFromTable.CopyFromLineNumber)
                                            End If
                                            FromValue = ExcelHelper.Cell(WksData, CurrentRow, FromHeader.Column)
                                            CurrentKey = CurrentKey + "#|#" + ExcelHelper.ValueString(FromValue)
                                        Catch ex As Exception
                                            Throw ex
                                        Finally
                                            Utility.ReleaseComObject(FromValue)
                                            Utility.ReleaseComObject(FromHeader)
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                Throw ex
                            Finally
                                Utility.ReleaseComObject(TargetRange)
                            End Try

                            'This line has the same key so add the values to the BDC dataset and keep looping
                            '---------------------------------------------------------------------------------
                            If CurrentKey <> PreviousKey And Not CurrentRow = Selection.Row Then

                                'If this row is not same as the previous row then
                                'Call SAP transaction and empty existing lines use existing TargetCell
                                'then loop back and call close

                                Dim ResultCell As Excel.Range = Nothing
                                Try
                                    ResultCell = ExcelHelper.Cell(WksData, TargetRow, MessageColumnNo)

                                    '#########################################
                                    'May throw error
                                    '#########################################
                                    NetDestination.CallTransactionAsynch(BDCList, Nothing, ResultCell, AddressOf CallTransactionCompletedHandler)

                                    BackgroundWorkWait = True
                                    While BackgroundWorkWait
                                        Application.DoEvents()
                                    End While

                                    Dim Retries As Integer = 0
                                    While Retry And Retries < 6
                                        Retries += 1
                                        System.Threading.Thread.Sleep(RetryDelay)
                                        'Retry call
                                        NetDestination.CallTransactionAsynch(BDCList, Nothing, ResultCell, AddressOf CallTransactionCompletedHandler)

                                        BackgroundWorkWait = True
                                        While BackgroundWorkWait
                                            Application.DoEvents()
                                        End While
                                    End While

                                Catch ex As Exception
                                    Throw ex
                                End Try

                                'Record that we have continued with another row rather than looping
                                '------------------------------------------------------------------------------------
                                ProgressForm.AddRowFinished(RowsSinceCall)
                                RowsSinceCall = 0

                            End If

                            If CurrentKey <> PreviousKey Then
                                'Start looping
                                '--------------

                                'First update the table variables with this row's values
                                '----------------------------------------------------------
                                Try
                                    ' Reloading drops the blocks added for the previous group and
                                    ' leaves one block, which is then filled from this row.
                                    ReadBDC()

                                    'Any result needs to go to this row
                                    TargetRow = CurrentRow

                                    For Each LineFromTable As BDCLine In BDCList
                                        If LineFromTable.DynamicField And Not LineFromTable.Skip And Not LineFromTable.FixedValue Then
                                            Dim FromHeader As Excel.Range = Nothing
                                            Dim FromValue As Excel.Range = Nothing
                                            Try
                                                'Dynamic values are for some columns are copied from another coulumn
                                                '--------------------------------------------------------------------
                                                If String.IsNullOrWhiteSpace(LineFromTable.CopyFromLineNumber) Then
                                                    'Add the matching line in the BDCList from the line in file
                                                    FromHeader = WksData.Range("Header" & LineFromTable.LineNum)
                                                Else
                                                    FromHeader = WksData.Range("Header" & LineFromTable.CopyFromLineNumber)
                                                End If
                                                FromValue = ExcelHelper.Cell(WksData, CurrentRow, FromHeader.Column)

                                                If TypeOf FromValue.Value Is Date Then
                                                    'Datum in Excel
                                                    LineFromTable.FVal = NetDestination.ConvertToUsersDateFormat(ExcelHelper.ValueDate(FromValue).Value)
                                                Else
                                                    LineFromTable.FVal = ExcelHelper.ValueString(FromValue)
                                                End If

                                            Catch ex As Exception
                                                MsgBox("Failed to read data for BDC line " & LineFromTable.LineNum.ToString & vbLf & vbLf & ex.Message)
                                                Throw ex
                                            Finally
                                                Utility.ReleaseComObject(FromValue)
                                                Utility.ReleaseComObject(FromHeader)
                                            End Try
                                        End If
                                    Next
                                Catch ex As Exception
                                    Throw ex
                                Finally
                                    Utility.ReleaseComObject(TargetRange)
                                End Try

                                'Record that we have continued on the same line (no call) during this row in file
                                '---------------------------------------------------------------------------------
                                RowsSinceCall += 1

                            Else
                                'Not starting loop so add to the loop for BDC
                                '--------------------------------------------


                                Try
                                    'Paste the loop in the
                                    Dim LenOfList As Integer = BDCList.Count
                                    ' The scan starts at index 1 and stops at the first LoopEnd
                                    ' found, or at the end of a list without one. Each clone from
                                    ' ThisLoop is inserted at i, and i is advanced by one per
                                    ' insert, so the LoopEnd line stays after the block that was
                                    ' just added. Example: [0 header, 1 LoopStart, 2 field, 3
                                    ' LoopEnd] with ThisLoop = [LoopStart, field] becomes [header,
                                    ' LoopStart, field, LoopStart, field, LoopEnd], one block per
                                    ' extra row of the same key.
                                    Dim i As Integer = 1
                                    While (i <= LenOfList)
                                        'Loop through bdclist finding loop end
                                        '-------------------------------------
                                        If i = LenOfList OrElse BDCList(i).LoopEnd Then

                                            'Found loop end, start copy original loop between loop start and loopend at LoopEnd position
                                            '---------------------------------------------------------------------------------------------
                                            For Each CopyLine As BDCLine In ThisLoop
                                                Dim InsertLine As BDCLine = CType(CopyLine.Clone, BDCLine)
                                                BDCList.Insert(i, InsertLine)

                                                'We need to write all values again, including the ones that have copy values
                                                If InsertLine.DynamicField And Not InsertLine.Skip And Not InsertLine.FixedValue Then
                                                    Dim FromHeader As Excel.Range = Nothing
                                                    Dim FromValue As Excel.Range = Nothing
                                                    Try
                                                        'Dynamic values are for some columns are copied from another coulumn
                                                        '--------------------------------------------------------------------
                                                        If String.IsNullOrWhiteSpace(InsertLine.CopyFromLineNumber) Then
                                                            'Add the matching line in the BDCList from the line in file
                                                            FromHeader = WksData.Range("Header" & InsertLine.LineNum)
                                                        Else
                                                            FromHeader = WksData.Range("Header" & InsertLine.CopyFromLineNumber)
                                                        End If
                                                        FromValue = ExcelHelper.Cell(WksData, CurrentRow, FromHeader.Column)

                                                        If TypeOf FromValue.Value Is Date Then
                                                            'Datum in Excel
                                                            InsertLine.FVal = NetDestination.ConvertToUsersDateFormat(ExcelHelper.ValueDate(FromValue).Value)
                                                        Else
                                                            InsertLine.FVal = ExcelHelper.ValueString(FromValue)
                                                        End If

                                                    Catch ex As Exception
                                                        MsgBox("Failed to read data for BDC line " & InsertLine.LineNum.ToString & vbLf & vbLf & ex.Message)
                                                        Throw ex
                                                    Finally
                                                        Utility.ReleaseComObject(FromValue)
                                                        Utility.ReleaseComObject(FromHeader)
                                                    End Try
                                                End If
                                                i += 1
                                            Next
                                            Exit While
                                        End If
                                        i += 1
                                    End While
                                Catch ex As Exception
                                    Throw ex
                                Finally
                                    Utility.ReleaseComObject(TargetRange)
                                End Try
                                'Record that this line has been added to the loop
                                '-------------------------------------------------
                                RowsSinceCall += 1
                            End If

                            ' Compared with the next row's key to decide between adding a block
                            ' and starting a new group.
                            PreviousKey = CurrentKey
                        End If
                    Next

                    'Call SAP Transaction
                    Dim ResultCellLast As Excel.Range = Nothing

                    Try
                        ' The last group is never closed inside the loop, so it is sent here with
                        ' its result in that group's first row.
                        ResultCellLast = ExcelHelper.Cell(WksData, TargetRow, MessageColumnNo)

                        '2. Start background worker 
                        '--------------------------

                        NetDestination.CallTransactionAsynch(BDCList, Nothing, ResultCellLast, AddressOf CallTransactionCompletedHandler)

                        BackgroundWorkWait = True
                        While BackgroundWorkWait
                            Application.DoEvents()
                        End While

                        Dim Retries As Integer = 0
                        While Retry And Retries < 6
                            Retries += 1
                            System.Threading.Thread.Sleep(RetryDelay)
                            'Retry call
                            NetDestination.CallTransactionAsynch(BDCList, Nothing, ResultCellLast, AddressOf CallTransactionCompletedHandler)

                            BackgroundWorkWait = True
                            While BackgroundWorkWait
                                Application.DoEvents()
                            End While
                        End While

                    Catch ex As Exception
                        'Probably sheet has been deleted
                        Throw ex
                    End Try

                    'Record that this line has been added to the loop
                    '-------------------------------------------------
                    ProgressForm.AddRowFinished(RowsSinceCall)

                    'Add all new messages
                    '----------------------------------------------------------------------------------------------------------------------------------------
                    If NetDestination.MessageAdded Then
                        WriteMessages(NetDestination.MessageList)
                    End If
                End If

            Catch ex As Exception
                ' The error is shown with the inner message appended and then rethrown. Finally
                ' restores the selection, disposes the connection, turns interactivity back on and
                ' reloads BDCList. The reload throws away both the row values and the added loop
                ' blocks.
                MsgBox(ex.Message + If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.Message))
                Throw ex
            Finally
                Try
                    Selection.Select()
                    NetDestination.Dispose()
                Catch ex As Exception
                    'Continue
                End Try
                App.Interactive = True
                Utility.ReleaseComObject(TargetRange)
                Utility.ReleaseComObject(Selection)
                ReadBDC()
                If Not ProgressForm.IsDisposed Then ProgressForm.Close()
            End Try
        Else
            Utility.ReleaseComObject(Selection)
        End If

    End Sub

    ''' <summary>
    ''' Runs when a background call finishes, with a TransactionReturn as e.Result. It brings the
    ''' message cell into view, writes the text and colours the cell: red if not OK, yellow for a
    ''' warning, green otherwise. It also sets Retry for the caller. The Finally always clears
    ''' BackgroundWorkWait, which ends the wait loop in RunSelection even when this handler fails.
    ''' </summary>
    Private Sub CallTransactionCompletedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        'Paste result string to the sheet and change background colors

        Dim Results As TransactionReturn = CType(e.Result, TransactionReturn)
        Dim Interior As Excel.Interior = Nothing

        Try
            Try
                ' TryCast gives Nothing when the selection is not a range, for example a shape.
                ' Reading Worksheet then throws, and the outer Catch activates the sheet and
                ' selects the cell directly.
                If Results.TargetMessageCell.Worksheet Is TryCast(App.Selection, Excel.Range).Worksheet Then
                    Try
                        Results.TargetMessageCell.Select()
                    Catch ex As Exception
                        MsgBox("You may not use Excel while SAP upload is in progress")
                    End Try
                Else
                    Try
                        Results.TargetMessageCell.Worksheet.Activate()
                    Catch ex As Exception
                        MsgBox("You may not use Excel while SAP upload is in progress")
                    End Try
                End If
            Catch ex As Exception
                Results.TargetMessageCell.Worksheet.Activate()
                Results.TargetMessageCell.Select()
            End Try

            Results.TargetMessageCell.Value = Results.MessageText

            Interior = Results.TargetMessageCell.Interior
            If Not Interior Is Nothing Then
                If Not Results.OK Then
                    'Red
                    Interior.ColorIndex = 3
                ElseIf Results.Warning Then
                    'Yellow
                    Interior.ColorIndex = 6
                Else
                    'Green
                    Interior.ColorIndex = 4
                End If
            End If

            ' A positive RetryInMs asks RunSelection to send the same call again after that many
            ' milliseconds.
            If Results.RetryInMs > 0 Then
                Retry = True
                RetryDelay = Results.RetryInMs
            Else
                Retry = False
                RetryDelay = 0
            End If

        Catch ex As Exception
            Throw ex
        Finally
            Utility.ReleaseComObject(Interior)
            ' On a retry the same cell object is passed to the next call, so it is released only
            ' when no retry follows.
            If Not Retry Then Utility.ReleaseComObject(Results.TargetMessageCell)
            BackgroundWorkWait = False
        End Try

    End Sub

    ''' <summary>
    ''' Replaces BDCList and writes it to the BDC sheet. Unlike ShowEditBDCScreen, this does not
    ''' rebuild the Data columns.
    ''' </summary>
    Public Sub WriteBDC(ByVal BDCList As List(Of BDCLine))

        Me.BDCList = BDCList
        WriteBDC()

    End Sub

    ''' <summary>
    ''' Replaces MessageList, then applies the shared-flag alignment and writes the sheet.
    ''' </summary>
    Public Sub WriteMessages(ByVal MessageList As List(Of MessageLine))

        Me.MessageList = MessageList
        WriteMessages()

    End Sub

    ''' <summary>
    ''' Swaps the Data sheet for a clean copy from the template, then calls WriteDataHeaders with
    ''' RegenerateAll so the columns are rebuilt from BDCList. It relies on OpenNew registering the
    ''' opened template as the last entry of WorkbooksCallTransaction, with the workbook as key and
    ''' its handler as value.
    ''' </summary>
    Public Sub RegenerateDataSheet(Optional HeaderText As String = Nothing, Optional SaveAsFileName As String = Nothing)

        Try
            ' Alerts are suppressed so deleting the old sheet does not ask for confirmation. Any
            ' failure is shown and logged, and alerts are turned back on in Finally.
            App.DisplayAlerts = False
            OpenNew()
            Dim NewSheet As Excel.Worksheet = Globals.ThisAddIn.WorkbooksCallTransaction.Last.Value.GetDataSheetTemplate()
            ' Renaming frees the name "Data", so the copied sheet keeps that name instead of
            ' getting a numbered one.
            WksData.Name = "OldDataSheet"
            ' Copy with a sheet argument places the copy before the BDC sheet.
            NewSheet.Copy(WksBDC)
            WksData.Delete()
            Utility.ReleaseComObject(WksData)
            ' The field is pointed at the copy; every later call uses the new sheet.
            WksData = CType(Worksheets(SHEETNAME_DATA), Excel.Worksheet)
            ' The template workbook is closed once its sheet has been copied.
            Globals.ThisAddIn.WorkbooksCallTransaction.Last.Key.Close()
            WriteDataHeaders(True, HeaderText, SaveAsFileName)

            If ExcelHelper.ValueDate(RangeRecordedDate).Value < Today() Then
                RangeLastChangedDate.Value = Today()
                RangeLastChangedBy.Value = My.User.Name
            End If
        Catch ex As Exception
            ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.ApplicationError, "Error regenerating data sheet. " & ex.Message)
        Finally
            App.DisplayAlerts = True
        End Try

    End Sub

    ''' <summary>
    ''' Saves a copy under the new name, in the given folder or, by default, the workbook's current
    ''' folder. The file saved before stays on disk.
    ''' </summary>
    Public Sub Rename(ByVal NewFileName As String, Optional Path As String = Nothing)

        If String.IsNullOrWhiteSpace(Path) Then Path = Wb.Path
        Wb.SaveAs(System.IO.Path.Combine(Path, NewFileName), Excel.XlFileFormat.xlOpenXMLWorkbook)

    End Sub

    ''' <summary>
    ''' Shows the upload ribbon group while this workbook is active; Wb_Deactivate hides it again.
    ''' </summary>
    Private Sub Wb_Activate()

        Globals.Ribbons.Ribbon1.GroupEasyUpload.Visible = True

    End Sub

    Private Sub Wb_Deactivate()

        Globals.Ribbons.Ribbon1.GroupEasyUpload.Visible = False

    End Sub

    ''' <summary>
    ''' Shared, so a template can be opened without an existing handler.
    ''' </summary>
    Public Shared Sub OpenNew()

        Try
            ' The template is opened read-only from the add-in's base directory. A failure is
            ' logged, shown and thrown, so callers do not go on with another workbook.
            Globals.ThisAddIn.Workbooks.Open(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FILENAME_TEMPLATE), Type.Missing, True)
        Catch ex As Exception
            Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, ErrorLog.MessageClass.FileError, "Cannot open " & FILENAME_TEMPLATE & " . " & ex.Message)
            Throw ex
        End Try

    End Sub

#Region "IDisposable Support"

    ''' <summary>
    ''' Removes the event handlers, then runs two collect-and-finalize rounds, so wrappers finalized
    ''' in the first round can free objects that only the second round collects. After that each COM
    ''' reference is released. The Application reference is not released here.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            RemoveEventHandlers()

            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()


            Utility.ReleaseComObject(RangeRecordedDate)
            Utility.ReleaseComObject(RangeRecordedBy)
            Utility.ReleaseComObject(RangeLastChangedDate)
            Utility.ReleaseComObject(RangeLastChangedBy)
            Utility.ReleaseComObject(RangeTransaction)
            Utility.ReleaseComObject(RangeOKMessageID)
            Utility.ReleaseComObject(RangeSupressMessages)
            Utility.ReleaseComObject(WksData)
            Utility.ReleaseComObject(WksBDC)
            Utility.ReleaseComObject(WksInfo)
            Utility.ReleaseComObject(WksMessages)
            Utility.ReleaseComObject(NamedRanges)
            Utility.ReleaseComObject(Worksheets)
            Utility.ReleaseComObject(Wb)
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
