Imports System.IO
Imports ExcelAddIn1
Imports Excel = Microsoft.Office.Interop.Excel

' J6-J12, the "Call transaction in SAP" jobs, clicked on the ribbon of the loaded add-in against the SAP stand-in (user
' ALICE of SapSystem.xml), and the rules they rest on. The upload workbook is made by the add-in itself (J6 records VA01)
' in a temporary folder; the other jobs work on copies of it.
Public Class CallTransactionTests

    Private Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "CallTransactionTests")
    Private Shared RecordedFile As String

    ''' <summary>The SAP stand-in as the default connection, written through the add-in's own settings classes.</summary>
    Private Shared Sub UseSapStandIn()
        Host.Program.Start()
        Dim Config As New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName)
        For Each Con In Config.ConnectionList
            Con.UseAsDefault = False
        Next
        Config.Connections("DEV") = New Connection With {.Name = "DEV", .Host = "sapdev", .SystemNumber = "00", .UseAsDefault = True,
                                                         .UserName = "ALICE", .Client = "100", .Language = "E"}
        Config.SaveSetup()
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon = New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName)
        Globals.ThisAddIn.Password = Nothing
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "1")
    End Sub

    ''' <summary>Answers a job's dialogs as the user does: the password at logon, Description in an InputBox, SaveAs in a
    ''' Save As dialog; any other dialog goes to Other.</summary>
    Private Shared Function Dialogs(Optional Other As Func(Of Form, Boolean) = Nothing, Optional Description As String = Nothing,
                                    Optional SaveAs As String = Nothing) As Func(Of Form, Boolean)
        Return Function(Form As Form) As Boolean
                   If TypeOf Form Is LoginFormNETCon Then
                       Dim Login = CType(Form, LoginFormNETCon)
                       Login.TextBoxPassword.Text = "Welcome1"
                       Login.OK.PerformClick()
                       Return True
                   End If
                   If Other IsNot Nothing AndAlso Other(Form) Then Return True
                   If SaveAs IsNot Nothing AndAlso ChooseFile(Form, SaveAs) Then Return True
                   Dim Box = AllControls(Form).OfType(Of TextBox).FirstOrDefault()
                   If Description IsNot Nothing AndAlso Box IsNot Nothing AndAlso Form.GetType().Assembly IsNot GetType(Ribbon1).Assembly Then
                       Box.Text = Description
                       Return Press(Form, "OK")
                   End If
                   Return False
               End Function
    End Function

    ''' <summary>Sets a column of the BDC lines named FNam in the grid of FormBDCTable, as the user ticks or types it.</summary>
    Private Shared Sub EditLine(F As FormBDCTable, FNam As String, Column As String, Value As Object)
        For Each Row As DataGridViewRow In F.DataGridView1.Rows
            If CType(Row.DataBoundItem, BDCLine).FNam = FNam Then Row.Cells(Column).Value = Value
        Next
    End Sub

    Private Shared Function Line(Wb As Excel.Workbook, FNam As String) As BDCLine
        Return BDCLine.BDCDataTableToList(ExcelHelper.ReadTable(CType(Wb.Worksheets("BDC"), Excel.Worksheet))).Single(Function(l) l.FNam = FNam)
    End Function

    ''' <summary>The header cell of the BDC line named FNam (Data!Header&lt;LineNum&gt;), Nothing without one.</summary>
    Private Shared Function Header(Wb As Excel.Workbook, FNam As String) As Excel.Range
        Dim Data = CType(Wb.Worksheets("Data"), Excel.Worksheet)
        Dim Name = Data.Names.Cast(Of Excel.Name).FirstOrDefault(Function(n) n.Name = "Data!Header" & Line(Wb, FNam).LineNum)
        Return If(Name Is Nothing OrElse CStr(Name.RefersTo).Contains("#REF"), Nothing, Name.RefersToRange)
    End Function

    ''' <summary>J6 once per run; its saved workbook is the base of the other jobs.</summary>
    Private Shared Function RecordVA01(Optional EditBDC As Action(Of FormBDCTable) = Nothing) As String
        UseSapStandIn()
        Directory.CreateDirectory(Folder)
        Dim File = Path.Combine(Folder, "VA01 " & Guid.NewGuid().ToString("N") & ".xlsx")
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
        ClickRibbon("ButtonRecord", Dialogs(Transaction, "Orders", File))
        Return File
    End Function

    ''' <summary>A fresh copy of the recorded workbook, opened (and so registered) as the user opens it.</summary>
    Private Shared Function OpenUploadWorkbook() As Excel.Workbook
        If RecordedFile Is Nothing Then
            RecordedFile = RecordVA01()
            App.Workbooks.Cast(Of Excel.Workbook).Single(Function(w) w.FullName = RecordedFile).Close()
        End If
        UseSapStandIn()
        Dim Copy = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".xlsx")
        File.Copy(RecordedFile, Copy)
        Return App.Workbooks.Open(Copy)
    End Function

    <Fact>
    Public Sub RecordCreatesTheUploadTemplate()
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
            Assert.Equal({5, i + 1}, {Cell.Row, Cell.Column})
            Assert.Equal(Fields(i) & vbLf & Line(Wb, Fields(i)).Text, Cell.Value)
            Assert.Equal(If(Fields(i) = "VBKD-BSTKD", 6, 4), CInt(Cell.Interior.ColorIndex))
        Next
        Assert.Equal("Message from upload to SAP", Data.Range("MessageFromSAP").Value)
        Assert.Equal(Fields.Length + 1, Data.Range("MessageFromSAP").Column)
        Assert.Null(Header(Wb, "BDC_OKCODE"))
        Dim Info = CType(Wb.Worksheets("Info"), Excel.Worksheet)
        Assert.Equal(Today, Info.Range("Recorded_date").Value)
        Assert.Equal("VA01", Info.Range("Transaction").Value)
        Assert.Equal(Excel.XlSheetVisibility.xlSheetHidden, CType(Wb.Worksheets("BDC"), Excel.Worksheet).Visible)
        Assert.True(Line(Wb, "VBKD-BSTKD").SkipIfEmpty)
        Assert.Equal("&1 &2 has been saved", ExcelHelper.ReadTable(CType(Wb.Worksheets("Messages"), Excel.Worksheet)).Rows(0)("Text"))
        Wb.Close()
    End Sub

End Class
