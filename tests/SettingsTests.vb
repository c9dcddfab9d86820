Imports System.IO
Imports System.Reflection
Imports ExcelAddIn1
Imports SAP.Middleware.Connector

' J2 connections, J3 user settings and J4 licence and About, through the ribbon's Settings button (FormSetup and the
' SapServicesPicker it opens), and the rules they rest on. The add-in keeps its files under the application-data folder
' (the test command gives the run its own one); whatever was there before a test is put back after it.
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' SAP GUI's landscape files are read from here. The tests overwrite them, so they are among
    ''' the files saved and restored.
    ''' </summary>
    Private Shared ReadOnly LandscapeFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SAP", "Common")
    ''' <summary>
    ''' This maps each path to its prior bytes, or to Nothing when the file did not exist, which
    ''' Dispose uses to decide whether to restore or delete.
    ''' </summary>
    Private ReadOnly Saved As New Dictionary(Of String, Byte())

    Public Sub New()
        ' The host is started first, so ConnectionFileName is available when the files are saved.
        TestHost.OnUiThread(AddressOf Host.Program.Start)
        Directory.CreateDirectory(LandscapeFolder)
        For Each f In {Globals.ThisAddIn.ConnectionFileName, SettingsFile, Path.Combine(LandscapeFolder, "SAPUILandscape.xml"), Path.Combine(LandscapeFolder, "Included.xml")}
            Saved(f) = If(File.Exists(f), File.ReadAllBytes(f), Nothing)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each s In Saved
            ' Files absent before the test are deleted; the others are rewritten byte for byte.
            If s.Value Is Nothing Then File.Delete(s.Key) Else File.WriteAllBytes(s.Key, s.Value)
        Next
        ' Reloading makes the add-in's in-memory connections and settings match the restored
        ' files, so later tests see the prior state.
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ReloadSetup()
        Globals.ThisAddIn.UserSettings = New UserSettings(SettingsFile)
    End Sub

    Private Shared ReadOnly Property SettingsFile As String
        Get
            ' The user settings file sits in the same folder as the connections file.
            Return Path.Combine(Path.GetDirectoryName(Globals.ThisAddIn.ConnectionFileName), "UserSettings.xml")
        End Get
    End Property

    ''' <summary>SAP GUI's landscape file: a direct and a load-balanced service (and one of another type), and an Include
    ''' holding a load-balanced service whose message server is not listed.</summary>
    Private Shared Function WriteLandscape() As String
        Dim Included = Path.Combine(LandscapeFolder, "Included.xml")
        ' This service names message server m9, which no Messageserver entry lists. The mapping
        ' test therefore expects its MessageServer to stay empty.
        File.WriteAllText(Included, "<Landscape><Services><Service type=""SAPGUI"" name=""PRD"" msid=""m9"" server=""SPACE"" client=""300""/></Services></Landscape>")
        Dim Main = Path.Combine(LandscapeFolder, "SAPUILandscape.xml")
        ' The FIORI service must be skipped. The mapping test expects "devhost:3207" to give host
        ' devhost and system number 07, and client "5" to become "005".
        File.WriteAllText(Main,
            "<?xml version=""1.0"" encoding=""UTF-8""?><Landscape version=""1""><Services>" &
            "<Service type=""SAPGUI"" uuid=""s1"" name=""DEV direct"" systemid=""DEV"" mode=""1"" server=""devhost:3207"" client=""5"" language=""EN""/>" &
            "<Service type=""FIORI"" uuid=""s0"" name=""Launchpad"" url=""https://fiori.example/""/>" &
            "<Service type=""SAPGUI"" uuid=""s2"" name=""QAS balanced"" systemid=""QAS"" msid=""m1"" server=""PUBLIC"" client=""100"" language=""DE"" user=""ALICE""/>" &
            "</Services><Messageservers><Messageserver uuid=""m1"" name=""QAS"" host=""qasms"" port=""3600""/></Messageservers>" &
            "<Includes><Include url=""" & Included & """ index=""0""/></Includes></Landscape>")
        Return Main
    End Function

    ''' <summary>As a user clicks a button, radio or switch (which takes the focus).</summary>
    Private Shared Sub Click(Target As Control)
        ' Selecting first moves the focus as a mouse click would, so the previous control's
        ' focus-change handlers run before the click. A CheckBox is toggled; other controls get a
        ' late-bound PerformClick.
        Target.Select()
        If TypeOf Target Is CheckBox Then
            CType(Target, CheckBox).Checked = Not CType(Target, CheckBox).Checked
        Else
            CObj(Target).PerformClick()
        End If
    End Sub

    Private Shared Function Fields(c As Connection) As String
        ' Every public property is joined as Name=Value in reflection order, which the expected
        ' strings follow. CStr of Nothing gives an empty text.
        Return String.Join("|", GetType(Connection).GetProperties().Select(Function(p) p.Name & "=" & CStr(p.GetValue(c))))
    End Function

    <Fact>
    Public Sub ConnectionsPageAddsEditsDeletesAndSavesConnections()
        WriteLandscape()
        File.Delete(Globals.ThisAddIn.ConnectionFileName)
        ' With no connections file, reloading leaves the setup page with an empty list.
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ReloadSetup()
        Dim Pick As String = Nothing

        Dim Messages = TestHost.ClickRibbon("ButtonSetup",
            Function(Form)
                ' The picker opens from the landscape menu item and is answered with the service
                ' named in Pick, which is set before each menu click.
                If TypeOf Form Is SapServicesPicker Then
                    Dim Picker = CType(Form, SapServicesPicker)
                    Assert.False(Picker.OK.Enabled)
                    ' OK follows the selection: with none left it is off again.
                    Picker.Connections.SelectedIndex = 0
                    ' Selecting an item and then clearing the selection shows that OK follows the
                    ' selection instead of staying on once set.
                    Picker.Connections.SelectedIndex = -1
                    Assert.False(Picker.OK.Enabled)
                    Picker.Connections.SelectedIndex = Picker.Connections.FindStringExact(Pick)
                    Picker.OK.PerformClick()
                    Return True
                End If
                If Not TypeOf Form Is FormSetup Then Return False
                With CType(Form, FormSetup)
                    Assert.Equal(0, .ConnectionList.Items.Count)
                    Dim Menu = Function(Text As String) .NewConnection.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = Text)

                    Pick = "QAS balanced"
                    Menu("Use connection from SAP Landscape").PerformClick()
                    Assert.True(.RadioButtonLoadBalancingYes.IsChecked)
                    ' Loading the balanced service fills the load-balancing fields. The user name
                    ' is expected empty, even though the landscape entry has a user.
                    Assert.Equal({"QAS balanced", "qasms", "QAS", "PUBLIC", "100", "DE", ""}, { .TextBoxName.Text, .TextBoxMessageServer.Text, .TextBoxSID.Text, .TextBoxLogonGroup.Text, .TextBoxClient.Text, .TextBoxLanguage.Text, .TextBoxUserName.Text})

                    Menu("New empty connection").PerformClick()
                    Type(.TextBoxName, "DEV")
                    Type(.TextBoxHost, "devhost")
                    Type(.TextBoxSystemNumber, "7")
                    ' A one-digit system number sets the error provider and disables Apply until
                    ' it is replaced by "07".
                    Assert.Equal("Enter a 2 digit number", .systemNumberErrorProvider.GetError(.TextBoxSystemNumber))
                    Assert.False(.ApplyConnectionsSettings.Enabled)
                    Type(.TextBoxSystemNumber, "07")
                    Type(.TextBoxUserName, "BOB")
                    Type(.TextBoxClient, "100")
                    Type(.TextBoxLanguage, "EN")

                    ' The copy starts from DEV. Renaming it and switching to load balancing blanks
                    ' the host boxes shown on the page.
                    Click(.CopyConnection)
                    Type(.TextBoxName, "TST")
                    Click(.RadioButtonLoadBalancingYes)
                    Assert.Equal({"", ""}, { .TextBoxHost.Text, .TextBoxSystemNumber.Text})
                    Type(.TextBoxMessageServer, "tstms")
                    Type(.TextBoxSID, "TST")
                    Type(.TextBoxLogonGroup, "SPACE")

                    .ConnectionList.SelectedIndex = .ConnectionList.FindStringExact("DEV")
                    Click(.CheckBoxDefault)

                    ' Delete saves the list at once.
                    Pick = "PRD"
                    Menu("Use connection from SAP Landscape").PerformClick()
                    Click(.DeleteConnection)
                    ' Deleting PRD saves at once, and the file then holds DEV and TST as well,
                    ' although neither was ever applied.
                    Assert.Equal({"QAS balanced", "DEV", "TST"}, New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName).Connections.Keys)

                    .ConnectionList.SelectedIndex = .ConnectionList.FindStringExact("QAS balanced")
                    Type(.TextBoxClient, "200")
                    Type(.TextBoxMessageServer, "qasms2")
                    Click(.ApplyConnectionsSettings)
                    ' Apply saves the edits and then disables itself until the next change.
                    Assert.False(.ApplyConnectionsSettings.Enabled)
                    ' Two copies share the name "New connection": deleting another connection saves nothing and says why.
                    Click(.CopyConnection)
                    ' The two copies share the default name, so the later delete is refused with
                    ' the duplicate-name message and the file keeps its three connections.
                    Click(.CopyConnection)
                    .ConnectionList.SelectedIndex = .ConnectionList.FindStringExact("DEV")
                    Click(.DeleteConnection)
                    Assert.Equal({"QAS balanced", "DEV", "TST"}, New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName).Connections.Keys)
                    ' A change not applied is dropped when Cancel is answered Yes, and the dialog closes.
                    Type(.TextBoxMessageServer, "qasms3")
                    ' The unapplied "qasms3" is dropped, so the file keeps "qasms2" from the
                    ' earlier Apply.
                    Click(.RadButtonCancelConnection)
                End With
                Return True
            End Function)

        ' The message boxes come in order: confirmations for deleting PRD and DEV, the
        ' duplicate-name message naming the clashing name, then the cancel question.
        Assert.Equal({"Do you wish to remove this connection item it will be premanently deleted?", "Do you wish to remove this connection item it will be premanently deleted?",
                      "Your chosen name for this connection has been used before, re-enter!" & vbLf & "New connection", "Do you want cancel your changes."}, Messages)
        ' Switching the copy to load balancing blanks the host boxes, not the copy's own values; the logon ignores them.
        Assert.Equal({
            "Name=QAS balanced|UsesLoadBalancing=True|UseAsDefault=False|Client=200|UserName=|Language=DE|Host=|SystemNumber=|MessageServer=qasms2|SID=QAS|LogonGroup=PUBLIC",
            "Name=DEV|UsesLoadBalancing=False|UseAsDefault=True|Client=100|UserName=BOB|Language=EN|Host=devhost|SystemNumber=07|MessageServer=|SID=|LogonGroup=",
            "Name=TST|UsesLoadBalancing=True|UseAsDefault=False|Client=100|UserName=BOB|Language=EN|Host=devhost|SystemNumber=07|MessageServer=tstms|SID=TST|LogonGroup=SPACE"},
            New SAPDestinationConfigNETCon(Globals.ThisAddIn.ConnectionFileName).ConnectionList.Select(AddressOf Fields))
    End Sub

    <Fact>
    Public Sub UserSettingsPageSavesDateFormatAndLogging()
        Dim LogFolder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' Logging starts off, so clicking CheckBoxTrace turns it on.
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.LogEnabled, "False")

        TestHost.ClickRibbon("ButtonSetup",
            Function(Form)
                ' The folder browser opened by BrowseLoggingFolder is answered with LogFolder.
                ' Every other form is treated as FormSetup.
                If TestHost.ChooseFile(Form, LogFolder) Then Return True
                With CType(Form, FormSetup)
                    .RadPageViewSetup.SelectedPage = .RadPageViewPageUserSettings
                    Click(.Dateformat4)
                    Click(.CheckBoxTrace)
                    Click(.BrowseLoggingFolder)
                    Click(.ApplyUserSettings)
                    Assert.False(.ApplyUserSettings.Enabled)
                    .Close()
                End With
                Return True
            End Function)

        ' The folder is removed before the settings are read back, and the saved path must still
        ' be there.
        Directory.Delete(LogFolder)
        Dim Reloaded As New UserSettings(SettingsFile)
        Assert.Equal({"4", "True", LogFolder}, {Reloaded.GetParameter(UserSettings.Key.SAPDateFormat), Reloaded.GetParameter(UserSettings.Key.LogEnabled), Reloaded.GetParameter(UserSettings.Key.LogDir)})
        ' Date format 4 must be used by the call-transaction conversion, here created with no
        ' connection.
        Assert.Equal("2025.04.01", New SAPCallTransactionNETCon(Nothing, ISAPCallTransaction.BatchMode.Normal).ConvertToUsersDateFormat(#4/1/2025#))
    End Sub

    <Fact>
    Public Sub LicencePageShowsTheLicenceServersAnswerAndAboutShowsTheVersion()
        Dim Messages = TestHost.ClickRibbon("ButtonSetup",
            Function(Form)
                If Not TypeOf Form Is FormSetup Then Return False
                With CType(Form, FormSetup)
                    .RadPageViewSetup.SelectedPage = .RadPageViewPageAbout
                    ' The version text is built from the add-in assembly's file version attribute.
                    Assert.Equal("Current version no: " & GetType(FormSetup).Assembly.GetCustomAttribute(Of AssemblyFileVersionAttribute).Version & ".", .VersionText.Text)

                    .RadPageViewSetup.SelectedPage = .RadPageViewPageLicenseDetails
                    Assert.Same(.RadPageViewPageActivateLicense, .RadPageViewLicenseStates.SelectedPage)
                    Type(.TextBoxLicenseKey, "ABCD-EFGH-IJKL-MNOP")
                    Type(.RadTextBoxFullName, "Test User")
                    Type(.RadTextBoxEmail, "user@example.com")
                    Click(.RadButtonActivate)
                    ' The answer comes back on the UI thread (its message box is answered by TestHost).
                    Do While .RadWaitingBarActivaiting.Visible
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop
                    ' Because the key is refused, the page stays on activation.
                    Assert.Same(.RadPageViewPageActivateLicense, .RadPageViewLicenseStates.SelectedPage)
                    .Close()
                End With
                Return True
            End Function)

        ' The single message box shown must contain the server's refusal text.
        Assert.Contains("License key not found", Messages.Single())
        Assert.False(Globals.ThisAddIn.RoboLicenseManager.IsLicensed)
    End Sub

    <Fact>
    Public Sub LandscapeServicesMapToConnectionsIncludesLast()
        ' The included file's service is expected after the main file's services.
        Dim Services = New SapServices(WriteLandscape()).SAPServicesCollection
        Assert.Equal({
            "Name=DEV direct|UsesLoadBalancing=False|UseAsDefault=False|Client=005|UserName=|Language=EN|Host=devhost|SystemNumber=07|MessageServer=|SID=|LogonGroup=",
            "Name=QAS balanced|UsesLoadBalancing=True|UseAsDefault=False|Client=100|UserName=ALICE|Language=DE|Host=|SystemNumber=|MessageServer=qasms|SID=QAS|LogonGroup=PUBLIC",
            "Name=PRD|UsesLoadBalancing=True|UseAsDefault=False|Client=300|UserName=|Language=|Host=|SystemNumber=|MessageServer=|SID=|LogonGroup=SPACE"},
            Services.Select(AddressOf Fields))
    End Sub

    <Fact>
    Public Sub ParametersForDirectAndBalancedConnectionsInEachBatchMode()
        Dim Config As New SAPDestinationConfigNETCon(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        ' Each connection holds values for the other mode, and the credentials differ from the
        ' login. This shows GetParameters uses only fields of the connection's own mode and takes
        ' user, client and language from CurrentUserLogin.
        Config.Connections.Add("DEV", New Connection With {.Name = "DEV", .Host = "devhost", .SystemNumber = "07", .MessageServer = "unused", .Client = "999", .UserName = "UNUSED"})
        Config.Connections.Add("QAS", New Connection With {.Name = "QAS", .UsesLoadBalancing = True, .MessageServer = "qasms", .SID = "QAS", .LogonGroup = "PUBLIC", .Host = "unused"})
        Config.CurrentUserLogin = New SAPDestinationConfigNETCon.CurrentUserDetails With {.UserName = "ALICE", .Password = "secret", .Client = "100", .Language = "EN"}
        ' NAME is left out because it varies with the batch mode; the other keys are compared in
        ' order.
        Dim Text = Function(p As RfcConfigParameters) String.Join("|", p.Where(Function(kv) kv.Key <> "NAME").Select(Function(kv) kv.Key & "=" & kv.Value))

        Assert.Equal("ASHOST=devhost|SYSNR=07|USER=ALICE|PASSWD=secret|CLIENT=100|LANG=EN|USE_SAPGUI=0", Text(Config.GetParameters("DEV")))
        ' USE_SAPGUI is 0 in the default mode and 2 in ShowAllScreens, as it is in StoppOnErrors
        ' below.
        Assert.Equal("MSHOST=qasms|SYSID=QAS|GROUP=PUBLIC|USER=ALICE|PASSWD=secret|CLIENT=100|LANG=EN|USE_SAPGUI=2", Text(Config.GetParameters("QAS", ISAPCallTransaction.BatchMode.ShowAllScreens)))
        Assert.Equal("2", Config.GetParameters("DEV", ISAPCallTransaction.BatchMode.StoppOnErrors)("USE_SAPGUI"))
        ' Each batch mode must give its own destination NAME, so three distinct names are
        ' expected.
        Dim Names = [Enum].GetValues(GetType(ISAPCallTransaction.BatchMode)).Cast(Of ISAPCallTransaction.BatchMode).Select(Function(m) Config.GetParameters("DEV", m)("NAME"))
        Assert.Equal(3, Names.Distinct().Count())
    End Sub

End Class
