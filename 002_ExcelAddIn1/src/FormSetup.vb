' Shows the add-in's setup dialog with three tabs: SAP destination connections, user settings, and
' license activation. On load, each configured destination is copied into the observable
' Connections collection, which is bound to ConnectionList. When the selection changes, the detail
' controls are rebound to the chosen Connection, so edits go straight into that working copy.
' Apply runs the validators in order and then replaces the add-in's destination dictionary, saving
' and reloading it. CheckSave is the shared flag: change handlers raise it, validators lower it,
' and it enables the Apply button of the current page. It is ignored until loading has finished.
' The license tab starts asynchronous activation or deactivation, and the continuations are
' marshalled back to the UI thread.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Public Class FormSetup
    ''' <summary>
    ''' Backing value for CheckSave. ValidateAllControlsTab1 and ApplyConnectionsSettings_Click read
    ''' it directly to see whether the last validator passed.
    ''' </summary>
    Private Property _checkSave As Boolean = False
    ''' <summary>
    ''' The setter does nothing while _loading is True, so controls filled during Load do not enable
    ''' Apply. On the Connections page, Apply mirrors the value. On the user settings page, any
    ''' assignment enables Apply.
    ''' </summary>
    Public Property CheckSave As Boolean
        Get
            Return _checkSave
        End Get
        Set
            If Not _loading Then
                _checkSave = Value
                If RadPageViewSetup.SelectedPage Is RadPageViewPageConnections Then
                    ApplyConnectionsSettings.Enabled = Value
                ElseIf RadPageViewSetup.SelectedPage Is RadPageViewPageUserSettings Then
                    ApplyUserSettings.Enabled = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set when a connection is added through ProcessNewConnection and cleared after a successful
    ''' save. The name validator raises CheckSave only in this mode, so a valid name alone does not
    ''' enable Apply for an existing connection.
    ''' </summary>
    Private Property _formInNewMode As Boolean = False
    ''' <summary>
    ''' Starts True and becomes False only on the last line of Load, which switches CheckSave from
    ''' ignored to effective.
    ''' </summary>
    Private Property _loading As Boolean = True
    Private ConSelected As Boolean = False
    ''' <summary>
    ''' Working copies of the configured connections. The bound controls write into these objects,
    ''' and the stored configuration changes only when SaveConnections succeeds.
    ''' </summary>
    Private Connections As System.Collections.ObjectModel.ObservableCollection(Of Connection)
    ''' <summary>
    ''' When True, the next selection change rebinds ConnectionList so edited names appear in the
    ''' list.
    ''' </summary>
    Private NameChanged As Boolean = False
    Private _connectionPageError As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'User connections 
    Private Sub FormSetup1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Collapses the tab strip of the load-balancing page view, so its pages are switched only
        ' by SetLoadBalanceStates.
        RadPageViewLoadBalance.ViewElement.ItemContainer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

        'Add User settings 
        Dim datetype As String = Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.SAPDateFormat)
        ' An empty or unrecognised stored value falls back to format 1 and writes "1" back. After
        ' load the setting therefore holds one of "1" to "6".
        If datetype = String.Empty Then
            DateFormat1.IsChecked = True
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "1")
        ElseIf datetype = "1" Then
            DateFormat1.IsChecked = True
        ElseIf datetype = "2" Then
            Dateformat2.IsChecked = True
        ElseIf datetype = "3" Then
            Dateformat3.IsChecked = True
        ElseIf datetype = "4" Then
            Dateformat4.IsChecked = True
        ElseIf datetype = "5" Then
            Dateformat5.IsChecked = True
        ElseIf datetype = "6" Then
            Dateformat6.IsChecked = True
        Else
            DateFormat1.IsChecked = True
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "1")
        End If

        ' Only the exact string "True" checks the box. This matches what
        ' CheckBoxTrace_ValueChanged and SaveUserSettings write through Boolean.ToString.
        If Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.LogEnabled) = "True" Then
            CheckBoxTrace.Value = True
        End If

        ' Setting the text raises TextChanged, which writes LogDir back. The CheckSave it sets is
        ' ignored because _loading is still True.
        TextBoxLogDir.Text = Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.LogDir)

        ' SetupConnections may select a first item and bind the details. Both Apply buttons are
        ' disabled further down, so nothing done during load leaves them enabled.
        SetupConnections()
        SetUpLicenseDetails()
        ' The New button gets a drop-down with two entries. One goes through the service picker
        ' (New_Connection); the other adds an empty connection (Blank_Connection).
        Dim connectionFromLandscape As New RadMenuItem
        connectionFromLandscape.Text = "Use connection from SAP Landscape"
        AddHandler connectionFromLandscape.Click, AddressOf New_Connection

        Dim blankConnection As New RadMenuItem
        blankConnection.Text = "New empty connection"
        AddHandler blankConnection.Click, AddressOf Blank_Connection

        NewConnection.Items.Add(connectionFromLandscape)
        NewConnection.Items.Add(blankConnection)
        SetUpValidation()
        ApplyConnectionsSettings.Enabled = False
        ApplyUserSettings.Enabled = False
        VersionText.Text = GetVersionText()

        ' Returns Excel's mouse pointer to the default once the form is ready.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
        _loading = False
    End Sub

    ''' <summary>
    ''' Rebuilds Connections from scratch by copying each configured connection field by field into
    ''' a new Connection, so form edits never touch the configuration objects. It is called at load
    ''' and again after a successful activation.
    ''' </summary>
    Private Sub SetupConnections()
        Connections = New ObservableCollection(Of Connection)
        For Each c In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections
            Connections.Add(New Connection With {.Client = c.Value.Client,
                                                 .Host = c.Value.Host,
                                                 .Language = c.Value.Language,
                                                 .LogonGroup = c.Value.LogonGroup,
                                                 .MessageServer = c.Value.MessageServer,
                                                 .Name = c.Value.Name,
                                                 .SID = c.Value.SID,
                                                 .SystemNumber = c.Value.SystemNumber,
                                                 .UseAsDefault = c.Value.UseAsDefault,
                                                 .UserName = c.Value.UserName,
                                                 .UsesLoadBalancing = c.Value.UsesLoadBalancing})
        Next

        ' Binding can select the first item. The check below decides from that selection whether
        ' the details panel and the Copy and Delete buttons are available.
        ConnectionList.DataSource = Connections
        ConnectionList.DisplayMember = "Name"

        ' With an empty configuration nothing is selected, so the details stay hidden and Copy and
        ' Delete stay disabled until a connection is added.
        If ConnectionList.SelectedItem IsNot Nothing Then
            CopyConnection.Enabled = True
            DeleteConnection.Enabled = True
            RadPanelConnectionDetails.Visible = True
            DetailsSection.Visible = True
        Else
            DetailsSection.Visible = False
            RadPanelConnectionDetails.Visible = False
            CopyConnection.Enabled = False
            DeleteConnection.Enabled = False
        End If


    End Sub
    ''' <summary>
    ''' Binds every detail control to the newly selected Connection, so typing in a control writes
    ''' into that object's property. Nothing happens when the selection is cleared.
    ''' </summary>
    Private Sub ConnectionList_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles ConnectionList.SelectedIndexChanged
        Dim selectedConnection As Connection = Nothing
        If ConnectionList.SelectedItem IsNot Nothing Then
            ' SelectedItem.Value is the Connection object itself, because the list is bound
            ' directly to Connections.
            selectedConnection = ConnectionList.SelectedItem.Value
        End If

        If selectedConnection IsNot Nothing Then
            ' Under Mono a cleared binding stays hooked to its control and would still write the
            ' next edit into the connection shown before, so the old bindings stop writing first.
            For Each boundControl As Control In {TextBoxName, CheckBoxDefault, RadioButtonLoadBalancingYes, TextBoxHost, TextBoxSystemNumber, TextBoxMessageServer, TextBoxSID, TextBoxLogonGroup, TextBoxUserName, TextBoxClient, TextBoxLanguage}
                For Each oldBinding As Binding In boundControl.DataBindings
                    oldBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
                Next
            Next
            'add binding connection 
            TextBoxName.DataBindings.Clear()
            TextBoxName.DataBindings.Add("Text", selectedConnection, "Name")
            CheckBoxDefault.DataBindings.Clear()
            CheckBoxDefault.DataBindings.Add("Value", selectedConnection, "UseAsDefault")

            ' No is checked before Yes is bound, so the Yes binding only has to turn Yes on. A
            ' connection with UsesLoadBalancing False leaves the pair showing No.
            RadioButtonUseLoadBalancingNo.IsChecked = True
            RadioButtonLoadBalancingYes.DataBindings.Clear()
            RadioButtonLoadBalancingYes.DataBindings.Add("IsChecked", selectedConnection, "UsesLoadBalancing")
            TextBoxHost.DataBindings.Clear()
            TextBoxHost.DataBindings.Add("Text", selectedConnection, "Host")
            TextBoxSystemNumber.DataBindings.Clear()
            TextBoxSystemNumber.DataBindings.Add("Text", selectedConnection, "SystemNumber")
            TextBoxMessageServer.DataBindings.Clear()
            TextBoxMessageServer.DataBindings.Add("Text", selectedConnection, "MessageServer")
            TextBoxSID.DataBindings.Clear()
            TextBoxSID.DataBindings.Add("Text", selectedConnection, "SID")
            TextBoxLogonGroup.DataBindings.Clear()
            TextBoxLogonGroup.DataBindings.Add("Text", selectedConnection, "LogonGroup")

            TextBoxUserName.DataBindings.Clear()
            TextBoxUserName.DataBindings.Add("Text", selectedConnection, "UserName")
            TextBoxClient.DataBindings.Clear()
            TextBoxClient.DataBindings.Add("Text", selectedConnection, "Client")
            TextBoxLanguage.DataBindings.Clear()
            TextBoxLanguage.DataBindings.Add("Text", selectedConnection, "Language")
            CopyConnection.Enabled = True
            DeleteConnection.Enabled = True
            ' Greys out the fields the current mode does not use and shows the matching page of
            ' the load-balancing view.
            SetLoadBalanceStates(selectedConnection.UsesLoadBalancing)


            'if this connection has been renamed, then rebind to the connection on the form
            If NameChanged Then
                ' Cleared before rebinding because the rebind and the SelectedValue assignment
                ' raise this handler again. Leaving it True would repeat the rebind.
                NameChanged = False
                ConnectionList.DataSource = Nothing
                ConnectionList.DataSource = Connections
                ConnectionList.DisplayMember = "Name"
                ' Reselects the same connection after the rebind, so the selection does not jump
                ' to the first item.
                ConnectionList.SelectedValue = selectedConnection
            End If

            TextBoxName.Select()
        End If

    End Sub
    ''' <summary>
    ''' Opens the service picker modally. A connection is created only when the picker ends in the
    ''' Apply state, but the details panel is shown either way.
    ''' </summary>
    Private Sub New_Connection(sender As Object, e As EventArgs)
        'open dialogue form to select a connection type - new balanced , new non balanced or clone none balanced from an existing connection
        Dim servicePicker As New SapServicesPicker
        servicePicker.ShowDialog()
        If servicePicker.SapServicePickerFormState = SapServicePickerState.Apply Then
            ProcessNewConnection(servicePicker.SapServicePickerFormState, servicePicker)
        End If
        servicePicker.Dispose()

        DetailsSection.Visible = True
        RadPanelConnectionDetails.Visible = True

    End Sub
    Private Sub Blank_Connection(sender As Object, e As EventArgs)
        ProcessNewConnection(SapServicePickerState.Blank, Nothing)
        DetailsSection.Visible = True
        RadPanelConnectionDetails.Visible = True
        ApplyConnectionsSettings.Enabled = True
        TextBoxName.Select()
    End Sub
    ''' <summary>
    ''' Builds a Connection either empty or from the picker's SelectedService, then adds, selects
    ''' and enters new mode. UserName always starts empty and UseAsDefault False. servicePicker may
    ''' be Nothing only when state is Blank.
    ''' </summary>
    Private Sub ProcessNewConnection(state As SapServicePickerState, servicePicker As SapServicesPicker)
        Dim c As Connection
        If state = SapServicePickerState.Blank Then
            c = New Connection With {.Name = "New connection",
                             .UseAsDefault = False,
                             .UsesLoadBalancing = False,
                             .Host = String.Empty,
                             .SystemNumber = String.Empty,
                             .MessageServer = String.Empty,
                             .SID = String.Empty,
                             .LogonGroup = String.Empty,
                             .UserName = String.Empty,
                             .Client = String.Empty,
                             .Language = String.Empty}
        Else
            c = New Connection With {.Name = servicePicker.SelectedService.Name,
                             .UseAsDefault = False,
                             .UsesLoadBalancing = servicePicker.SelectedService.UsesLoadBalancing,
                             .Host = servicePicker.SelectedService.Host,
                             .SystemNumber = servicePicker.SelectedService.SystemNumber,
                             .MessageServer = servicePicker.SelectedService.MessageServer,
                             .SID = servicePicker.SelectedService.SID,
                             .LogonGroup = servicePicker.SelectedService.LogonGroup,
                             .UserName = String.Empty,
                             .Client = servicePicker.SelectedService.Client,
                             .Language = servicePicker.SelectedService.Language}
            servicePicker.Close()
        End If


        ' For example, a service picked with UsesLoadBalancing True shows the message server page
        ' and greys Host and System Number.
        If c.UsesLoadBalancing = False Then
            SetLoadBalanceStates(False)
        Else
            SetLoadBalanceStates(True)
        End If

        'add connection to the list  and display
        Connections.Add(c)
        ' Resetting DataSource to Nothing and back makes the list rebuild its items from
        ' Connections, so the added entry appears. Selecting it then binds the detail controls
        ' through SelectedIndexChanged.
        ConnectionList.DataSource = Nothing
        ConnectionList.DataSource = Connections
        ConnectionList.DisplayMember = "Name"
        ConnectionList.SelectedValue = c

        TextBoxName.Select()
        ' Set after the selection so the new connection counts as new. Its name then raises
        ' CheckSave in TextBoxName_Validating, and Apply is enabled now.
        _formInNewMode = True
        CheckSave = True

    End Sub
    ''' <summary>
    ''' Clones the values currently shown in the controls, including the default flag, into a new
    ''' Connection named "New connection". It is added, selected and marks the form as changed.
    ''' </summary>
    Private Sub CopyConnection_Click(sender As Object, e As EventArgs) Handles CopyConnection.Click

        Dim c As New Connection With {.Name = "New connection",
                             .UseAsDefault = CheckBoxDefault.Value,
                             .UsesLoadBalancing = RadioButtonLoadBalancingYes.IsChecked,
                             .Host = TextBoxHost.Text,
                             .MessageServer = TextBoxMessageServer.Text,
                             .SID = TextBoxSID.Text,
                             .LogonGroup = TextBoxLogonGroup.Text,
                             .UserName = TextBoxUserName.Text,
                             .Client = TextBoxClient.Text,
                             .Language = TextBoxLanguage.Text}

        ' SystemNumber is copied only when numeric. For example, "00" is copied, while an empty
        ' field is not numeric and leaves SystemNumber at its default.
        If IsNumeric(TextBoxSystemNumber.Text) Then
            c.SystemNumber = TextBoxSystemNumber.Text

        End If

        'add connection to the list  and display
        Connections.Add(c)
        ConnectionList.DataSource = Nothing
        ConnectionList.DataSource = Connections
        ConnectionList.DisplayMember = "Name"
        ConnectionList.SelectedValue = c
        CheckSave = True
    End Sub
    ''' <summary>
    ''' After confirmation, the selected connection is removed from Connections and saved through
    ''' SaveConnections. The list is rebound and the last remaining entry is selected.
    ''' </summary>
    Private Sub DeleteConnection_Click(sender As Object, e As EventArgs) Handles DeleteConnection.Click
        ' Delete saves the list immediately, without waiting for Apply, unless two names clash; the
        ' deletion then waits for Apply.
        Dim connectionToRemove As Connection = ConnectionList.SelectedItem.Value
        If connectionToRemove IsNot Nothing Then
            If MsgBox("Do you wish to remove this connection item it will be premanently deleted?", MsgBoxStyle.YesNo, "RoboTransact") = MsgBoxResult.Yes Then
                Connections.Remove(connectionToRemove)
                ' SaveConnections returns False on a duplicate name. Raising CheckSave then keeps
                ' Apply enabled, so the removal can be saved once the names are fixed.
                If Not SaveConnections() Then CheckSave = True
                ConnectionList.DataSource = Nothing
                ConnectionList.DataSource = Connections
                ConnectionList.DisplayMember = "Name"
                ' Selects the last remaining item; with three connections left that is index 2.
                ' When none remain, Copy and Delete are disabled below.
                If ConnectionList.Items.Count > 0 Then ConnectionList.SelectedIndex = ConnectionList.Items.Count - 1
                If ConnectionList.SelectedItem Is Nothing Then
                    CopyConnection.Enabled = False
                    DeleteConnection.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub RadButtonCancelConnection_Click(sender As Object, e As EventArgs) Handles RadButtonCancelConnection.Click
        ' An enabled Apply button stands for unsaved connection changes. Answering No keeps the
        ' dialog open on the Connections page.
        If ApplyConnectionsSettings.Enabled = True Then
            'prompt user to cancel 
            If MsgBox("Do you want cancel your changes.", MsgBoxStyle.YesNo, "RoboTransact") = MsgBoxResult.No Then
                RadPageViewSetup.SelectedPage = RadPageViewPageConnections
                Exit Sub
            End If
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    'apply save settings 
    Private Sub ApplyConnectionsSettings_Click(sender As Object, e As EventArgs) Handles ApplyConnectionsSettings.Click
        'do revalidation on connections fields
        ValidateAllControlsTab1()
        ' The validators leave _checkSave False on the first failure, so nothing is saved then.
        ' Apply is disabled only after SaveConnections succeeds, so a duplicate-name refusal
        ' leaves it available.
        If _checkSave = True Then
            If SaveConnections() Then ApplyConnectionsSettings.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Names become dictionary keys. The name validator checks only the connection shown, so a
    ''' duplicate name found here is reported and nothing is saved (False); the stored
    ''' configuration stays untouched.
    ''' </summary>
    Private Function SaveConnections() As Boolean
        ' Connections are checked in list order, so with names A, B, A the message names A at the
        ' third entry and nothing is written.
        Dim newConnections As New Dictionary(Of String, Connection)
        For Each c As Connection In Connections
            If newConnections.ContainsKey(c.Name) Then
                MsgBox("Your chosen name for this connection has been used before, re-enter!" & vbLf & c.Name, MsgBoxStyle.Exclamation, "RoboTransact")
                Return False
            End If
            newConnections.Add(c.Name, c)
        Next
        'add saved connection back into original config
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections = newConnections
        ' Saving is followed by a reload, so the add-in works from the setup that was just stored.
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.SaveSetup()
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ReloadSetup()
        ' Leaves new mode, so later name validation no longer raises CheckSave by itself.
        _formInNewMode = False
        Return True
    End Function
    ''' <summary>
    ''' The trace flag is stored at once, as "True" or "False". Apply writes it again through
    ''' SaveUserSettings.
    ''' </summary>
    Private Sub CheckBoxTrace_ValueChanged(sender As Object, e As EventArgs) Handles CheckBoxTrace.ValueChanged
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.LogEnabled, CheckBoxTrace.Value.ToString)
        CheckSave = True
    End Sub

    Private Sub BrowseLoggingFolder_Click(sender As Object, e As EventArgs) Handles BrowseLoggingFolder.Click
        ' Starts the dialog at the current log folder when one is set. The dialog's result is not
        ' checked, so the text box takes whatever SelectedPath holds afterwards.
        If TextBoxLogDir.Text.Length > 0 Then FolderBrowserDialog1.SelectedPath = TextBoxLogDir.Text
        FolderBrowserDialog1.Description = "Select log file destination"
        FolderBrowserDialog1.ShowDialog()
        TextBoxLogDir.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' The log folder is stored on every text change, not only on Apply.
    ''' </summary>
    Private Sub TextBoxLogDir_TextChanged(sender As Object, e As EventArgs) Handles TextBoxLogDir.TextChanged
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.LogDir, TextBoxLogDir.Text)
        CheckSave = True
    End Sub


    ''' <summary>
    ''' Writes the date format of the checked radio button, the trace flag and the log folder. The
    ''' date-format radios form one group, so at most one of the six writes happens.
    ''' </summary>
    Private Sub SaveUserSettings()
        If DateFormat1.IsChecked Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "1")
        End If
        If Dateformat2.IsChecked Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "2")
        End If
        If Dateformat3.IsChecked Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "3")
        End If
        If Dateformat4.IsChecked Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "4")
        End If
        If Dateformat5.IsChecked Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "5")
        End If
        If Dateformat6.IsChecked Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.SAPDateFormat, "6")
        End If
        If CheckBoxTrace.Value = True Then
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.LogEnabled, "True")
        Else
            Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.LogEnabled, "False")
        End If
        Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.LogDir, TextBoxLogDir.Text)
    End Sub

    Private Sub ApplyUserSettings_Click(sender As Object, e As EventArgs) Handles ApplyUserSettings.Click
        ' Disabling Apply here is the only place the user-settings page reports its changes as
        ' saved.
        SaveUserSettings()
        ApplyUserSettings.Enabled = False
    End Sub

    ''' <summary>
    ''' Any change of date format raises CheckSave, which enables the user-settings Apply. The
    ''' stored format changes only when Apply runs SaveUserSettings.
    ''' </summary>
    Private Sub Dateformat3_CheckStateChanging(sender As Object, args As CheckStateChangingEventArgs) Handles Dateformat3.CheckStateChanging
        CheckSave = True

    End Sub

    Private Sub Dateformat2_CheckStateChanging(sender As Object, args As CheckStateChangingEventArgs) Handles Dateformat2.CheckStateChanging
        CheckSave = True

    End Sub

    Private Sub DateFormat1_CheckStateChanging(sender As Object, args As CheckStateChangingEventArgs) Handles DateFormat1.CheckStateChanging
        CheckSave = True

    End Sub

    Private Sub Dateformat4_CheckStateChanging(sender As Object, args As CheckStateChangingEventArgs) Handles Dateformat4.CheckStateChanging
        CheckSave = True

    End Sub

    Private Sub Dateformat5_CheckStateChanging(sender As Object, args As CheckStateChangingEventArgs) Handles Dateformat5.CheckStateChanging
        CheckSave = True

    End Sub

    Private Sub Dateformat6_CheckStateChanging(sender As Object, args As CheckStateChangingEventArgs) Handles Dateformat6.CheckStateChanging
        CheckSave = True

    End Sub


#Region "license details - tab 3 setup "
    ''' <summary>
    ''' Shows the activation page when the add-in is unlicensed and the license details otherwise.
    ''' Any exception from the license manager is swallowed, so the page that was already selected
    ''' stays.
    ''' </summary>
    Private Sub SetUpLicenseDetails()
        Try
            'check if live licensed or not 
            If Globals.ThisAddIn.RoboLicenseManager.IsLicensed = False Then
                RadPageViewLicenseStates.SelectedPage = RadPageViewPageActivateLicense
                'focus on license field when selected page is shown
                LiveActivate.Select()
            Else
                SetUpLiveLicenseDatails()
            End If

        Catch ex As Exception
            'no valid license then just display activation tab
        End Try


    End Sub
    ''' <summary>
    ''' Fills the read-only grid with the license info. The dictionary becomes a list of key/value
    ''' pairs, one row per entry. Then the page that offers the license transfer is selected.
    ''' </summary>
    Private Sub SetUpLiveLicenseDatails()
        SetUpGrid(LiveLicenseDetails)
        Dim l As Dictionary(Of String, String) = Globals.ThisAddIn.RoboLicenseManager.GetLicenceInfo
        LiveLicenseDetails.DataSource = l.ToList
        RadPageViewLicenseStates.SelectedPage = TransferLicense

    End Sub

    ''' <summary>
    ''' Turns the grid into a plain, borderless, read-only display: no headers, no editing, no
    ''' grouping or reordering, and columns stretched to fill the width.
    ''' </summary>
    Private Sub SetUpGrid(targetGrid As RadGridView)
        With targetGrid
            .TableElement.BorderWidth = 0
            .TableElement.BorderBoxStyle = Telerik.WinControls.BorderBoxStyle.FourBorders
            .TableElement.BorderTopWidth = 0
            .TableElement.BorderLeftWidth = 0
            .TableElement.BorderTopWidth = 0
            .TableElement.BorderRightWidth = 0
            .AllowAddNewRow = False
            .AllowColumnReorder = False
            .AllowDeleteRow = False
            .AllowColumnResize = False
            .AllowEditRow = False
            .AllowRowReorder = False
            .AllowRowResize = False
            .AllowSearchRow = False
            .AllowDragToGroup = False
            .ShowGroupPanel = False
            .AllowAutoSizeColumns = True
            .ShowColumnHeaders = False
            .ShowHeaderCellButtons = False
            .ShowRowHeaderColumn = False
            .Visible = True
            .AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill

        End With
    End Sub
    ''' <summary>
    ''' Runs for each cell as it is drawn. Cell borders are cleared every time, so no cell shows a
    ''' border whichever element is used to draw it.
    ''' </summary>
    Private Sub LicenseDetails_CellFormatting(sender As Object, e As CellFormattingEventArgs) Handles LiveLicenseDetails.CellFormatting
        e.CellElement.BorderWidth = 0
        e.CellElement.BorderLeftWidth = 0
        e.CellElement.BorderRightWidth = 0
        e.CellElement.BorderTopWidth = 0
        e.CellElement.BorderBottomWidth = 0
    End Sub

    ''' <summary>
    ''' The license page view's tab strip is collapsed again on every resize, so its pages change
    ''' only through code.
    ''' </summary>
    Private Sub RadPageView3_Resize(sender As Object, e As EventArgs) Handles RadPageViewLicenseStates.Resize
        RadPageViewLicenseStates.ViewElement.ItemContainer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
    End Sub

    'check license key and validate 
    Private Sub Activate_Click(sender As Object, e As EventArgs) Handles RadButtonActivate.Click
        ' The only check on the key is its length. A key of exactly 19 characters is sent; any
        ' other length shows a message and sends nothing.
        If TextBoxLicenseKey.Text.Length = 19 Then
            Try
                RadWaitingBarActivaiting.Visible = True
                RadWaitingBarActivaiting.StartWaiting()
                ' ContinueWith without a scheduler runs ActivateAsync_Completed off the UI thread,
                ' so that handler marshals itself back before touching controls.
                Globals.ThisAddIn.RoboLicenseManager.ActivateAsync(TextBoxLicenseKey.Text, RadTextBoxFullName.Text, RadTextBoxEmail.Text).ContinueWith(AddressOf ActivateAsync_Completed)
            Catch ex As Exception
                MessageBox.Show(Me, "Activation failed: " & ex.Message, "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Me.Close()
            End Try
        Else
            MessageBox.Show(Me, "Enter a valid License key", "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If
    End Sub

    Private Delegate Sub ActivateAsync_CompletedDelegate(ActivationTask As System.Threading.Tasks.Task(Of String))

    Private Sub ActivateAsync_Completed(ActivationTask As System.Threading.Tasks.Task(Of String))
        ' On a worker thread, Invoke calls this same method again on the UI thread with the same
        ' task, and the Else branch then does the work.
        If Me.InvokeRequired Then
            Me.Invoke(New ActivateAsync_CompletedDelegate(AddressOf ActivateAsync_Completed), ActivationTask)
        Else
            Try
                RadWaitingBarActivaiting.StopWaiting()
                RadWaitingBarActivaiting.Visible = False
                ' A continuation runs only after its task has finished, and IsCompleted is True
                ' for faulted and cancelled tasks too. Reading Result on a faulted task throws,
                ' which the Catch below reports.
                If ActivationTask.IsCompleted Then
                    MessageBox.Show(Me, ActivationTask.Result, "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After a successful activation, the details grid is filled, the license
                    ' manager is asked for the connection file, and Connections is rebuilt from
                    ' the configuration.
                    If Globals.ThisAddIn.RoboLicenseManager.IsLicensed Then
                        SetUpLiveLicenseDatails()
                        Globals.ThisAddIn.RoboLicenseManager.GetConnectionFile(True)
                        SetupConnections()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(Me, "Activation failed: " & ex.Message, "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Me.Close()

            End Try

        End If

    End Sub

    Private Sub Transfer_Click(sender As Object, e As EventArgs) Handles Transfer.Click
        Try
            If MessageBox.Show(Me, "Warning: are you sure that you wish transfer the license from this machine?", "Robo Transact", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                RadWaitingBarTransfer.StartWaiting()
                RadWaitingBarTransfer.Visible = True
                ' Works like activation: the waiting bar runs until DeactivateAsync_Completed
                ' stops it on the UI thread.
                Globals.ThisAddIn.RoboLicenseManager.DeactivateAsync().ContinueWith(AddressOf DeactivateAsync_Completed)
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "Deactivation failed: " & ex.Message, "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub


    Private Delegate Sub DeactivateAsync_CompletedDelegate(ActivationTask As System.Threading.Tasks.Task(Of String))

    ''' <summary>
    ''' Marshals to the UI thread like ActivateAsync_Completed. It then shows the returned message
    ''' and goes back to the activation page if the add-in is no longer licensed.
    ''' </summary>
    Private Sub DeactivateAsync_Completed(deactivationTask As System.Threading.Tasks.Task(Of String))
        If Me.InvokeRequired Then
            Me.Invoke(New DeactivateAsync_CompletedDelegate(AddressOf DeactivateAsync_Completed), deactivationTask)
        Else
            Try
                RadWaitingBarTransfer.StopWaiting()
                RadWaitingBarTransfer.Visible = False
                If deactivationTask.IsCompleted Then
                    MessageBox.Show(Me, deactivationTask.Result, "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If Globals.ThisAddIn.RoboLicenseManager.IsLicensed = False Then
                        RadPageViewLicenseStates.SelectedPage = RadPageViewPageActivateLicense
                        LiveLicense.Text = String.Empty
                        LiveLicense.Select()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(Me, "Activation failed: " & ex.Message, "Robo Transact", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Me.Close()
            End Try

        End If
    End Sub

#End Region

#Region "Tab 1 validating connections"

    ''' <summary>
    ''' Places each error provider's icon just right of the control it reports on, with 2 pixels of
    ''' padding.
    ''' </summary>
    Private Sub SetUpValidation()
        nameErrorProvider.SetIconAlignment(Description, ErrorIconAlignment.MiddleRight)
        nameErrorProvider.SetIconPadding(Description, 2)
        'App server errors
        appServerErrorProvider.SetIconAlignment(TextBoxHost, ErrorIconAlignment.MiddleRight)
        appServerErrorProvider.SetIconPadding(TextBoxHost, 2)
        'System number errors
        systemNumberErrorProvider.SetIconAlignment(TextBoxSystemNumber, ErrorIconAlignment.MiddleRight)
        systemNumberErrorProvider.SetIconPadding(TextBoxSystemNumber, 2)
        'System ID errors
        systemIDErrorProvider.SetIconAlignment(TextBoxSID, ErrorIconAlignment.MiddleRight)
        systemIDErrorProvider.SetIconPadding(TextBoxSID, 2)
        'Message server errors
        messageServerErrorProvider.SetIconAlignment(TextBoxMessageServer, ErrorIconAlignment.MiddleRight)
        messageServerErrorProvider.SetIconPadding(TextBoxMessageServer, 2)
        'Client errors
        clientErrorProvider.SetIconAlignment(TextBoxClient, ErrorIconAlignment.MiddleRight)
        clientErrorProvider.SetIconPadding(TextBoxClient, 2)
        'User errors
        userErrorProvider.SetIconAlignment(TextBoxUserName, ErrorIconAlignment.MiddleRight)
        userErrorProvider.SetIconPadding(TextBoxUserName, 2)
        'Language 
        languageErrorProvider.SetIconAlignment(TextBoxLanguage, ErrorIconAlignment.MiddleRight)
        languageErrorProvider.SetIconPadding(TextBoxLanguage, 2)


    End Sub
    ''' <summary>
    ''' Runs the connection validators with no event arguments. It stops at the first one that
    ''' leaves _checkSave False, because later validators set CheckSave True on success and would
    ''' hide an earlier failure. If the name validator passes but the connection is not in new mode,
    ''' _checkSave keeps its previous value, so Apply saves only after an edit has already raised
    ''' it.
    ''' </summary>
    Private Sub ValidateAllControlsTab1()
        TextBoxName_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

        TextBoxHost_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub


        TextBoxSystemNumber_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

        TextBoxSID_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

        TextBoxMessageServer_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

        TextBoxUserName_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

        TextBoxClient_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

        TextBoxLanguage_Validating(Nothing, Nothing)
        If Not _checkSave Then Exit Sub

    End Sub
    ''' <summary>
    ''' Rejects an empty name, or a name held by more than one connection. Requiring more than one
    ''' match lets a single connection holding this name, normally the one shown, pass.
    ''' </summary>
    Private Sub TextBoxName_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxName.Validating
        If String.IsNullOrWhiteSpace(TextBoxName.Text) Then
            nameErrorProvider.SetError(TextBoxName, "Description cannot be empty!")
            CheckSave = False
            ' e is Nothing when ValidateAllControlsTab1 calls this. From the control's own event,
            ' Cancel keeps the focus in the name box until the name is fixed.
            If e IsNot Nothing Then e.Cancel = True
            Exit Sub
        Else
            If (From c In Connections Where c.Name = TextBoxName.Text Select c.Name).Count > 1 Then
                nameErrorProvider.SetError(TextBoxName, "Your chosen name for this connection has been used before, re-enter!")
                CheckSave = False
                If e IsNot Nothing Then e.Cancel = True
                Exit Sub
            Else
                nameErrorProvider.SetError(TextBoxName, String.Empty)
                If _formInNewMode = True Then
                    CheckSave = True
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' The application server is required only without load balancing. With load balancing the box
    ''' is emptied, so the bound Host becomes empty and the check passes.
    ''' </summary>
    Private Sub TextBoxHost_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxHost.Validating
        If Not RadioButtonLoadBalancingYes.IsChecked Then
            If String.IsNullOrWhiteSpace(TextBoxHost.Text) Then
                appServerErrorProvider.SetError(TextBoxHost, "Application Server is empty!")
                CheckSave = False
                Exit Sub
            Else
                appServerErrorProvider.SetError(TextBoxHost, String.Empty)
                CheckSave = True
            End If
        Else
            TextBoxHost.Text = ""
            appServerErrorProvider.SetError(TextBoxHost, String.Empty)
            CheckSave = True
        End If
    End Sub
    Private Sub TextBoxSystemNumber_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxSystemNumber.Validating
        If Not RadioButtonLoadBalancingYes.IsChecked Then
            ' The trimmed text must be exactly 2 characters. For example, " 5" trims to length 1
            ' and fails, while "05" passes.
            If String.IsNullOrWhiteSpace(TextBoxSystemNumber.Text) OrElse TextBoxSystemNumber.Text.Trim.Length <> 2 Then
                systemNumberErrorProvider.SetError(TextBoxSystemNumber, "Enter a 2 digit number")
                CheckSave = False
                Exit Sub
            Else
                systemNumberErrorProvider.SetError(TextBoxSystemNumber, String.Empty)
                'format number field to 2 digit
                TextBoxSystemNumber.Text = Strings.Right("00" & TextBoxSystemNumber.Text, 2)
                CheckSave = True
            End If
        Else
            ' Under load balancing the system number is emptied and its error cleared, while
            ' CheckSave is left as it is.
            TextBoxSystemNumber.Text = ""
            systemNumberErrorProvider.SetError(TextBoxSystemNumber, String.Empty)
        End If
    End Sub

    Private Sub TextBoxMessageServer_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxMessageServer.Validating
        ' The message server is required only with load balancing. Without it the box is emptied
        ' so no value is kept.
        If RadioButtonLoadBalancingYes.IsChecked Then
            If String.IsNullOrWhiteSpace(TextBoxMessageServer.Text) Then
                messageServerErrorProvider.SetError(TextBoxMessageServer, "Message Server cannot be empty!")
                CheckSave = False
                Exit Sub
            Else
                messageServerErrorProvider.SetError(TextBoxMessageServer, String.Empty)
                CheckSave = True
            End If
        Else
            TextBoxMessageServer.Text = ""
            messageServerErrorProvider.SetError(TextBoxMessageServer, String.Empty)
        End If
    End Sub

    Private Sub TextBoxSID_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxSID.Validating
        If RadioButtonLoadBalancingYes.IsChecked Then
            ' The SID must be exactly 3 characters, untrimmed. TextBoxSID_KeyPress lets only
            ' letters and digits in and upper-cases the letters.
            If String.IsNullOrWhiteSpace(TextBoxSID.Text) OrElse TextBoxSID.Text.Length <> 3 Then
                systemIDErrorProvider.SetError(TextBoxSID, "Enter a 3 character system ID")
                CheckSave = False
                Exit Sub
            Else
                systemIDErrorProvider.SetError(TextBoxSID, String.Empty)
                CheckSave = True

            End If
        Else
            TextBoxSID.Text = ""
            systemIDErrorProvider.SetError(TextBoxSID, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Has no checks. ValidateAllControlsTab1 still calls it, and _checkSave keeps the value left
    ''' by the earlier validators.
    ''' </summary>
    Private Sub TextBoxUserName_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxUserName.Validating

    End Sub
    Private Sub TextBoxClient_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxClient.Validating

    End Sub
    Private Sub TextBoxLanguage_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxLanguage.Validating

    End Sub

    ''' <summary>
    ''' Switching mode runs the validators of the fields the new mode does not use, and those
    ''' validators empty the fields. Only one set of fields keeps values: host and system number
    ''' without load balancing, message server and SID with it.
    ''' </summary>
    Private Sub RadioButtonLoadBalancingYes_CheckStateChanged(sender As Object, e As EventArgs) Handles RadioButtonLoadBalancingYes.CheckStateChanged
        If RadioButtonLoadBalancingYes.IsChecked Then
            TextBoxSystemNumber_Validating(Nothing, Nothing)
            TextBoxHost_Validating(Nothing, Nothing)
            SetLoadBalanceStates(True)
            TextBoxMessageServer.Select()
        Else
            TextBoxMessageServer_Validating(Nothing, Nothing)
            TextBoxSID_Validating(Nothing, Nothing)
            SetLoadBalanceStates(False)
            TextBoxHost.Select()
        End If
        SetLoadBalanceStates(RadioButtonLoadBalancingYes.IsChecked)
        RadPanelConnectionDetails.Visible = True
    End Sub
    ''' <summary>
    ''' True greys Host and System Number and selects the load-balancing page. False greys Message
    ''' Server, SID and Logon Group and selects the direct-server page.
    ''' </summary>
    Private Sub SetLoadBalanceStates(stateToCheck As Boolean)
        If stateToCheck = True Then
            'load balance required
            LabelHost.ForeColor = System.Drawing.SystemColors.ControlDark
            LabelSystemNumber.ForeColor = System.Drawing.SystemColors.ControlDark
            LabelMessageServer.ForeColor = System.Drawing.SystemColors.ControlText
            LabelSID.ForeColor = System.Drawing.SystemColors.ControlText
            LabelLogonGroup.ForeColor = System.Drawing.SystemColors.ControlText
            'open yes page 
            RadPageViewLoadBalance.SelectedPage = YesBalancing
        Else
            LabelHost.ForeColor = System.Drawing.SystemColors.ControlText
            LabelSystemNumber.ForeColor = System.Drawing.SystemColors.ControlText
            LabelMessageServer.ForeColor = System.Drawing.SystemColors.ControlDark
            LabelSID.ForeColor = System.Drawing.SystemColors.ControlDark
            LabelLogonGroup.ForeColor = System.Drawing.SystemColors.ControlDark
            ' open no page 
            RadPageViewLoadBalance.SelectedPage = NoBalancing

        End If

    End Sub
    ''' <summary>
    ''' Checking the box clears UseAsDefault on every connection, then sets it on the connection
    ''' whose name equals the list's selected text. Unchecking changes no other connection.
    ''' </summary>
    Private Sub CheckBoxDefault_ValueChanged(sender As Object, e As EventArgs) Handles CheckBoxDefault.ValueChanged
        If CheckBoxDefault.Value = True Then
            'loop through and reset all other connections to not be default 
            For Each c As Connection In Connections
                If (c.UseAsDefault) Then c.UseAsDefault = False
                If ConnectionList.SelectedValue IsNot Nothing AndAlso c.Name = ConnectionList.SelectedText Then
                    c.UseAsDefault = True
                End If
            Next
            CheckSave = True
        End If

    End Sub


#Region "validate keypresses"
    Private Sub TextBoxClient_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxClient.KeyPress
        ' numbers backspace dont allow anything else
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Not Char.IsDigit(e.KeyChar) Then
            ' Handled drops the key, so only digits reach the client box.
            e.Handled = True
        End If
    End Sub
    Private Sub TextBoxSID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSID.KeyPress
        ' letters or numbers backspace dont allow anything else
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Not Char.IsLetter(e.KeyChar) Then
            If Not Char.IsDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End If
        ' Accepted letters are stored upper-case; for example, typing "a" enters "A".
        e.KeyChar = Char.ToUpper(e.KeyChar)
    End Sub
    Private Sub TextBoxSystemNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSystemNumber.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBoxLanguage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxLanguage.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Not Char.IsLetter(e.KeyChar) Then
            e.Handled = True
        End If
        ' Only letters pass, and they are upper-cased; for example, "e" becomes "E".
        e.KeyChar = Char.ToUpper(e.KeyChar)
    End Sub

    Private Sub TextBoxUserName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxUserName.KeyPress
        ' Every character is accepted and upper-cased, so user names are entered in capitals.
        e.KeyChar = Char.ToUpper(e.KeyChar)
    End Sub

#End Region

    Private Function GetVersionText() As String
        ' Reads the file version of the executing assembly and formats it as "Current version no:
        ' " followed by that version and a period.
        Dim fileVersion As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim versionNumber As String = String.Format("Current version no: {0}.", fileVersion.FileVersion, Environment.NewLine)
        Return versionNumber
    End Function

#End Region
End Class
