Imports System.IO
Imports ExcelAddIn1
Imports Excel = Microsoft.Office.Interop.Excel

' J1 (start-up, workbook recognition and the handlers' ribbon groups) and J17 (licence check at the first ribbon click),
' through the add-in as the host example loads it. Workbooks are opened from a temporary folder as a user opens a file.
Public Class StartupTests

    ''' <summary>
    ''' Host.Program.Start runs on the harness's UI thread before Globals.ThisAddIn is read, so
    ''' whichever test touches AddIn first also starts the add-in.
    ''' </summary>
    Private Shared ReadOnly Property AddIn As ThisAddIn
        Get
            TestHost.OnUiThread(AddressOf Host.Program.Start)
            Return Globals.ThisAddIn
        End Get
    End Property

    ''' <summary>Opens a copy of the template shipped beside the add-in.</summary>
    Private Shared Function OpenTemplateCopy() As Excel.Workbook
        ' A random name in the temp folder gives each test its own copy, so the template beside
        ' the add-in is never opened or changed.
        Dim File = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xlsx")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EasyUploadTemplate.xlsx"), File)
        Return App.Workbooks.Open(File)
    End Function

    ''' <summary>Makes a workbook with these sheets, saves it to a temporary file and opens that.</summary>
    Private Shared Function OpenWorkbookWithSheets(ParamArray Names As String()) As Excel.Workbook
        ' Names(0) renames the new book's default first sheet and each further name adds a sheet,
        ' so an empty Names fails at Names(0).
        Dim Wb = App.Workbooks.Add()
        CType(Wb.Worksheets(1), Excel.Worksheet).Name = Names(0)
        For Each Name In Names.Skip(1)
            Wb.Worksheets.Add().Name = Name
        Next
        Dim File = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xlsx")
        ' Saving, closing and reopening makes the add-in see the book arrive through
        ' Workbooks.Open, as a user's file would.
        Wb.SaveAs(File)
        Wb.Close()
        Return App.Workbooks.Open(File)
    End Function

    ''' <summary>Closes the books still open and deletes their files.</summary>
    Private Shared Sub CloseAll(ParamArray Books As Excel.Workbook())
        ' Only books still in App.Workbooks are handled, so Nothing from a failed open, or a book
        ' the test already closed, is skipped.
        For Each Wb In Books.Where(Function(b) b IsNot Nothing AndAlso App.Workbooks.Cast(Of Excel.Workbook).Contains(b))
            ' FullName is read before Close so the file can still be deleted once the book is
            ' gone.
            Dim File = Wb.FullName
            Wb.Close()
            If IO.File.Exists(File) Then IO.File.Delete(File)
        Next
    End Sub

    ''' <summary>
    ''' True when the book is a key in any of the four workbook dictionaries the add-in keeps.
    ''' </summary>
    Private Shared Function IsRegistered(Wb As Excel.Workbook) As Boolean
        Return AddIn.WorkbooksCallTransaction.ContainsKey(Wb) OrElse AddIn.WorkbooksRFC.ContainsKey(Wb) OrElse
               AddIn.WorkbooksFullFunction.ContainsKey(Wb) OrElse AddIn.WorkbooksOld.ContainsKey(Wb)
    End Function

    <Fact>
    Public Sub J1_StartUpGivesTheRoboTabAndTheSettingsItNeeds()
        ' Both being the same object shows the add-in was started against the harness's
        ' application.
        Assert.Same(App, AddIn.Application)
        Dim Robo = Ribbon.Tabs.Single(Function(t) t.Label = "Robo")
        Assert.Equal({"GroupGeneral", "GroupEasyUpload", "GroupRFC", "GroupOldTemplate", "GroupFullFunction"}, Robo.Groups.Select(Function(g) g.Name))
        ' Expected values follow the group order above, so with no recognised book active only
        ' GroupGeneral shows.
        Assert.Equal({True, False, False, False, False}, Robo.Groups.Select(Function(g) g.Visible))
        Assert.Equal("True", AddIn.UserSettings.GetParameter(UserSettings.Key.UseNETCon))
        Assert.NotNull(AddIn.ErrorLog)
        Assert.NotNull(AddIn.SAPDestinationConfigurationNETCon)
        Assert.False(AddIn.RoboLicenseManager.IsLicensed)
    End Sub

    <Fact>
    Public Sub J1_TemplateRegistersAndShowsItsGroupWhileActiveAndClosingRemovesIt()
        Dim Wb As Excel.Workbook = Nothing
        Dim Other As Excel.Workbook = Nothing
        Try
            Wb = OpenTemplateCopy()
            ' Last.Key is the most recently added entry, so books registered by earlier tests do
            ' not disturb the check.
            Assert.Same(Wb, AddIn.WorkbooksCallTransaction.Last.Key)
            Assert.Equal("Call transaction in SAP", Ribbon.GroupEasyUpload.Label)
            Assert.True(Ribbon.GroupEasyUpload.Visible)

            ' The new book becomes active, and the group's visibility follows whichever book is
            ' active.
            Other = App.Workbooks.Add()
            Assert.False(Ribbon.GroupEasyUpload.Visible)
            Wb.Activate()
            Assert.True(Ribbon.GroupEasyUpload.Visible)

            Wb.Close()
            Assert.False(AddIn.WorkbooksCallTransaction.ContainsKey(Wb))
            Assert.False(Ribbon.GroupEasyUpload.Visible)
        Finally
            CloseAll(Wb, Other)
        End Try
    End Sub

    <Fact>
    Public Sub J1_WorkbooksAreRecognisedByTheirSheets()
        Dim Rfc As Excel.Workbook = Nothing
        Dim Old As Excel.Workbook = Nothing
        Dim Plain As Excel.Workbook = Nothing
        Try
            ' Each set of sheet names picks one kind: Data, FunctionStepList and Parameters give
            ' RFC, Data and BDC give Old, and Data with Parameters alone gives none.
            Rfc = OpenWorkbookWithSheets("Data", "FunctionStepList", "Parameters")
            Assert.Same(Rfc, AddIn.WorkbooksRFC.Last.Key)
            Assert.True(Ribbon.GroupRFC.Visible)

            Old = OpenWorkbookWithSheets("Data", "BDC")
            Assert.Same(Old, AddIn.WorkbooksOld.Last.Key)
            Assert.Equal({False, True}, {Ribbon.GroupRFC.Visible, Ribbon.GroupOldTemplate.Visible})

            Plain = OpenWorkbookWithSheets("Data", "Parameters")
            Assert.False(IsRegistered(Plain))
            Assert.Equal({False, False, False}, {Ribbon.GroupRFC.Visible, Ribbon.GroupOldTemplate.Visible, Ribbon.GroupEasyUpload.Visible})

            ' Closing inside the Try checks that the books are unregistered; the Finally then
            ' skips them as no longer open and closes only Plain.
            CloseAll(Rfc, Old)
            Assert.False(AddIn.WorkbooksRFC.ContainsKey(Rfc) OrElse AddIn.WorkbooksOld.ContainsKey(Old))
        Finally
            CloseAll(Rfc, Old, Plain)
        End Try
    End Sub

    <Fact>
    Public Sub J17_FirstRibbonClickRunsTheLicenceCheckAndUnlicensedKeepsRecording()
        ' As in a fresh session: the check has not run, and an earlier session had disabled recording.
        GetType(Ribbon1).GetProperty("_licenseStatusCheckedAlready", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Ribbon, False)
        ' Recording disabled and the button hidden give a state the first click's licence check
        ' must undo.
        AddIn.UserSettings.SetParameter(UserSettings.Key.DisableRecording, "true")
        Ribbon.ButtonRecord.Visible = False

        ' The handler closes the FormInputTypes dialog the click opens and claims it by returning
        ' True; message boxes get their default button.
        ClickRibbon("ButtonRecord", Function(Form)
                                        If TypeOf Form IsNot FormInputTypes Then Return False
                                        Form.Close()
                                        Return True
                                    End Function)

        Assert.True(Ribbon.ButtonRecord.Visible)
        ' A fresh UserSettings read from the file checks that the change was saved to disk, not
        ' only set in memory.
        Dim Settings As New UserSettings(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ExcelAddIn1", "UserSettings.xml"))
        Assert.Equal("false", Settings.GetParameter(UserSettings.Key.DisableRecording))
    End Sub

End Class
