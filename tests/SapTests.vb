Imports ExcelAddIn1

' J5 (logging on to SAP) through LoginFormNETCon against the SAP stand-in and its SapSystem.xml.
Public Class SapTests

    <Fact>
    Public Sub LoginFormStaysOpenOnWrongPasswordAndClosesAfterPing()
        ' The host must run on the UI thread before Globals.ThisAddIn is read.
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        ' The add-in's configuration is saved here and restored in Finally, because the test swaps
        ' in one backed by a throwaway file.
        Dim Saved = Globals.ThisAddIn.SAPDestinationConfigurationNETCon
        ' A configuration of its own, so the add-in's connections file is not touched.
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon = New SAPDestinationConfigNETCon(File)
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections.Add("DEV", New Connection With {
            .Name = "DEV", .Host = "sapdev", .SystemNumber = "00", .UseAsDefault = True, .UserName = "ALICE", .Client = "100", .Language = "EN"})
        Try
            Dim Login As LoginFormNETCon = Nothing
            Dim Tries = 0
            ' Each time the login form is visible, the handler types a password and clicks OK. The
            ' first, wrong password brings one message box and keeps the form open; the second
            ' logs on.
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
            ' Answer returns the shown message texts. There is exactly one, from the wrong
            ' password, after two tries.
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
                    ' Cancel is clicked and the handler reports this form as handled, after which
                    ' LoginAborted must be set.
                    If f Is Cancelled Then Cancelled.Cancel.PerformClick()
                    Return f Is Cancelled
                End Function)
            Assert.True(Cancelled.LoginAborted)
        Finally
            Globals.ThisAddIn.SAPDestinationConfigurationNETCon = Saved
            IO.File.Delete(File)
        End Try
    End Sub

End Class
