Imports System.Text.RegularExpressions
Imports ExcelAddIn1
Imports SAP.Middleware.Connector

' J5 (logging on to SAP) and the SAP side of J6 (recording), J7 (upload by call transaction) and J13 (RFC steps),
' through the add-in's own classes against the SAP stand-in and its SapSystem.xml.
Public Class SapTests

    Private Shared Function Parameters(User As String, Password As String, Optional Client As String = "100") As RfcConfigParameters
        Dim Config As New SAPDestinationConfigNETCon(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
        Config.Connections.Add("DEV", New Connection With {.Name = "DEV", .Host = "sapdev", .SystemNumber = "00"})
        Config.CurrentUserLogin = New SAPDestinationConfigNETCon.CurrentUserDetails With {
            .UserName = User, .Password = Password, .Client = Client, .Language = "EN"}
        Return Config.GetParameters("DEV")
    End Function

    Private Shared Function Destination() As RfcDestination
        Return RfcDestinationManager.GetDestination(Parameters("alice", "Welcome1"))
    End Function

    ' VA01 as an upload sends it: the transaction line, two screens with their fields.
    Private Shared Function OrderLines(SoldTo As String) As List(Of BDCLine)
        Dim Lines As New List(Of BDCLine)
        For Each l In {"||T|VA01|", "SAPMV45A|0101|X||", "|||BDC_OKCODE|/00", "|||VBAK-AUART|OR", "|||VBAK-VKORG|1000",
                       "SAPMV45A|4001|X||", "|||BDC_OKCODE|=SICH", "|||KUAGV-KUNNR|" & SoldTo, "|||RV45A-KETDAT|01.04.2025"}
            Dim p = l.Split("|"c)
            Lines.Add(New BDCLine With {.LineNum = 10 * (Lines.Count + 1), .Program = p(0), .Dynpro = p(1), .DynBegin = p(2), .FNam = p(3), .FVal = p(4)})
        Next
        Return Lines
    End Function

    <Fact>
    Public Sub PingChecksPasswordAndClient()
        RfcDestinationManager.GetDestination(Parameters("alice", "Welcome1")).Ping()
        Dim Wrong = Assert.ThrowsAny(Of Exception)(Sub() RfcDestinationManager.GetDestination(Parameters("alice", "welcome1")).Ping())
        Assert.Equal("Name or password is incorrect (repeat logon)", Wrong.Message)
        Wrong = Assert.ThrowsAny(Of Exception)(Sub() RfcDestinationManager.GetDestination(Parameters("alice", "Welcome1", "300")).Ping())
        Assert.Equal("Client 300 is not available in this system", Wrong.Message)
    End Sub

    <Fact>
    Public Sub LoginFormStaysOpenOnWrongPasswordAndClosesAfterPing()
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        Dim Saved = Globals.ThisAddIn.SAPDestinationConfigurationNETCon
        ' A configuration of its own, so the add-in's connections file is not touched.
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon = New SAPDestinationConfigNETCon(File)
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections.Add("DEV", New Connection With {
            .Name = "DEV", .Host = "sapdev", .SystemNumber = "00", .UseAsDefault = True, .UserName = "ALICE", .Client = "100", .Language = "EN"})
        Try
            Dim Login As LoginFormNETCon = Nothing
            Dim Tries = 0
            Dim Shown = TestHost.Answer(Sub()
                                            Login = New LoginFormNETCon
                                            Login.ShowDialog()
                                        End Sub,
                Function(f)
                    If f Is Login AndAlso Login.Visible Then
                        Tries += 1
                        Login.TextBoxPassword.Text = If(Tries = 1, "wrong", "Welcome1")
                        Login.OK.PerformClick()
                    End If
                    Return False
                End Function)
            Assert.Equal({"Name or password is incorrect (repeat logon)"}, Shown)
            Assert.Equal(2, Tries)
            Assert.False(Login.LoginAborted)
            Assert.Equal("DEV", Login.DestinationName)
            Dim Cancelled As LoginFormNETCon = Nothing
            TestHost.Answer(Sub()
                                Cancelled = New LoginFormNETCon
                                Cancelled.ShowDialog()
                            End Sub,
                Function(f)
                    If f Is Cancelled Then Cancelled.Cancel.PerformClick()
                    Return f Is Cancelled
                End Function)
            Assert.True(Cancelled.LoginAborted)
        Finally
            Globals.ThisAddIn.SAPDestinationConfigurationNETCon = Saved
            IO.File.Delete(File)
        End Try
    End Sub

    <Fact>
    Public Sub CallTransactionPostsAndReportsTheNewNumber()
        Dim Upload As New SAPCallTransactionNETCon(Destination(), ISAPCallTransaction.BatchMode.Normal) With {
            .MessageList = New List(Of MessageLine) From {
                New MessageLine With {.Type = "S", .Id = "V1", .Number = "311", .Language = "E", .Text = "&1 &2 has been saved", .IsSuccessMessage = True}}}
        Dim First = Upload.CallTransaction(OrderLines("100123"), Nothing)
        Dim Second = Upload.CallTransaction(OrderLines("100124"), Nothing)
        Assert.True(First.OK)
        Dim Number = Regex.Match(First.MessageText, "^Standard Order (\d+) has been saved $").Groups(1).Value
        Assert.Equal("Standard Order " & (CInt(Number) + 1) & " has been saved ", Second.MessageText)
        Assert.False(Upload.MessageAdded)
    End Sub

    <Fact>
    Public Sub CallTransactionWithoutRequiredFieldFailsWithTheTextFromT100()
        Dim Upload As New SAPCallTransactionNETCon(Destination(), ISAPCallTransaction.BatchMode.Normal) With {.MessageList = New List(Of MessageLine)}
        Dim Result = Upload.CallTransaction(OrderLines(""), Nothing)
        Assert.False(Result.OK)
        Assert.Equal("Fill in all required entry fields (KUAGV-KUNNR) ", Result.MessageText)
        Assert.True(Upload.MessageAdded)
        Dim Added = Upload.MessageList.Single()
        Assert.Equal({"E", "00", "055", "E", "Fill in all required entry fields (&)"}, {Added.Type, Added.Id, Added.Number, Added.Language, Added.Text})
    End Sub

    <Fact>
    Public Sub RecordingGivesTransactionLineScreensAndFields()
        Dim Result = New SAPRecordingNETCon(Destination()).RunRecording("va01")
        Assert.Equal({"T", "VA01"}, {Result.BDC(0).DynBegin, Result.BDC(0).FNam})
        Assert.Equal(Result.BDC.Select(Function(l) l.LineNum).OrderBy(Function(n) n).Distinct(), Result.BDC.Select(Function(l) l.LineNum))
        Assert.Equal({"SAPMV45A 0101", "SAPMV45A 4001"}, Result.BDC.Where(Function(l) l.DynBegin = "X").Select(Function(l) l.Program & " " & l.Dynpro))
        Dim Material = Result.BDC.Single(Function(l) l.FNam = "RV45A-MABNR(01)")
        Assert.Equal({"RV45A", "MABNR", "Material", "M-100"}, {Material.Table, Material.Field, Material.Text, Material.FVal})
        Assert.True(Material.DynamicField)
        Assert.False(Result.BDC.First(Function(l) l.FNam = "BDC_OKCODE").DynamicField)
        Dim Saved = Result.Messages.Single()
        Assert.Equal({"S", "V1", "311", "&1 &2 has been saved"}, {Saved.Type, Saved.Id, Saved.Number, Saved.Text})
    End Sub

End Class
