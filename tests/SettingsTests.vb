Imports System.IO
Imports ExcelAddIn1
Imports SAP.Middleware.Connector

' J2 connections, J3 user settings and J4 licence/About through the ribbon's Settings button (FormSetup, SapServicesPicker),
' and the rules they rest on. The files live in the add-in's own folders under the application-data folder (the test
' command gives the run its own one); whatever was there before is put back afterwards.
Public Class SettingsTests
    Implements IDisposable

    Private Shared ReadOnly AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Private Shared ReadOnly LandscapeFolder As String = Path.Combine(AppData, "SAP", "Common")
    Private ReadOnly Saved As New Dictionary(Of String, Byte())

    Public Sub New()
        TestHost.App.ToString()
        Directory.CreateDirectory(LandscapeFolder)
        For Each f In {Globals.ThisAddIn.ConnectionFileName, SettingsFile, Path.Combine(LandscapeFolder, "SAPUILandscape.xml"), Path.Combine(LandscapeFolder, "Included.xml")}
            Saved(f) = If(File.Exists(f), File.ReadAllBytes(f), Nothing)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each s In Saved
            If s.Value Is Nothing Then File.Delete(s.Key) Else File.WriteAllBytes(s.Key, s.Value)
        Next
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ReloadSetup()
        Globals.ThisAddIn.UserSettings = New UserSettings(SettingsFile)
    End Sub

    Private Shared ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(Path.GetDirectoryName(Globals.ThisAddIn.ConnectionFileName), "UserSettings.xml")
        End Get
    End Property

    ''' <summary>SAP GUI's landscape file: a direct and a load-balanced service, and an Include with one more service.</summary>
    Private Shared Function WriteLandscape() As String
        Dim Included = Path.Combine(LandscapeFolder, "Included.xml")
        File.WriteAllText(Included, "<Landscape><Services><Service type=""SAPGUI"" name=""PRD"" mode=""1"" server=""prdhost:3201"" client=""300""/></Services></Landscape>")
        Dim Main = Path.Combine(LandscapeFolder, "SAPUILandscape.xml")
        File.WriteAllText(Main,
            "<?xml version=""1.0"" encoding=""UTF-8""?><Landscape version=""1""><Services>" &
            "<Service type=""SAPGUI"" uuid=""s1"" name=""DEV direct"" systemid=""DEV"" mode=""1"" server=""devhost:3207"" client=""5"" language=""EN""/>" &
            "<Service type=""SAPGUI"" uuid=""s2"" name=""QAS balanced"" systemid=""QAS"" msid=""m1"" server=""PUBLIC"" client=""100"" language=""DE"" user=""ALICE""/>" &
            "</Services><Messageservers><Messageserver uuid=""m1"" name=""QAS"" host=""qasms"" port=""3600""/></Messageservers>" &
            "<Includes><Include url=""" & Included & """ index=""0""/></Includes></Landscape>")
        Return Main
    End Function

    ''' <summary>As a user types into a box and tabs on: focus, text, focus leaves (validation, binding).</summary>
    Private Shared Sub Type(Box As Control, Text As String)
        Box.Focus()
        Box.Text = Text
        Box.FindForm().SelectNextControl(Box, True, True, True, True)
    End Sub

    Private Shared Sub Click(Button As Control)
        Button.Focus()
        CType(Button, IButtonControl).PerformClick()
    End Sub

    Private Shared Sub Shot(Name As String)
        Application.DoEvents()
        Process.Start("import", "-window root /tmp/shots/" & Name & ".png").WaitForExit()
    End Sub

    <Fact>
    Public Sub ConnectionsPageAddsEditsDeletesAndSavesConnections()
        WriteLandscape()
        File.Delete(Globals.ThisAddIn.ConnectionFileName)
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ReloadSetup()
        Dim Pick As String = Nothing

        Dim Messages = TestHost.ClickRibbon("ButtonSetup",
            Function(Form)
                If TypeOf Form Is SapServicesPicker Then
                    Dim Picker = CType(Form, SapServicesPicker)
                    Shot("picker")
                    Picker.Connections.SelectedIndex = Picker.Connections.FindStringExact(Pick)
                    Picker.OK.PerformClick()
                    Return True
                End If
                If Not TypeOf Form Is FormSetup Then Return False
                With CType(Form, FormSetup)
                    Shot("setup-empty")
                    Assert.Equal(0, .ConnectionList.Items.Count)
                    Dim Menu = Function(Text As String) .NewConnection.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = Text)

                    Pick = "QAS balanced"
                    Menu("Use connection from SAP Landscape").PerformClick()
                    Shot("setup-qas")
                    Assert.Equal("QAS balanced", .TextBoxName.Text)
                    Assert.True(.RadioButtonLoadBalancingYes.IsChecked)
                    Assert.Equal({"qasms", "QAS", "PUBLIC", "100", "DE", ""}, { .TextBoxMessageServer.Text, .TextBoxSID.Text, .TextBoxLogonGroup.Text, .TextBoxClient.Text, .TextBoxLanguage.Text, .TextBoxUserName.Text})

                    Menu("New empty connection").PerformClick()
                    Type(.TextBoxName, "DEV")
                    Type(.TextBoxHost, "devhost")
                    Type(.TextBoxSystemNumber, "07")
                    Type(.TextBoxUserName, "BOB")
                    Type(.TextBoxClient, "100")
                    Type(.TextBoxLanguage, "EN")
                    Shot("setup-dev")

                    Click(.CopyConnection)
                    Type(.TextBoxName, "TST")
                    Click(.RadioButtonLoadBalancingYes)
                    Type(.TextBoxMessageServer, "tstms")
                    Type(.TextBoxSID, "TST")
                    Type(.TextBoxLogonGroup, "SPACE")
                    Shot("setup-tst")

                    .ConnectionList.SelectedIndex = .ConnectionList.FindStringExact("DEV")
                    Click(.CheckBoxDefault)

                    Pick = "PRD"
                    Menu("Use connection from SAP Landscape").PerformClick()
                    Click(.DeleteConnection)
                    Assert.Equal({"QAS balanced", "DEV", "TST"}, New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName).Connections.Keys)

                    .ConnectionList.SelectedIndex = .ConnectionList.FindStringExact("QAS balanced")
                    Type(.TextBoxClient, "200")
                    Type(.TextBoxMessageServer, "qasms2")
                    Assert.True(.ApplyConnectionsSettings.Enabled)
                    Click(.ApplyConnectionsSettings)
                    Assert.False(.ApplyConnectionsSettings.Enabled)
                    Click(.RadButtonCancelConnection)
                End With
                Return True
            End Function)

        Assert.Equal({"Do you wish to remove this connection item it will be premanently deleted?"}, Messages)
        Dim Saved = New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName).Connections
        Assert.Equal({"QAS balanced", "DEV", "TST"}, Saved.Keys)
        With Saved("QAS balanced")
            Assert.Equal({"True", "False", "qasms2", "QAS", "PUBLIC", "200", "DE", ""}, {CStr(.UsesLoadBalancing), CStr(.UseAsDefault), .MessageServer, .SID, .LogonGroup, .Client, .Language, .UserName})
        End With
        With Saved("DEV")
            Assert.Equal({"False", "True", "devhost", "07", "100", "EN", "BOB"}, {CStr(.UsesLoadBalancing), CStr(.UseAsDefault), .Host, .SystemNumber, .Client, .Language, .UserName})
        End With
        With Saved("TST")
            Assert.Equal({"True", "False", "tstms", "TST", "SPACE", "100", "EN", "BOB"}, {CStr(.UsesLoadBalancing), CStr(.UseAsDefault), .MessageServer, .SID, .LogonGroup, .Client, .Language, .UserName})
        End With
    End Sub

End Class
