Imports System.IO
Imports ExcelAddIn1
Imports Excel = Microsoft.Office.Interop.Excel

' J6-J12, the "Call transaction in SAP" jobs, clicked on the ribbon of the loaded add-in against the SAP stand-in (user
' ALICE of SapSystem.xml), and the rules they rest on. The upload workbook is made by the add-in itself (J6 records VA01)
' in a temporary folder; the other jobs work on copies of it.
Public Class CallTransactionTests

    ''' <summary>
    ''' Set up once, when the class is first used, so every test of a run shares one emptied folder;
    ''' each file made below carries a new GUID in its name.
    ''' </summary>
    Private Shared ReadOnly Folder As String = NewFolder(Path.Combine(Path.GetTempPath(), "CallTransactionTests"))
    ''' <summary>
    ''' Stays Nothing until the first OpenUploadWorkbook records VA01; later calls in the run copy
    ''' this same file instead of recording again.
    ''' </summary>
    Private Shared RecordedFile As String

    ''' <summary>This run's folder (the files of an earlier run are removed).</summary>
    Private Shared Function NewFolder(Folder As String) As String
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>The SAP stand-in as the default connection, written through the add-in's own settings classes.</summary>
    Private Shared Sub UseSapStandIn()
        ' This has to come first, because the lines after it read Globals.ThisAddIn.
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        Dim Config As New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName)
        ' Every existing connection loses its default flag, so DEV is the only default after the
        ' save.
        For Each Con In Config.ConnectionList
            Con.UseAsDefault = False
        Next
        Config.Connections("DEV") = New Connection With {.Name = "DEV", .Host = "sapdev", .SystemNumber = "00", .UseAsDefault = True,
                                                         .UserName = "ALICE", .Client = "100", .Language = "E"}
        ' The settings are written to the connection file, and the add-in then gets a fresh object
        ' read back from that file, so it sees the saved state rather than the object edited here.
        Config.SaveSetup()
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon = New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName)
        ' With no stored password, the next logon opens LoginFormNETCon, which Dialogs answers.
        Globals.ThisAddIn.Password = Nothing
        ' Format "1" turns #4/7/2025# into "07.04.2025" (see
        ' DatesGoToSapInTheSAPDateFormatSetting), the form of the dates the tests type. Resetting
        ' it here undoes a test that chose another format.
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "1")
    End Sub

    ''' <summary>Answers a job's dialogs as the user does: the password at logon, Description in an InputBox, SaveAs in a
    ''' Save As dialog; any other dialog goes to Other.</summary>
    Private Shared Function Dialogs(Optional Other As Func(Of Form, Boolean) = Nothing, Optional Description As String = Nothing,
                                    Optional SaveAs As String = Nothing) As Func(Of Form, Boolean)
        ' Returns True when it has answered the form and False to leave the form unanswered. The
        ' checks run in a fixed order: logon, then Other, then Save As, then the description box.
        Return Function(Form As Form) As Boolean
                   If TypeOf Form Is LoginFormNETCon Then
                       Dim Login = CType(Form, LoginFormNETCon)
                       Login.TextBoxPassword.Text = "Welcome1"
                       Login.OK.PerformClick()
                       Return True
                   End If
                   If Other IsNot Nothing AndAlso Other(Form) Then Return True
                   If SaveAs IsNot Nothing AndAlso ChooseFile(Form, SaveAs) Then Return True
                   ' This takes whichever text box AllControls yields first.
                   Dim Box = AllControls(Form).OfType(Of TextBox).FirstOrDefault()
                   ' The add-in's own forms also hold text boxes. The assembly check keeps a form
                   ' that Other declined, such as FormInputTypes, from getting the description
                   ' typed into it.
                   If Description IsNot Nothing AndAlso Box IsNot Nothing AndAlso Form.GetType().Assembly IsNot GetType(Ribbon1).Assembly Then
                       Box.Text = Description
                       Return Press(Form, "OK")
                   End If
                   Return False
               End Function
    End Function

    ''' <summary>Sets a column of the BDC lines named FNam in the grid of FormBDCTable, as the user ticks or types it.</summary>
    Private Shared Sub EditLine(F As FormBDCTable, FNam As String, Column As String, Value As Object)
        ' Every row with a matching FNam is set, not only the first. The value is written straight
        ' into the cell, so it does not pass through the space-key path that Tick uses.
        For Each Row As DataGridViewRow In F.DataGridView1.Rows
            If CType(Row.DataBoundItem, BDCLine).FNam = FNam Then Row.Cells(Column).Value = Value
        Next
    End Sub

    Private Shared Function Line(Wb As Excel.Workbook, FNam As String) As BDCLine
        ' Reads the whole BDC sheet on each call. First throws when no line has that FNam.
        Return BDCLine.BDCDataTableToList(ExcelHelper.ReadTable(CType(Wb.Worksheets("BDC"), Excel.Worksheet))).First(Function(l) l.FNam = FNam)
    End Function

    ''' <summary>The header cell of the BDC line named FNam (Data!Header&lt;LineNum&gt;), Nothing without one.</summary>
    Private Shared Function Header(Wb As Excel.Workbook, FNam As String) As Excel.Range
        Dim Data = CType(Wb.Worksheets("Data"), Excel.Worksheet)
        Dim Name = Data.Names.Cast(Of Excel.Name).FirstOrDefault(Function(n) n.Name = "Data!Header" & Line(Wb, FNam).LineNum)
        ' When the header cell's column is deleted, Excel keeps the name, but its RefersTo shows
        ' #REF. Such a name counts as no header.
        Return If(Name Is Nothing OrElse CStr(Name.RefersTo).Contains("#REF"), Nothing, Name.RefersToRange)
    End Function

    ''' <summary>Types values into a row of the Data sheet under the headers of the named fields (pairs FNam, value).</summary>
    Private Shared Sub Fill(Wb As Excel.Workbook, Row As Integer, ParamArray Values As Object())
        For i = 0 To Values.Length - 1 Step 2
            ' A field with no header makes Header return Nothing, and this line then fails. Only
            ' fields that have a column can be filled. For example, Fill(Wb, 6, "VBAK-AUART",
            ' "OR") puts "OR" in row 6 under the AUART header.
            ExcelHelper.Cell(CType(Wb.Worksheets("Data"), Excel.Worksheet), Row, Header(Wb, CStr(Values(i))).Column).Value = Values(i + 1)
        Next
    End Sub

    Private Shared Function MessageCell(Wb As Excel.Workbook, Row As Integer) As Excel.Range
        Dim Data = CType(Wb.Worksheets("Data"), Excel.Worksheet)
        Return ExcelHelper.Cell(Data, Row, Data.Range("MessageFromSAP").Column)
    End Function

    ''' <summary>Selects the rows (e.g. "6:8") on the Data sheet and clicks Upload selection; returns the message boxes shown.</summary>
    Private Shared Function Upload(Wb As Excel.Workbook, Rows As String, Optional Answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' "6:8" splits into "6" and "8", so B6:B8 is selected. A string without a colon has no
        ' Bounds(1).
        Dim Bounds = Rows.Split(":"c)
        App.Selection = CType(Wb.Worksheets("Data"), Excel.Worksheet).Range("B" & Bounds(0) & ":B" & Bounds(1))
        Return ClickRibbon("ButtonRun", Answer)
    End Function

    ''' <summary>J6 once per run; its saved workbook is the base of the other jobs.</summary>
    Private Shared Function RecordVA01(Optional EditBDC As Action(Of FormBDCTable) = Nothing) As String
        UseSapStandIn()
        ' A new GUID gives each recording a file of its own.
        Dim File = Path.Combine(Folder, "VA01 " & Guid.NewGuid().ToString("N") & ".xlsx")
        ' The add-in first asks for the transaction code, then shows the recorded lines. EditBDC
        ' may change them before OK saves.
        Dim Transaction = Function(Form As Form) As Boolean
                              If TypeOf Form Is FormInputTypes Then
                                  Dim F = CType(Form, FormInputTypes)
                                  F.TextBoxTransactionCode.Text = "VA01"
                                  F.OK.PerformClick()
                                  Return True
                              End If
                              If TypeOf Form Is FormBDCTable Then
                                  Dim F = CType(Form, FormBDCTable)
                                  If EditBDC IsNot Nothing Then EditBDC(F)
                                  F.ButtonOK.PerformClick()
                                  Return True
                              End If
                              Return False
                          End Function
        ' "Orders" becomes the description in Data!A1. File is the Save As target.
        ClickRibbon("ButtonRecord", Dialogs(Transaction, "Orders", File))
        Return File
    End Function

    ''' <summary>A fresh copy of the recorded workbook, opened (and so registered) as the user opens it.</summary>
    Private Shared Function OpenUploadWorkbook() As Excel.Workbook
        If RecordedFile Is Nothing Then
            RecordedFile = RecordVA01()
            ' The recording leaves its workbook open; it is closed here so that only copies of it
            ' are opened from now on.
            App.Workbooks.Cast(Of Excel.Workbook).Single(Function(w) w.FullName = RecordedFile).Close()
        End If
        ' Runs again on every call, because earlier tests may have changed the date format or the
        ' password.
        UseSapStandIn()
        Dim Copy = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".xlsx")
        File.Copy(RecordedFile, Copy)
        Return App.Workbooks.Open(Copy)
    End Function

    <Fact>
    Public Sub RecordCreatesTheUploadTemplate()
        ' Ticks skip-if-empty on BSTKD, so its header should come out yellow.
        Dim File = RecordVA01(Sub(F) EditLine(F, "VBKD-BSTKD", "SkipIfEmpty", True))
        Dim Wb = App.ActiveWorkbook
        Assert.Equal(File, Wb.FullName)
        Assert.True(IO.File.Exists(File))
        Dim Data = CType(Wb.Worksheets("Data"), Excel.Worksheet)
        Assert.Equal("Orders", Data.Range("A1").Value)
        Assert.Equal("Fields with yellow header will remain unchanged in SAP if left blank in this file.", Data.Range("A2").Value)
        Dim Fields = {"VBAK-AUART", "VBAK-VKORG", "VBAK-VTWEG", "VBAK-SPART", "KUAGV-KUNNR", "VBKD-BSTKD", "VBKD-BSTDK", "RV45A-KETDAT", "RV45A-MABNR(01)", "RV45A-KWMENG(01)"}
        For i = 0 To Fields.Length - 1
            Dim Cell = Header(Wb, Fields(i))
            ' Headers sit in row 5, in recording order: the field at index i goes to column i+1.
            Assert.Equal({5, i + 1}, {Cell.Row, Cell.Column})
            Assert.Equal(Fields(i) & vbLf & Line(Wb, Fields(i)).Text, Cell.Value)
            ' ColorIndex 6 is yellow in Excel's default palette and 4 is green. Only the
            ' skip-if-empty field is yellow.
            Assert.Equal(If(Fields(i) = "VBKD-BSTKD", 6, 4), CInt(Cell.Interior.ColorIndex))
        Next
        Assert.Equal("Message from upload to SAP", Data.Range("MessageFromSAP").Value)
        ' The message column follows the ten field columns, at column 11.
        Assert.Equal(Fields.Length + 1, Data.Range("MessageFromSAP").Column)
        Assert.Equal(Fields.Length, Data.Names.Cast(Of Excel.Name).Count(Function(n) n.Name.StartsWith("Data!Header")))
        Dim Info = CType(Wb.Worksheets("Info"), Excel.Worksheet)
        Assert.Equal(Today, Info.Range("Recorded_date").Value)
        Assert.Equal("VA01", Info.Range("Transaction").Value)
        Assert.Equal(Excel.XlSheetVisibility.xlSheetHidden, CType(Wb.Worksheets("BDC"), Excel.Worksheet).Visible)
        Assert.True(Line(Wb, "VBKD-BSTKD").SkipIfEmpty)
        ' The "(01)" index is not part of Table or Field.
        Assert.Equal({"RV45A", "MABNR"}, {Line(Wb, "RV45A-MABNR(01)").Table, Line(Wb, "RV45A-MABNR(01)").Field})
        ' Message texts keep &1 and &2 as placeholders.
        Assert.Equal("&1 &2 has been saved", ExcelHelper.ReadTable(CType(Wb.Worksheets("Messages"), Excel.Worksheet)).Rows(0)("Text"))
        Wb.Close()
    End Sub

    <Fact>
    Public Sub RecordWithoutTheNETConnectorSaysWhy()
        UseSapStandIn()
        ' The Finally block turns the connector back on even when the assertion fails, so later
        ' tests still record.
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.UseNETCon, "False")
        Try
            Dim Shown = ClickRibbon("ButtonRecord", Function(Form)
                                                        If TypeOf Form IsNot FormInputTypes Then Return False
                                                        CType(Form, FormInputTypes).TextBoxTransactionCode.Text = "VA01"
                                                        CType(Form, FormInputTypes).OK.PerformClick()
                                                        Return True
                                                    End Function)
            ' Single also proves that no other message box appeared.
            Assert.StartsWith("Recording needs the SAP .NET connector", Shown.Single())
        Finally
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.UseNETCon, "True")
        End Try
    End Sub

    <Theory>
    <InlineData("CheckBoxNormal", "N")>
    <InlineData("CheckBoxStopOnError", "E")>
    <InlineData("CheckBoxShowAllScreens", "A")>
    Public Sub UploadSelectionSendsOneCallPerRow(ModeCheckBox As String, ModeVal As String)
        Dim Wb = OpenUploadWorkbook()
        Dim Log = SAP.Middleware.Connector.SapSystem.Current.CallLog
        ' The call log is shared by the whole run, so only calls made after this count are
        ' compared.
        Dim Logged = Log.Count
        ClickRibbon(ModeCheckBox)
        ' Row 7 lacks the sold-to party, and row 8 gives its date as a Date value rather than
        ' text.
        Fill(Wb, 6, "VBAK-AUART", "OR", "VBAK-VKORG", "1000", "KUAGV-KUNNR", "100123", "RV45A-KETDAT", "01.04.2025")
        Fill(Wb, 7, "VBAK-AUART", "OR", "VBAK-VKORG", "1000", "RV45A-KETDAT", "01.04.2025")
        Fill(Wb, 8, "VBAK-AUART", "RE", "VBAK-VKORG", "2000", "KUAGV-KUNNR", "100124", "RV45A-KETDAT", #4/2/2025#)
        Assert.Empty(Upload(Wb, "6:8", Dialogs()))
        ' Each call is logged as its transaction code and batch-mode letter, such as "VA01 E".
        Assert.Equal({"VA01 " & ModeVal, "VA01 " & ModeVal, "VA01 " & ModeVal}, Log.Skip(Logged).Select(Function(c) String.Join(" ", c)))
        Dim Posted = System.Text.RegularExpressions.Regex.Match(CStr(MessageCell(Wb, 6).Value), "^Standard Order (\d+) has been saved $")
        Assert.True(Posted.Success, CStr(MessageCell(Wb, 6).Value))
        Assert.Equal("Fill in all required entry fields (KUAGV-KUNNR) ", MessageCell(Wb, 7).Value)
        ' Row 8 is posted after row 6, so it gets the next number: if row 6 saved order 4711, row
        ' 8 reads "Returns 4712 has been saved ".
        Assert.Equal("Returns " & (CInt(Posted.Groups(1).Value) + 1) & " has been saved ", MessageCell(Wb, 8).Value)
        ' ColorIndex 3 is red, so the row that failed is marked red and the two saved rows green.
        Assert.Equal({4, 3, 4}, {6, 7, 8}.Select(Function(r) CInt(MessageCell(Wb, r).Interior.ColorIndex)))
        ' The upload added the error it met to the Messages sheet, with & in the place of the
        ' field name.
        Dim Learnt = ExcelHelper.ReadTable(CType(Wb.Worksheets("Messages"), Excel.Worksheet)).Select("Id = '00' AND Number = '055'").Single()
        Assert.Equal({"E", "Fill in all required entry fields (&)"}, {Learnt("Type"), Learnt("Text")})
        Dim Modes = {Ribbon.CheckBoxNormal, Ribbon.CheckBoxStopOnError, Ribbon.CheckBoxShowAllScreens}
        Assert.Equal({ModeCheckBox}, Modes.Where(Function(c) c.Checked).Select(Function(c) c.Name))
        ' The chosen mode is ribbon state shared by later tests, so the Normal check box is
        ' clicked again before the workbook closes.
        ClickRibbon("CheckBoxNormal")
        Wb.Close()
    End Sub

    <Fact>
    Public Sub UploadShowsAnErrorWhoseTextSapLacksAsFailed()
        Dim Wb = OpenUploadWorkbook()
        ' The stand-in's T100 has no German text for "Entry & does not exist".
        Dim German = Function(Form As Form) As Boolean
                         ' The language is typed before Dialogs enters the password and presses
                         ' OK.
                         If TypeOf Form Is LoginFormNETCon Then CType(Form, LoginFormNETCon).TextBoxLanguage.Text = "D"
                         Return Dialogs()(Form)
                     End Function
        Fill(Wb, 6, "VBAK-AUART", "XX", "VBAK-VKORG", "1000", "KUAGV-KUNNR", "100123", "RV45A-KETDAT", "01.04.2025")
        Assert.Empty(Upload(Wb, "6:6", German))
        Assert.Equal("No message found ", MessageCell(Wb, 6).Value)
        ' The row is coloured red (3), as for a failed posting.
        Assert.Equal(3, CInt(MessageCell(Wb, 6).Interior.ColorIndex))
        Wb.Close()
    End Sub

    <Fact>
    Public Sub UploadStopsOnAMessagesSheetItCannotRead()
        Dim Wb = OpenUploadWorkbook()
        Dim Log = SAP.Middleware.Connector.SapSystem.Current.CallLog
        Dim Logged = Log.Count
        ' A note beside the Messages table: its column has no type in row 1.
        Dim Sheet = CType(Wb.Worksheets("Messages"), Excel.Worksheet)
        Sheet.Range("L3").Value = "Note"
        Sheet.Range("L4").Value = "Ask Bob"
        Fill(Wb, 6, "VBAK-AUART", "OR", "VBAK-VKORG", "1000", "KUAGV-KUNNR", "100123", "RV45A-KETDAT", "01.04.2025")
        Assert.StartsWith("Error reading header and data types. ", Upload(Wb, "6:6", Dialogs()).First())
        ' No call reached SAP: the upload stopped before sending anything.
        Assert.Equal(Logged, Log.Count)
        Wb.Close()
    End Sub

    <Fact>
    Public Sub LoopUploadGroupsRowsByHeaderKeyAndRetries()
        Dim Wb = OpenUploadWorkbook()
        ' Each open workbook is handled by its own object, kept in WorkbooksCallTransaction.
        Dim Handler = Globals.ThisAddIn.WorkbooksCallTransaction(Wb)
        ' As a recording with items gives it: the Overview screen once per row of a group (LoopStart), then once more to
        ' save (LoopEnd, its fields copied); rows with the same order type (HeaderKey) make one order.
        Dim Lines = BDCLine.BDCDataTableToList(ExcelHelper.ReadTable(CType(Wb.Worksheets("BDC"), Excel.Worksheet)))
        Dim Overview = Lines.SkipWhile(Function(l) l.Dynpro <> "4001").ToList()
        ' The clones form the closing pass: the first three Overview lines plus the sold-to and
        ' date lines. Cloning leaves the original lines unchanged.
        Dim Closing = Overview.Take(3).Concat(Overview.Where(Function(l) l.FNam = "KUAGV-KUNNR" OrElse l.FNam = "RV45A-KETDAT")).Select(Function(l) CType(l.Clone, BDCLine)).ToList()
        For Each l In Closing
            l.CopyFromLineNumber = If(l.DynamicField, CStr(l.LineNum), "")
            ' Adding 1000 keeps the clones' numbers clear of the recorded lines.
            l.LineNum += 1000
        Next
        Closing(0).LoopEnd = True
        Overview(0).LoopStart = True
        ' The per-row passes press Enter (/00) instead of the recorded code, so that only the
        ' closing pass saves.
        Overview.Single(Function(l) l.FNam = "BDC_OKCODE").FVal = "/00"
        Lines.Single(Function(l) l.FNam = "VBAK-AUART").HeaderKey = True
        ' WriteDataHeaders runs after WriteBDC, so the Data headers follow the lines just written,
        ' including the new flags.
        Handler.WriteBDC(Lines.Concat(Closing).ToList())
        Handler.WriteDataHeaders()

        Fill(Wb, 6, "VBAK-AUART", "OR", "VBAK-VKORG", "1000", "KUAGV-KUNNR", "100123", "RV45A-KETDAT", "01.04.2025", "RV45A-MABNR(01)", "M-1", "RV45A-KWMENG(01)", 1)
        Fill(Wb, 7, "VBAK-AUART", "OR", "VBAK-VKORG", "1000", "KUAGV-KUNNR", "100123", "RV45A-KETDAT", "01.04.2025", "RV45A-MABNR(01)", "M-2", "RV45A-KWMENG(01)", "x")
        Fill(Wb, 8, "VBAK-AUART", "RE", "VBAK-VKORG", "2000", "KUAGV-KUNNR", "100124", "RV45A-KETDAT", "02.04.2025", "RV45A-MABNR(01)", "M-3", "RV45A-KWMENG(01)", 2)
        Upload(Wb, "6:8", Dialogs())
        ' Row 7's item went into row 6's call (its bad quantity fails that order); row 8 is an order of its own.
        Assert.Equal("Entry x is not valid for field RV45A-KWMENG(01) (number) ", MessageCell(Wb, 6).Value)
        ' Row 7 gets no message of its own, because its item was sent in row 6's call.
        Assert.Null(MessageCell(Wb, 7).Value)
        Dim Posted = System.Text.RegularExpressions.Regex.Match(CStr(MessageCell(Wb, 8).Value), "^Returns (\d+) has been saved $")
        Assert.True(Posted.Success, CStr(MessageCell(Wb, 8).Value))

        ' A RetryDelay on the returned message repeats the call: six retries after the first, so seven postings.
        Dim Messages = MessageLine.MessageDataTableToList(ExcelHelper.ReadTable(CType(Wb.Worksheets("Messages"), Excel.Worksheet)))
        ' V1 311 is the "has been saved" message.
        Messages.Single(Function(m) m.Id = "V1" AndAlso m.Number = "311").RetryDelay = "10"
        Handler.WriteMessages(Messages)
        Upload(Wb, "8:8", Dialogs())
        ' The seven postings take the next seven numbers. If row 8 first saved Returns 5000, the
        ' last posting reports 5007.
        Assert.Equal("Returns " & (CInt(Posted.Groups(1).Value) + 7) & " has been saved ", MessageCell(Wb, 8).Value)
        Wb.Close()
    End Sub

    ''' <summary>Clicks the ribbon button, lets Change edit the grid of the form it opens and saves.</summary>
    Private Shared Sub Edit(Of TForm As Form)(RibbonButton As String, Change As Action(Of TForm))
        ' Any other form is left unanswered. The result is whether Press found and pressed
        ' ButtonOK.
        ClickRibbon(RibbonButton, Function(Form)
                                      If Not TypeOf Form Is TForm Then Return False
                                      Change(CType(Form, TForm))
                                      Return Press(Form, "ButtonOK")
                                  End Function)
    End Sub

    ''' <summary>Ticks or clears the check box of the BDC line named FNam as the user does, with the space key.</summary>
    Private Shared Sub Tick(F As FormBDCTable, FNam As String, Column As String)
        ' The space key acts on the current cell, so that cell is selected first.
        F.DataGridView1.CurrentCell = F.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, BDCLine).FNam = FNam).Cells(Column)
        ' ProcessSpaceKey is DataGridView's non-public handler for the space key. Calling it
        ' toggles the check box cell as a key press does, so the form's own cell handlers run,
        ' which writing Value directly would not do.
        GetType(DataGridView).GetMethod("ProcessSpaceKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.DataGridView1, {Keys.Space})
    End Sub

    <Fact>
    Public Sub EditRecordingRewritesBDCAndHeaderColumns()
        Dim Wb = OpenUploadWorkbook()
        ' LineNum is read before the edits, because BSTDK will refer to the date line by this
        ' number.
        Dim KETDAT = Line(Wb, "RV45A-KETDAT").LineNum
        Edit(Of FormBDCTable)("ButtonEditRecording", Sub(F)
                          ' Skip clears the fixed value ticked before it.
                          Tick(F, "VBAK-VTWEG", "FixedValue")
                          Tick(F, "VBAK-VTWEG", "Skip")
                          Assert.False(CBool(F.DataGridView1.CurrentRow.Cells("FixedValue").Value))
                          Tick(F, "VBKD-BSTKD", "SkipIfEmpty")
                          EditLine(F, "VBKD-BSTDK", "CopyFromLineNumber", CStr(KETDAT))
                          ' The loop view hides the skipped line; the standard view shows it again.
                          F.ButtonLoopTable.PerformClick()
                          F.ButtonStandardTable.PerformClick()
                          Assert.True(F.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, BDCLine).FNam = "VBAK-VTWEG").Visible)
                      End Sub)
        Assert.Equal({True, False, True}, {Line(Wb, "VBAK-VTWEG").Skip, Line(Wb, "VBAK-VTWEG").FixedValue, Line(Wb, "VBKD-BSTKD").SkipIfEmpty})
        Assert.Equal(CStr(KETDAT), Line(Wb, "VBKD-BSTDK").CopyFromLineNumber)
        ' Skipped and copying lines lose their columns.
        Assert.Equal({True, True}, {Header(Wb, "VBAK-VTWEG") Is Nothing, Header(Wb, "VBKD-BSTDK") Is Nothing})

        ' Fixed values lose their columns, and a line taken back into the upload gets its column again, after the others.
        Edit(Of FormBDCTable)("ButtonEditRecording", Sub(F)
                          ' AUART and VKORG become fixed values, and a second Skip tick takes
                          ' VTWEG back into the upload.
                          Tick(F, "VBAK-AUART", "FixedValue")
                          Tick(F, "VBAK-VKORG", "FixedValue")
                          Tick(F, "VBAK-VTWEG", "Skip")
                      End Sub)
        Dim Fields = {"VBAK-SPART", "KUAGV-KUNNR", "VBKD-BSTKD", "RV45A-KETDAT", "RV45A-MABNR(01)", "RV45A-KWMENG(01)", "VBAK-VTWEG"}
        ' Seven fields remain, in columns 1 to 7, with VTWEG last. AUART and VKORG are fixed, and
        ' BSTDK copies its value, so none of these three has a column.
        Assert.Equal(Fields.Select(Function(f, i) f & " " & (i + 1)), Fields.Select(Function(f) f & " " & Header(Wb, f).Column))
        ' The message column moves to 8, right after the seven field columns.
        Assert.Equal(Fields.Length + 1, CType(Wb.Worksheets("Data"), Excel.Worksheet).Range("MessageFromSAP").Column)
        Assert.Equal("VBAK-VTWEG" & vbLf & Line(Wb, "VBAK-VTWEG").Text, Header(Wb, "VBAK-VTWEG").Value)
        Assert.Equal(4, CInt(Header(Wb, "VBAK-VTWEG").Interior.ColorIndex))

        ' A line deleted in the full view alone is saved, and its column goes.
        Edit(Of FormBDCTable)("ButtonEditRecording", Sub(F)
                          F.ButtonFullTable.PerformClick()
                          F.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, BDCLine).FNam = "VBAK-SPART").Selected = True
                          F.ButtonDelete.PerformClick()
                      End Sub)
        Assert.DoesNotContain("VBAK-SPART", BDCLine.BDCDataTableToList(ExcelHelper.ReadTable(CType(Wb.Worksheets("BDC"), Excel.Worksheet))).Select(Function(l) l.FNam))
        ' Six fields are left once SPART is deleted, so the message column is now column 7.
        Assert.Equal(Fields.Length, CType(Wb.Worksheets("Data"), Excel.Worksheet).Range("MessageFromSAP").Column)
        ' A deleted message column comes back in column A, and a field taken back into the upload gets its column left of it.
        Dim Data = CType(Wb.Worksheets("Data"), Excel.Worksheet)
        Data.Range("MessageFromSAP").EntireColumn.Delete()
        ' AUART was fixed, so ticking FixedValue again clears it and takes the field back into the
        ' upload.
        Edit(Of FormBDCTable)("ButtonEditRecording", Sub(F) Tick(F, "VBAK-AUART", "FixedValue"))
        Assert.Equal({5, 1, 2}, {Header(Wb, "VBAK-AUART").Row, Header(Wb, "VBAK-AUART").Column, Data.Range("MessageFromSAP").Column})
        Wb.Close()
    End Sub

    <Fact>
    Public Sub EditRecordingOfTheBareTemplateShowsAnEmptyTable()
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        Dim Copy = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".xlsx")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EasyUploadTemplate.xlsx"), Copy)
        Dim Wb = App.Workbooks.Open(Copy)
        ' -1 stays if the form never opens, so the assertion then fails rather than passing.
        Dim Rows = -1
        Edit(Of FormBDCTable)("ButtonEditRecording", Sub(F) Rows = F.DataGridView1.Rows.Count)
        Assert.Equal(0, Rows)
        Wb.Close()
    End Sub

    <Fact>
    Public Sub EditMessagesKeepsEditsAndDeletions()
        Dim Wb = OpenUploadWorkbook()
        Dim Sheet = CType(Wb.Worksheets("Messages"), Excel.Worksheet)
        Dim Messages = MessageLine.MessageDataTableToList(ExcelHelper.ReadTable(Sheet))
        ' Adds a second message row, so that the deletion below has a row to remove.
        Messages.Add(New MessageLine With {.Type = "E", .Id = "00", .Number = "055", .Language = "E", .Text = "Fill in all required entry fields (&)"})
        Globals.ThisAddIn.WorkbooksCallTransaction(Wb).WriteMessages(Messages)
        ' A deletion alone is saved, and so are the edits made afterwards.
        Edit(Of FormMessageTable)("ButtonEditMessages", Sub(F)
                         F.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("Id").Value) = "00").Selected = True
                         F.ButtonDelete.PerformClick()
                     End Sub)
        Edit(Of FormMessageTable)("ButtonEditMessages", Sub(F)
                         ' After the deletion, the only row left is V1 311.
                         Dim Row = F.DataGridView1.Rows(0)
                         Row.Cells("IsSuccessMessage").Value = True
                         Row.Cells("RetryDelay").Value = "500"
                         Row.Cells("AlternativeText").Value = "Order &2 saved"
                     End Sub)
        Dim Saved = MessageLine.MessageDataTableToList(ExcelHelper.ReadTable(Sheet)).Single()
        Assert.Equal({"V1", "311", "500", "Order &2 saved"}, {Saved.Id, Saved.Number, Saved.RetryDelay, Saved.AlternativeText})
        Assert.True(Saved.IsSuccessMessage)
        Wb.Close()
    End Sub

    <Fact>
    Public Sub RegenerateDataSheetRebuildsAllHeaders()
        Dim Wb = OpenUploadWorkbook()
        ' The template is opened while regenerating. Comparing this count with the one at the end
        ' shows it was closed again.
        Dim Books = App.Workbooks.Count
        Fill(Wb, 6, "VBAK-AUART", "OR")
        ' Without the template file nothing is regenerated: the sheets and their data stay as they are.
        Dim Template = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EasyUploadTemplate.xlsx")
        ' The Finally block puts the template back even if the assertion fails, so later tests can
        ' still open it.
        File.Move(Template, Template & ".away")
        Try
            Assert.StartsWith("Cannot open EasyUploadTemplate.xlsx", ClickRibbon("ButtonRegen").First())
        Finally
            File.Move(Template & ".away", Template)
        End Try
        Assert.Equal({"Data", "BDC", "Info", "Messages"}, Wb.Worksheets.Cast(Of Excel.Worksheet).Select(Function(w) w.Name))
        ' The row below the AUART header, row 6, still holds the value typed before.
        Assert.Equal("OR", Header(Wb, "VBAK-AUART").Offset(1, 0).Value)

        ' The description is typed into the InputBox that regenerating shows.
        ClickRibbon("ButtonRegen", Dialogs(Description:="Orders again"))
        Dim Data = CType(Wb.Worksheets("Data"), Excel.Worksheet)
        Assert.Equal({"Data", "BDC", "Info", "Messages"}, Wb.Worksheets.Cast(Of Excel.Worksheet).Select(Function(w) w.Name))
        Assert.Equal("Orders again", Data.Range("A1").Value)
        ' Regenerating empties the data rows.
        Assert.Null(ExcelHelper.Cell(Data, 6, 1).Value)
        ' All ten recorded fields get columns again, in recording order, with the message column
        ' after them.
        Assert.Equal({1, 10, 11}, {Header(Wb, "VBAK-AUART").Column, Header(Wb, "RV45A-KWMENG(01)").Column, Data.Range("MessageFromSAP").Column})
        Assert.Equal(10, Data.Names.Cast(Of Excel.Name).Count(Function(n) n.Name.StartsWith("Data!Header")))
        Assert.Equal(Today, CType(Wb.Worksheets("Info"), Excel.Worksheet).Range("Last_changed_date").Value)
        Assert.Equal(Books, App.Workbooks.Count)
        Wb.Close()
    End Sub

    <Fact>
    Public Sub ConvertOldWorkbookToTheTemplate()
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        Dim Name = "Old " & Guid.NewGuid().ToString("N")
        Dim OldFile = Path.Combine(Folder, Name & ".xls")
        ' The old layout: Data with the description in A1; BDC with a header row and 19 columns per line (10 input
        ' field, 11 skip, 12 fixed value, 19 skip if empty).
        Dim Old = App.Workbooks.Add()
        Dim Data = CType(Old.Worksheets(1), Excel.Worksheet)
        Data.Name = "Data"
        Data.Range("A1").Value = "Old orders"
        Dim BDC = Old.Worksheets.Add()
        BDC.Name = "BDC"
        Dim Rows = {"LineNum|Program|Dynpro|DynBegin|FNam|FVal|Table|Field|Text|Dynamic|Skip|Fixed|13|14|15|16|17|18|SkipIfEmpty",
                    "1|||T|VA01", "2|SAPMV45A|101|X", "3||||BDC_OKCODE|/00", "4||||VBAK-AUART|OR|VBAK|AUART|Order Type|1",
                    "5||||VBAK-VKORG|1000|VBAK|VKORG|Sales Organization|1|0|1", "6|SAPMV45A|4001|X", "7||||BDC_OKCODE|=SICH",
                    "8||||KUAGV-KUNNR|100123|KUAGV|KUNNR|Sold-To Party|1", "9||||VBKD-BSTKD||VBKD|BSTKD|Cust. Reference|1|||||||||1"}
        For r = 0 To Rows.Length - 1
            Dim Cells = Rows(r).Split("|"c)
            For c = 0 To 18
                Dim Text = If(c < Cells.Length, Cells(c), "")
                ' The header row is all text. In the other rows, columns 10 and after become
                ' Booleans, true only for "1", and column 1 becomes an Integer. For example, the
                ' VKORG row gives column 10 True, 11 False, 12 True, and 13 to 19 False.
                ExcelHelper.Cell(BDC, r + 1, c + 1).Value = If(r > 0 AndAlso c >= 9, CObj(Text = "1"), If(r > 0 AndAlso c = 0, CObj(CInt(Text)), Text))
            Next
        Next
        ' xlExcel8 is the old .xls file format.
        Old.SaveAs(OldFile, Excel.XlFileFormat.xlExcel8)
        Old.Close()
        Old = App.Workbooks.Open(OldFile)

        ' A flag cell that is not a boolean stops the conversion, and says where, before the old file is touched.
        Dim Flag = ExcelHelper.Cell(CType(Old.Worksheets("BDC"), Excel.Worksheet), 5, 11)
        Flag.Value = "no"
        ' The expected text is checked as the add-in writes it.
        Assert.StartsWith("Error rading data from row 5.", ClickRibbon("ButtonConvert").Single())
        Assert.True(File.Exists(OldFile))
        ' Closes the workbook that the failed conversion registered last in
        ' WorkbooksCallTransaction.
        Globals.ThisAddIn.WorkbooksCallTransaction.Last.Key.Close()
        Flag.Value = False
        ' Makes the old workbook active again, so the second click converts it.
        Old.Activate()

        Dim Messages = ClickRibbon("ButtonConvert")
        Assert.Equal("Successfully converted Easy Upload template to new RoboTransact template." & vbLf & vbLf & "The old file is renamed to:" & vbLf & "ZZ_OLD_" & Name & ".xls", Messages.Single())
        Assert.False(File.Exists(OldFile))
        Assert.True(File.Exists(Path.Combine(Folder, "ZZ_OLD_" & Name & ".xls")))
        Dim Wb = App.ActiveWorkbook
        ' The new workbook keeps the old path with an "x" added, so ".xls" becomes ".xlsx".
        Assert.Equal(OldFile & "x", Wb.FullName)
        Assert.True(File.Exists(OldFile & "x"))
        Assert.DoesNotContain(App.Workbooks.Cast(Of Excel.Workbook), Function(w) w.Name.StartsWith("ZZ_OLD_"))
        Dim Lines = BDCLine.BDCDataTableToList(ExcelHelper.ReadTable(CType(Wb.Worksheets("BDC"), Excel.Worksheet)))
        ' Screen lines have an empty FNam, and the first line carries the transaction code.
        Assert.Equal({"VA01", "", "BDC_OKCODE", "VBAK-AUART", "VBAK-VKORG", "", "BDC_OKCODE", "KUAGV-KUNNR", "VBKD-BSTKD"}, Lines.Select(Function(l) l.FNam))
        ' Trim removes the spaces left by the transaction line's empty program and screen, giving
        ' "T 1".
        Assert.Equal({"T 1", "X 2 SAPMV45A 101", "X 6 SAPMV45A 4001"}, Lines.Where(Function(l) l.DynBegin <> "").Select(Function(l) Trim(l.DynBegin & " " & l.LineNum & " " & l.Program & " " & l.Dynpro)))
        Assert.Equal("Old orders", CType(Wb.Worksheets("Data"), Excel.Worksheet).Range("A1").Value)
        ' Input fields get columns, a fixed value does not, skip if empty is yellow.
        Assert.Equal({1, 2}, {Header(Wb, "VBAK-AUART").Column, Header(Wb, "KUAGV-KUNNR").Column})
        Assert.Null(Header(Wb, "VBAK-VKORG"))
        Assert.Equal(6, CInt(Header(Wb, "VBKD-BSTKD").Interior.ColorIndex))
        Assert.Equal("VA01", CType(Wb.Worksheets("Info"), Excel.Worksheet).Range("Transaction").Value)
        Wb.Close()
    End Sub

    <Fact>
    Public Sub ConvertReportsAFailure()
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        ' An old workbook whose BDC sheet is empty: the old file is renamed, then writing the BDC lines fails.
        Dim Old = App.Workbooks.Add()
        CType(Old.Worksheets(1), Excel.Worksheet).Name = "Data"
        Old.Worksheets.Add().Name = "BDC"
        Old.SaveAs(Path.Combine(Folder, "Empty " & Guid.NewGuid().ToString("N") & ".xls"), Excel.XlFileFormat.xlExcel8)
        Dim OldFile = Old.FullName
        Old.Close()
        Old = App.Workbooks.Open(OldFile)
        ' Only one message appears, and it does not report success.
        Assert.DoesNotContain("Successfully", ClickRibbon("ButtonConvert").Single())
        ' As in ConvertOldWorkbookToTheTemplate, this closes the workbook the failed conversion
        ' registered.
        Globals.ThisAddIn.WorkbooksCallTransaction.Last.Key.Close()
        Old.Close()
    End Sub

    <Fact>
    Public Sub UnlicensedUploadOfMoreThanThreeRowsSendsNothing()
        Dim Wb = OpenUploadWorkbook()
        For r = 6 To 9
            ' Four rows are filled, one more than the three an unlicensed upload takes.
            Fill(Wb, r, "VBAK-AUART", "OR", "VBAK-VKORG", "1000", "KUAGV-KUNNR", "100123", "RV45A-KETDAT", "01.04.2025")
        Next
        ' No logon is answered: the licence message is the only dialog.
        Dim Shown = Upload(Wb, "6:9")
        Assert.StartsWith("This product is an unlicensed so it has limited functionality and will only import 3 rows at a time To SAP.", Shown.Single())
        ' No row got a message back, so none was sent.
        Assert.All({6, 7, 8, 9}, Sub(r) Assert.Null(MessageCell(Wb, r).Value))
        Wb.Close()
    End Sub

    <Fact>
    Public Sub UploadWithoutTheMessageColumnSaysSo()
        Dim Wb = OpenUploadWorkbook()
        ' Deleting the column also removes the range behind the name MessageFromSAP.
        CType(Wb.Worksheets("Data"), Excel.Worksheet).Range("MessageFromSAP").EntireColumn.Delete()
        Assert.Equal("Not able to find the column for messages", Upload(Wb, "6:6").Single())
        Wb.Close()
    End Sub

    <Theory>
    <InlineData("1", "07.04.2025")>
    <InlineData("2", "04/07/2025")>
    <InlineData("3", "04-07-2025")>
    <InlineData("4", "2025.04.07")>
    <InlineData("5", "2025/04/07")>
    <InlineData("6", "2025-04-07")>
    <InlineData("9", "07.04.2025")>
    Public Sub DatesGoToSapInTheSAPDateFormatSetting(Setting As String, Expected As String)
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, Setting)
        ' A converter with no destination is enough here, because only the date conversion is
        ' called.
        Assert.Equal(Expected, New SAPCallTransactionNETCon(Nothing, ISAPCallTransaction.BatchMode.Normal).ConvertToUsersDateFormat(#4/7/2025#))
        ' Setting "9" formats as "1" does and is stored back as "1". Every other setting stays as
        ' it was set.
        Assert.Equal(If(Setting = "9", "1", Setting), Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.SAPDateFormat))
    End Sub

    ''' <summary>The Messages row (Id, Number) marked as given decides how the posting of a recorded VA01 reads.</summary>
    <Theory>
    <InlineData("00", "055", True, False, "", False, True, 0)>
    <InlineData("V1", "311", True, False, "", True, True, 0)>
    <InlineData("V1", "311", False, True, "", True, False, 0)>
    <InlineData("V1", "311", False, False, "250", True, True, 250)>
    Public Sub ReturnedMessagesFollowTheMessagesSheet(Id As String, Number As String, Success As Boolean, Suppress As Boolean, RetryDelay As String,
                                                     OK As Boolean, TextShown As Boolean, RetryInMs As Integer)
        UseSapStandIn()
        Dim Config = Globals.ThisAddIn.SAPDestinationConfigurationNETCon
        ' The login is set directly, so no logon dialog opens.
        Config.CurrentUserLogin = New SAPDestinationConfigNETCon.CurrentUserDetails With {.UserName = "ALICE", .Password = "Welcome1", .Client = "100", .Language = "E"}
        Dim Destination = SAP.Middleware.Connector.RfcDestinationManager.GetDestination(Config.GetParameters("DEV"))
        ' VA01 is recorded straight through the connector, without the ribbon. The recording
        ' brings back its lines and the messages it met.
        Dim Recorded = New SAPRecordingNETCon(Destination).RunRecording("VA01")
        Dim Messages = Recorded.Messages
        ' A fresh recording's messages hold no 00 055, so it is added here so that the first case
        ' has a row to mark.
        Messages.Add(New MessageLine With {.Type = "E", .Id = "00", .Number = "055", .Language = "E", .Text = "Fill in all required entry fields (&)"})
        With Messages.Single(Function(m) m.Id = Id AndAlso m.Number = Number)
            .IsSuccessMessage = Success
            .SupressMessage = Suppress
            .RetryDelay = RetryDelay
        End With
        ' The recorded lines are posted with their recorded values. In the data rows, marking only
        ' 00 055 as success gives OK False, but still a text. Suppressing V1 311 gives OK with no
        ' text. A RetryDelay of "250" gives RetryInMs 250.
        Dim Result = New SAPCallTransactionNETCon(Destination, ISAPCallTransaction.BatchMode.Normal) With {.MessageList = Messages}.CallTransaction(Recorded.BDC, Nothing)
        Assert.Equal({OK, TextShown}, {Result.OK, Result.MessageText <> ""})
        Assert.Equal(RetryInMs, Result.RetryInMs)
    End Sub

End Class
