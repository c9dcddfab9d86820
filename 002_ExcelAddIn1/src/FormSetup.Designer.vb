<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetup
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BreezeTheme1 = New Telerik.WinControls.Themes.BreezeTheme()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.RadPageViewSetup = New Telerik.WinControls.UI.RadPageView()
        Me.RadPageViewPageConnections = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.ConnectionList = New Telerik.WinControls.UI.RadDropDownList()
        Me.NewConnection = New Telerik.WinControls.UI.RadSplitButton()
        Me.CopyConnection = New Telerik.WinControls.UI.RadButton()
        Me.DeleteConnection = New Telerik.WinControls.UI.RadButton()
        Me.DetailsSection = New Telerik.WinControls.UI.RadGroupBox()
        Me.Description = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxName = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.CheckBoxDefault = New Telerik.WinControls.UI.RadToggleSwitch()
        Me.UserNameText = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxUserName = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.ClientText = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxClient = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LanguageText = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxLanguage = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadPanelConnectionDetails = New Telerik.WinControls.UI.RadPanel()
        Me.RadGroupBox3 = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadGroupBoxLoadBalancing = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadioButtonLoadBalancingYes = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadioButtonUseLoadBalancingNo = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadPageViewLoadBalance = New Telerik.WinControls.UI.RadPageView()
        Me.NoBalancing = New Telerik.WinControls.UI.RadPageViewPage()
        Me.LabelHost = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxHost = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LabelSystemNumber = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxSystemNumber = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.YesBalancing = New Telerik.WinControls.UI.RadPageViewPage()
        Me.LabelMessageServer = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxMessageServer = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LabelSID = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxSID = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LabelLogonGroup = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxLogonGroup = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.ApplyConnectionsSettings = New Telerik.WinControls.UI.RadButton()
        Me.RadButtonCancelConnection = New Telerik.WinControls.UI.RadButton()
        Me.RadPageViewPageUserSettings = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadGroupBox4 = New Telerik.WinControls.UI.RadGroupBox()
        Me.DateFormat1 = New Telerik.WinControls.UI.RadRadioButton()
        Me.Dateformat2 = New Telerik.WinControls.UI.RadRadioButton()
        Me.Dateformat3 = New Telerik.WinControls.UI.RadRadioButton()
        Me.Dateformat4 = New Telerik.WinControls.UI.RadRadioButton()
        Me.Dateformat5 = New Telerik.WinControls.UI.RadRadioButton()
        Me.Dateformat6 = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadLabel14 = New Telerik.WinControls.UI.RadLabel()
        Me.RadGroupBox8 = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.CheckBoxTrace = New Telerik.WinControls.UI.RadToggleSwitch()
        Me.RadLabel10 = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxLogDir = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.BrowseLoggingFolder = New Telerik.WinControls.UI.RadButton()
        Me.ApplyUserSettings = New Telerik.WinControls.UI.RadButton()
        Me.RadPageViewPageLicenseDetails = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadPageViewLicenseStates = New Telerik.WinControls.UI.RadPageView()
        Me.RadPageViewPageActivateLicense = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadLabelActivationInfo = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxLicenseKey = New System.Windows.Forms.MaskedTextBox()
        Me.RadLabelLicenseKey = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.RadTextBoxFullName = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabelFullName = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.RadTextBoxEmail = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabelEmail = New Telerik.WinControls.UI.RadLabel()
        Me.RadButtonActivate = New Telerik.WinControls.UI.RadButton()
        Me.RadWaitingBarActivaiting = New Telerik.WinControls.UI.RadWaitingBar()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.LiveLicense = New System.Windows.Forms.MaskedTextBox()
        Me.LiveActivate = New Telerik.WinControls.UI.RadButton()
        Me.TransferLicense = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadGroupBox7 = New Telerik.WinControls.UI.RadGroupBox()
        Me.LiveLicenseDetails = New Telerik.WinControls.UI.RadGridView()
        Me.RadGroupBox6 = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.Transfer = New Telerik.WinControls.UI.RadButton()
        Me.RadWaitingBarTransfer = New Telerik.WinControls.UI.RadWaitingBar()
        Me.RadPageViewPageAbout = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadGroupBoxAbout = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabelAbout = New Telerik.WinControls.UI.RadLabel()
        Me.VersionText = New Telerik.WinControls.UI.RadLabel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.nameErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.appServerErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.systemNumberErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.systemIDErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.messageServerErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.clientErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.userErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.languageErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SuspendLayout()
        '
        'RadPageViewSetup
        '
        Me.RadPageViewSetup.Controls.Add(Me.RadPageViewPageConnections)
        Me.RadPageViewSetup.Controls.Add(Me.RadPageViewPageUserSettings)
        Me.RadPageViewSetup.Controls.Add(Me.RadPageViewPageLicenseDetails)
        Me.RadPageViewSetup.Controls.Add(Me.RadPageViewPageAbout)
        Me.RadPageViewSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadPageViewSetup.Location = New System.Drawing.Point(0, 0)
        Me.RadPageViewSetup.Name = "RadPageViewSetup"
        Me.RadPageViewSetup.SelectedPage = Me.RadPageViewPageConnections
        Me.RadPageViewSetup.Size = New System.Drawing.Size(620, 380)
        Me.RadPageViewSetup.TabIndex = 0
        '
        'RadPageViewPageConnections
        '
        Me.RadPageViewPageConnections.Controls.Add(Me.RadGroupBox2)
        Me.RadPageViewPageConnections.Controls.Add(Me.DetailsSection)
        Me.RadPageViewPageConnections.Controls.Add(Me.RadPanelConnectionDetails)
        Me.RadPageViewPageConnections.Controls.Add(Me.ApplyConnectionsSettings)
        Me.RadPageViewPageConnections.Controls.Add(Me.RadButtonCancelConnection)
        Me.RadPageViewPageConnections.Name = "RadPageViewPageConnections"
        Me.RadPageViewPageConnections.Text = "Connections"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.Controls.Add(Me.ConnectionList)
        Me.RadGroupBox2.Controls.Add(Me.NewConnection)
        Me.RadGroupBox2.Controls.Add(Me.CopyConnection)
        Me.RadGroupBox2.Controls.Add(Me.DeleteConnection)
        Me.RadGroupBox2.HeaderText = "Connections"
        Me.RadGroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(596, 58)
        Me.RadGroupBox2.TabIndex = 0
        Me.RadGroupBox2.Text = "Connections"
        '
        'ConnectionList
        '
        Me.ConnectionList.Location = New System.Drawing.Point(10, 24)
        Me.ConnectionList.Name = "ConnectionList"
        Me.ConnectionList.Size = New System.Drawing.Size(260, 20)
        Me.ConnectionList.TabIndex = 0
        '
        'NewConnection
        '
        Me.NewConnection.Location = New System.Drawing.Point(282, 22)
        Me.NewConnection.Name = "NewConnection"
        Me.NewConnection.Size = New System.Drawing.Size(110, 24)
        Me.NewConnection.TabIndex = 1
        Me.NewConnection.Text = "New"
        '
        'CopyConnection
        '
        Me.CopyConnection.Location = New System.Drawing.Point(398, 22)
        Me.CopyConnection.Name = "CopyConnection"
        Me.CopyConnection.Size = New System.Drawing.Size(90, 24)
        Me.CopyConnection.TabIndex = 2
        Me.CopyConnection.Text = "Copy"
        '
        'DeleteConnection
        '
        Me.DeleteConnection.Location = New System.Drawing.Point(494, 22)
        Me.DeleteConnection.Name = "DeleteConnection"
        Me.DeleteConnection.Size = New System.Drawing.Size(90, 24)
        Me.DeleteConnection.TabIndex = 3
        Me.DeleteConnection.Text = "Delete"
        '
        'DetailsSection
        '
        Me.DetailsSection.Controls.Add(Me.Description)
        Me.DetailsSection.Controls.Add(Me.TextBoxName)
        Me.DetailsSection.Controls.Add(Me.RadLabel3)
        Me.DetailsSection.Controls.Add(Me.CheckBoxDefault)
        Me.DetailsSection.Controls.Add(Me.UserNameText)
        Me.DetailsSection.Controls.Add(Me.TextBoxUserName)
        Me.DetailsSection.Controls.Add(Me.ClientText)
        Me.DetailsSection.Controls.Add(Me.TextBoxClient)
        Me.DetailsSection.Controls.Add(Me.LanguageText)
        Me.DetailsSection.Controls.Add(Me.TextBoxLanguage)
        Me.DetailsSection.HeaderText = "Details"
        Me.DetailsSection.Location = New System.Drawing.Point(6, 70)
        Me.DetailsSection.Name = "DetailsSection"
        Me.DetailsSection.Size = New System.Drawing.Size(290, 200)
        Me.DetailsSection.TabIndex = 1
        Me.DetailsSection.Text = "Details"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(10, 28)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(100, 18)
        Me.Description.TabIndex = 0
        Me.Description.Text = "Description"
        '
        'TextBoxName
        '
        Me.TextBoxName.Location = New System.Drawing.Point(115, 26)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(155, 20)
        Me.TextBoxName.TabIndex = 1
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(10, 60)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(100, 18)
        Me.RadLabel3.TabIndex = 2
        Me.RadLabel3.Text = "Use as default"
        '
        'CheckBoxDefault
        '
        Me.CheckBoxDefault.Location = New System.Drawing.Point(115, 58)
        Me.CheckBoxDefault.Name = "CheckBoxDefault"
        Me.CheckBoxDefault.Size = New System.Drawing.Size(50, 20)
        Me.CheckBoxDefault.TabIndex = 3
        '
        'UserNameText
        '
        Me.UserNameText.Location = New System.Drawing.Point(10, 92)
        Me.UserNameText.Name = "UserNameText"
        Me.UserNameText.Size = New System.Drawing.Size(100, 18)
        Me.UserNameText.TabIndex = 4
        Me.UserNameText.Text = "User name"
        '
        'TextBoxUserName
        '
        Me.TextBoxUserName.Location = New System.Drawing.Point(115, 90)
        Me.TextBoxUserName.Name = "TextBoxUserName"
        Me.TextBoxUserName.Size = New System.Drawing.Size(155, 20)
        Me.TextBoxUserName.TabIndex = 5
        '
        'ClientText
        '
        Me.ClientText.Location = New System.Drawing.Point(10, 124)
        Me.ClientText.Name = "ClientText"
        Me.ClientText.Size = New System.Drawing.Size(100, 18)
        Me.ClientText.TabIndex = 6
        Me.ClientText.Text = "Client"
        '
        'TextBoxClient
        '
        Me.TextBoxClient.Location = New System.Drawing.Point(115, 122)
        Me.TextBoxClient.Name = "TextBoxClient"
        Me.TextBoxClient.Size = New System.Drawing.Size(50, 20)
        Me.TextBoxClient.TabIndex = 7
        '
        'LanguageText
        '
        Me.LanguageText.Location = New System.Drawing.Point(10, 156)
        Me.LanguageText.Name = "LanguageText"
        Me.LanguageText.Size = New System.Drawing.Size(100, 18)
        Me.LanguageText.TabIndex = 8
        Me.LanguageText.Text = "Language"
        '
        'TextBoxLanguage
        '
        Me.TextBoxLanguage.Location = New System.Drawing.Point(115, 154)
        Me.TextBoxLanguage.Name = "TextBoxLanguage"
        Me.TextBoxLanguage.Size = New System.Drawing.Size(50, 20)
        Me.TextBoxLanguage.TabIndex = 9
        '
        'RadPanelConnectionDetails
        '
        Me.RadPanelConnectionDetails.Controls.Add(Me.RadGroupBox3)
        Me.RadPanelConnectionDetails.Location = New System.Drawing.Point(302, 70)
        Me.RadPanelConnectionDetails.Name = "RadPanelConnectionDetails"
        Me.RadPanelConnectionDetails.Size = New System.Drawing.Size(300, 200)
        Me.RadPanelConnectionDetails.TabIndex = 2
        '
        'RadGroupBox3
        '
        Me.RadGroupBox3.Controls.Add(Me.RadLabel4)
        Me.RadGroupBox3.Controls.Add(Me.RadGroupBoxLoadBalancing)
        Me.RadGroupBox3.Controls.Add(Me.RadPageViewLoadBalance)
        Me.RadGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadGroupBox3.HeaderText = "System"
        Me.RadGroupBox3.Name = "RadGroupBox3"
        Me.RadGroupBox3.TabIndex = 0
        Me.RadGroupBox3.Text = "System"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(10, 34)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(115, 18)
        Me.RadLabel4.TabIndex = 0
        Me.RadLabel4.Text = "Use load balancing"
        '
        'RadGroupBoxLoadBalancing
        '
        Me.RadGroupBoxLoadBalancing.Controls.Add(Me.RadioButtonLoadBalancingYes)
        Me.RadGroupBoxLoadBalancing.Controls.Add(Me.RadioButtonUseLoadBalancingNo)
        Me.RadGroupBoxLoadBalancing.Location = New System.Drawing.Point(130, 20)
        Me.RadGroupBoxLoadBalancing.Name = "RadGroupBoxLoadBalancing"
        Me.RadGroupBoxLoadBalancing.Size = New System.Drawing.Size(150, 40)
        Me.RadGroupBoxLoadBalancing.TabIndex = 1
        '
        'RadioButtonLoadBalancingYes
        '
        Me.RadioButtonLoadBalancingYes.Location = New System.Drawing.Point(10, 14)
        Me.RadioButtonLoadBalancingYes.Name = "RadioButtonLoadBalancingYes"
        Me.RadioButtonLoadBalancingYes.Size = New System.Drawing.Size(55, 18)
        Me.RadioButtonLoadBalancingYes.TabIndex = 0
        Me.RadioButtonLoadBalancingYes.Text = "Yes"
        '
        'RadioButtonUseLoadBalancingNo
        '
        Me.RadioButtonUseLoadBalancingNo.Location = New System.Drawing.Point(75, 14)
        Me.RadioButtonUseLoadBalancingNo.Name = "RadioButtonUseLoadBalancingNo"
        Me.RadioButtonUseLoadBalancingNo.Size = New System.Drawing.Size(55, 18)
        Me.RadioButtonUseLoadBalancingNo.TabIndex = 1
        Me.RadioButtonUseLoadBalancingNo.Text = "No"
        '
        'RadPageViewLoadBalance
        '
        Me.RadPageViewLoadBalance.Controls.Add(Me.NoBalancing)
        Me.RadPageViewLoadBalance.Controls.Add(Me.YesBalancing)
        Me.RadPageViewLoadBalance.Location = New System.Drawing.Point(6, 68)
        Me.RadPageViewLoadBalance.Name = "RadPageViewLoadBalance"
        Me.RadPageViewLoadBalance.Size = New System.Drawing.Size(284, 122)
        Me.RadPageViewLoadBalance.TabIndex = 2
        '
        'NoBalancing
        '
        Me.NoBalancing.Controls.Add(Me.LabelHost)
        Me.NoBalancing.Controls.Add(Me.TextBoxHost)
        Me.NoBalancing.Controls.Add(Me.LabelSystemNumber)
        Me.NoBalancing.Controls.Add(Me.TextBoxSystemNumber)
        Me.NoBalancing.Name = "NoBalancing"
        Me.NoBalancing.Text = "No balancing"
        '
        'LabelHost
        '
        Me.LabelHost.Location = New System.Drawing.Point(4, 10)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(110, 18)
        Me.LabelHost.TabIndex = 0
        Me.LabelHost.Text = "Application server"
        '
        'TextBoxHost
        '
        Me.TextBoxHost.Location = New System.Drawing.Point(118, 8)
        Me.TextBoxHost.Name = "TextBoxHost"
        Me.TextBoxHost.Size = New System.Drawing.Size(150, 20)
        Me.TextBoxHost.TabIndex = 1
        '
        'LabelSystemNumber
        '
        Me.LabelSystemNumber.Location = New System.Drawing.Point(4, 42)
        Me.LabelSystemNumber.Name = "LabelSystemNumber"
        Me.LabelSystemNumber.Size = New System.Drawing.Size(110, 18)
        Me.LabelSystemNumber.TabIndex = 2
        Me.LabelSystemNumber.Text = "Instance number"
        '
        'TextBoxSystemNumber
        '
        Me.TextBoxSystemNumber.Location = New System.Drawing.Point(118, 40)
        Me.TextBoxSystemNumber.Name = "TextBoxSystemNumber"
        Me.TextBoxSystemNumber.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxSystemNumber.TabIndex = 3
        '
        'YesBalancing
        '
        Me.YesBalancing.Controls.Add(Me.LabelMessageServer)
        Me.YesBalancing.Controls.Add(Me.TextBoxMessageServer)
        Me.YesBalancing.Controls.Add(Me.LabelSID)
        Me.YesBalancing.Controls.Add(Me.TextBoxSID)
        Me.YesBalancing.Controls.Add(Me.LabelLogonGroup)
        Me.YesBalancing.Controls.Add(Me.TextBoxLogonGroup)
        Me.YesBalancing.Name = "YesBalancing"
        Me.YesBalancing.Text = "Load balancing"
        '
        'LabelMessageServer
        '
        Me.LabelMessageServer.Location = New System.Drawing.Point(4, 10)
        Me.LabelMessageServer.Name = "LabelMessageServer"
        Me.LabelMessageServer.Size = New System.Drawing.Size(110, 18)
        Me.LabelMessageServer.TabIndex = 0
        Me.LabelMessageServer.Text = "Message server"
        '
        'TextBoxMessageServer
        '
        Me.TextBoxMessageServer.Location = New System.Drawing.Point(118, 8)
        Me.TextBoxMessageServer.Name = "TextBoxMessageServer"
        Me.TextBoxMessageServer.Size = New System.Drawing.Size(150, 20)
        Me.TextBoxMessageServer.TabIndex = 1
        '
        'LabelSID
        '
        Me.LabelSID.Location = New System.Drawing.Point(4, 42)
        Me.LabelSID.Name = "LabelSID"
        Me.LabelSID.Size = New System.Drawing.Size(110, 18)
        Me.LabelSID.TabIndex = 2
        Me.LabelSID.Text = "System ID"
        '
        'TextBoxSID
        '
        Me.TextBoxSID.Location = New System.Drawing.Point(118, 40)
        Me.TextBoxSID.Name = "TextBoxSID"
        Me.TextBoxSID.Size = New System.Drawing.Size(50, 20)
        Me.TextBoxSID.TabIndex = 3
        '
        'LabelLogonGroup
        '
        Me.LabelLogonGroup.Location = New System.Drawing.Point(4, 74)
        Me.LabelLogonGroup.Name = "LabelLogonGroup"
        Me.LabelLogonGroup.Size = New System.Drawing.Size(110, 18)
        Me.LabelLogonGroup.TabIndex = 4
        Me.LabelLogonGroup.Text = "Group/Server"
        '
        'TextBoxLogonGroup
        '
        Me.TextBoxLogonGroup.Location = New System.Drawing.Point(118, 72)
        Me.TextBoxLogonGroup.Name = "TextBoxLogonGroup"
        Me.TextBoxLogonGroup.Size = New System.Drawing.Size(150, 20)
        Me.TextBoxLogonGroup.TabIndex = 5
        '
        'ApplyConnectionsSettings
        '
        Me.ApplyConnectionsSettings.Location = New System.Drawing.Point(426, 300)
        Me.ApplyConnectionsSettings.Name = "ApplyConnectionsSettings"
        Me.ApplyConnectionsSettings.Size = New System.Drawing.Size(85, 24)
        Me.ApplyConnectionsSettings.TabIndex = 3
        Me.ApplyConnectionsSettings.Text = "Apply"
        '
        'RadButtonCancelConnection
        '
        Me.RadButtonCancelConnection.Location = New System.Drawing.Point(517, 300)
        Me.RadButtonCancelConnection.Name = "RadButtonCancelConnection"
        Me.RadButtonCancelConnection.Size = New System.Drawing.Size(85, 24)
        Me.RadButtonCancelConnection.TabIndex = 4
        Me.RadButtonCancelConnection.Text = "Cancel"
        '
        'RadPageViewPageUserSettings
        '
        Me.RadPageViewPageUserSettings.Controls.Add(Me.RadGroupBox4)
        Me.RadPageViewPageUserSettings.Controls.Add(Me.RadGroupBox8)
        Me.RadPageViewPageUserSettings.Controls.Add(Me.ApplyUserSettings)
        Me.RadPageViewPageUserSettings.Name = "RadPageViewPageUserSettings"
        Me.RadPageViewPageUserSettings.Text = "User settings"
        '
        'RadGroupBox4
        '
        Me.RadGroupBox4.Controls.Add(Me.DateFormat1)
        Me.RadGroupBox4.Controls.Add(Me.Dateformat2)
        Me.RadGroupBox4.Controls.Add(Me.Dateformat3)
        Me.RadGroupBox4.Controls.Add(Me.Dateformat4)
        Me.RadGroupBox4.Controls.Add(Me.Dateformat5)
        Me.RadGroupBox4.Controls.Add(Me.Dateformat6)
        Me.RadGroupBox4.Controls.Add(Me.RadLabel14)
        Me.RadGroupBox4.HeaderText = "SAP date format"
        Me.RadGroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.RadGroupBox4.Name = "RadGroupBox4"
        Me.RadGroupBox4.Size = New System.Drawing.Size(220, 206)
        Me.RadGroupBox4.TabIndex = 0
        Me.RadGroupBox4.Text = "SAP date format"
        '
        'DateFormat1
        '
        Me.DateFormat1.Location = New System.Drawing.Point(12, 24)
        Me.DateFormat1.Name = "DateFormat1"
        Me.DateFormat1.Size = New System.Drawing.Size(150, 18)
        Me.DateFormat1.TabIndex = 0
        Me.DateFormat1.Text = "DD.MM.YYYY"
        '
        'Dateformat2
        '
        Me.Dateformat2.Location = New System.Drawing.Point(12, 48)
        Me.Dateformat2.Name = "Dateformat2"
        Me.Dateformat2.Size = New System.Drawing.Size(150, 18)
        Me.Dateformat2.TabIndex = 1
        Me.Dateformat2.Text = "MM/DD/YYYY"
        '
        'Dateformat3
        '
        Me.Dateformat3.Location = New System.Drawing.Point(12, 72)
        Me.Dateformat3.Name = "Dateformat3"
        Me.Dateformat3.Size = New System.Drawing.Size(150, 18)
        Me.Dateformat3.TabIndex = 2
        Me.Dateformat3.Text = "MM-DD-YYYY"
        '
        'Dateformat4
        '
        Me.Dateformat4.Location = New System.Drawing.Point(12, 96)
        Me.Dateformat4.Name = "Dateformat4"
        Me.Dateformat4.Size = New System.Drawing.Size(150, 18)
        Me.Dateformat4.TabIndex = 3
        Me.Dateformat4.Text = "YYYY.MM.DD"
        '
        'Dateformat5
        '
        Me.Dateformat5.Location = New System.Drawing.Point(12, 120)
        Me.Dateformat5.Name = "Dateformat5"
        Me.Dateformat5.Size = New System.Drawing.Size(150, 18)
        Me.Dateformat5.TabIndex = 4
        Me.Dateformat5.Text = "YYYY/MM/DD"
        '
        'Dateformat6
        '
        Me.Dateformat6.Location = New System.Drawing.Point(12, 144)
        Me.Dateformat6.Name = "Dateformat6"
        Me.Dateformat6.Size = New System.Drawing.Size(150, 18)
        Me.Dateformat6.TabIndex = 5
        Me.Dateformat6.Text = "YYYY-MM-DD"
        '
        'RadLabel14
        '
        Me.RadLabel14.AutoSize = False
        Me.RadLabel14.Location = New System.Drawing.Point(12, 168)
        Me.RadLabel14.Name = "RadLabel14"
        Me.RadLabel14.Size = New System.Drawing.Size(200, 32)
        Me.RadLabel14.TabIndex = 6
        Me.RadLabel14.Text = "Format of the dates sent to SAP in uploads"
        '
        'RadGroupBox8
        '
        Me.RadGroupBox8.Controls.Add(Me.RadLabel1)
        Me.RadGroupBox8.Controls.Add(Me.CheckBoxTrace)
        Me.RadGroupBox8.Controls.Add(Me.RadLabel10)
        Me.RadGroupBox8.Controls.Add(Me.TextBoxLogDir)
        Me.RadGroupBox8.Controls.Add(Me.BrowseLoggingFolder)
        Me.RadGroupBox8.HeaderText = "Logging"
        Me.RadGroupBox8.Location = New System.Drawing.Point(234, 6)
        Me.RadGroupBox8.Name = "RadGroupBox8"
        Me.RadGroupBox8.Size = New System.Drawing.Size(368, 120)
        Me.RadGroupBox8.TabIndex = 1
        Me.RadGroupBox8.Text = "Logging"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(12, 28)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(180, 18)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Enable advanced RFC tracing"
        '
        'CheckBoxTrace
        '
        Me.CheckBoxTrace.Location = New System.Drawing.Point(200, 26)
        Me.CheckBoxTrace.Name = "CheckBoxTrace"
        Me.CheckBoxTrace.Size = New System.Drawing.Size(50, 20)
        Me.CheckBoxTrace.TabIndex = 1
        '
        'RadLabel10
        '
        Me.RadLabel10.Location = New System.Drawing.Point(12, 58)
        Me.RadLabel10.Name = "RadLabel10"
        Me.RadLabel10.Size = New System.Drawing.Size(180, 18)
        Me.RadLabel10.TabIndex = 2
        Me.RadLabel10.Text = "Log destination:"
        '
        'TextBoxLogDir
        '
        Me.TextBoxLogDir.Location = New System.Drawing.Point(12, 82)
        Me.TextBoxLogDir.Name = "TextBoxLogDir"
        Me.TextBoxLogDir.Size = New System.Drawing.Size(260, 20)
        Me.TextBoxLogDir.TabIndex = 3
        '
        'BrowseLoggingFolder
        '
        Me.BrowseLoggingFolder.Location = New System.Drawing.Point(278, 80)
        Me.BrowseLoggingFolder.Name = "BrowseLoggingFolder"
        Me.BrowseLoggingFolder.Size = New System.Drawing.Size(80, 24)
        Me.BrowseLoggingFolder.TabIndex = 4
        Me.BrowseLoggingFolder.Text = "Browse"
        '
        'ApplyUserSettings
        '
        Me.ApplyUserSettings.Location = New System.Drawing.Point(517, 300)
        Me.ApplyUserSettings.Name = "ApplyUserSettings"
        Me.ApplyUserSettings.Size = New System.Drawing.Size(85, 24)
        Me.ApplyUserSettings.TabIndex = 2
        Me.ApplyUserSettings.Text = "Apply"
        '
        'RadPageViewPageLicenseDetails
        '
        Me.RadPageViewPageLicenseDetails.Controls.Add(Me.RadPageViewLicenseStates)
        Me.RadPageViewPageLicenseDetails.Name = "RadPageViewPageLicenseDetails"
        Me.RadPageViewPageLicenseDetails.Text = "License details"
        '
        'RadPageViewLicenseStates
        '
        Me.RadPageViewLicenseStates.Controls.Add(Me.RadPageViewPageActivateLicense)
        Me.RadPageViewLicenseStates.Controls.Add(Me.TransferLicense)
        Me.RadPageViewLicenseStates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadPageViewLicenseStates.Name = "RadPageViewLicenseStates"
        Me.RadPageViewLicenseStates.TabIndex = 0
        '
        'RadPageViewPageActivateLicense
        '
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabelActivationInfo)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabel9)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.TextBoxLicenseKey)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabelLicenseKey)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabel6)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadTextBoxFullName)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabelFullName)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabel8)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadTextBoxEmail)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabelEmail)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadButtonActivate)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadWaitingBarActivaiting)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.RadLabel2)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.LiveLicense)
        Me.RadPageViewPageActivateLicense.Controls.Add(Me.LiveActivate)
        Me.RadPageViewPageActivateLicense.Name = "RadPageViewPageActivateLicense"
        Me.RadPageViewPageActivateLicense.Text = "Activate license"
        '
        'RadLabelActivationInfo
        '
        Me.RadLabelActivationInfo.AutoSize = False
        Me.RadLabelActivationInfo.Location = New System.Drawing.Point(10, 12)
        Me.RadLabelActivationInfo.Name = "RadLabelActivationInfo"
        Me.RadLabelActivationInfo.Size = New System.Drawing.Size(580, 36)
        Me.RadLabelActivationInfo.TabIndex = 0
        Me.RadLabelActivationInfo.Text = "No active license on this machine. Enter the license key you were given, your name and e-mail address, then click Activate."
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(10, 62)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(100, 18)
        Me.RadLabel9.TabIndex = 1
        Me.RadLabel9.Text = "License key"
        '
        'TextBoxLicenseKey
        '
        Me.TextBoxLicenseKey.Location = New System.Drawing.Point(115, 60)
        Me.TextBoxLicenseKey.Mask = ">AAAA-AAAA-AAAA-AAAA"
        Me.TextBoxLicenseKey.Name = "TextBoxLicenseKey"
        Me.TextBoxLicenseKey.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxLicenseKey.TabIndex = 2
        '
        'RadLabelLicenseKey
        '
        Me.RadLabelLicenseKey.Location = New System.Drawing.Point(325, 62)
        Me.RadLabelLicenseKey.Name = "RadLabelLicenseKey"
        Me.RadLabelLicenseKey.Size = New System.Drawing.Size(200, 18)
        Me.RadLabelLicenseKey.TabIndex = 3
        Me.RadLabelLicenseKey.Text = "(required)"
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(10, 92)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(100, 18)
        Me.RadLabel6.TabIndex = 4
        Me.RadLabel6.Text = "Full name"
        '
        'RadTextBoxFullName
        '
        Me.RadTextBoxFullName.Location = New System.Drawing.Point(115, 90)
        Me.RadTextBoxFullName.Name = "RadTextBoxFullName"
        Me.RadTextBoxFullName.Size = New System.Drawing.Size(200, 20)
        Me.RadTextBoxFullName.TabIndex = 5
        '
        'RadLabelFullName
        '
        Me.RadLabelFullName.Location = New System.Drawing.Point(325, 92)
        Me.RadLabelFullName.Name = "RadLabelFullName"
        Me.RadLabelFullName.Size = New System.Drawing.Size(200, 18)
        Me.RadLabelFullName.TabIndex = 6
        Me.RadLabelFullName.Text = "(optional)"
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(10, 122)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(100, 18)
        Me.RadLabel8.TabIndex = 7
        Me.RadLabel8.Text = "E-mail"
        '
        'RadTextBoxEmail
        '
        Me.RadTextBoxEmail.Location = New System.Drawing.Point(115, 120)
        Me.RadTextBoxEmail.Name = "RadTextBoxEmail"
        Me.RadTextBoxEmail.Size = New System.Drawing.Size(200, 20)
        Me.RadTextBoxEmail.TabIndex = 8
        '
        'RadLabelEmail
        '
        Me.RadLabelEmail.Location = New System.Drawing.Point(325, 122)
        Me.RadLabelEmail.Name = "RadLabelEmail"
        Me.RadLabelEmail.Size = New System.Drawing.Size(200, 18)
        Me.RadLabelEmail.TabIndex = 9
        Me.RadLabelEmail.Text = "(optional)"
        '
        'RadButtonActivate
        '
        Me.RadButtonActivate.Location = New System.Drawing.Point(115, 156)
        Me.RadButtonActivate.Name = "RadButtonActivate"
        Me.RadButtonActivate.Size = New System.Drawing.Size(100, 26)
        Me.RadButtonActivate.TabIndex = 10
        Me.RadButtonActivate.Text = "Activate"
        '
        'RadWaitingBarActivaiting
        '
        Me.RadWaitingBarActivaiting.Location = New System.Drawing.Point(225, 156)
        Me.RadWaitingBarActivaiting.Name = "RadWaitingBarActivaiting"
        Me.RadWaitingBarActivaiting.Size = New System.Drawing.Size(90, 26)
        Me.RadWaitingBarActivaiting.TabIndex = 11
        Me.RadWaitingBarActivaiting.Visible = False
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(10, 212)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(100, 18)
        Me.RadLabel2.TabIndex = 12
        Me.RadLabel2.Text = "License key"
        Me.RadLabel2.Visible = False
        '
        'LiveLicense
        '
        Me.LiveLicense.Location = New System.Drawing.Point(115, 210)
        Me.LiveLicense.Mask = ">AAAA-AAAA-AAAA-AAAA"
        Me.LiveLicense.Name = "LiveLicense"
        Me.LiveLicense.Size = New System.Drawing.Size(200, 20)
        Me.LiveLicense.TabIndex = 13
        Me.LiveLicense.Visible = False
        '
        'LiveActivate
        '
        Me.LiveActivate.Location = New System.Drawing.Point(325, 207)
        Me.LiveActivate.Name = "LiveActivate"
        Me.LiveActivate.Size = New System.Drawing.Size(100, 26)
        Me.LiveActivate.TabIndex = 14
        Me.LiveActivate.Text = "Activate"
        Me.LiveActivate.Visible = False
        '
        'TransferLicense
        '
        Me.TransferLicense.Controls.Add(Me.RadGroupBox7)
        Me.TransferLicense.Controls.Add(Me.RadGroupBox6)
        Me.TransferLicense.Name = "TransferLicense"
        Me.TransferLicense.Text = "Transfer license"
        '
        'RadGroupBox7
        '
        Me.RadGroupBox7.Controls.Add(Me.LiveLicenseDetails)
        Me.RadGroupBox7.HeaderText = "License details"
        Me.RadGroupBox7.Location = New System.Drawing.Point(6, 6)
        Me.RadGroupBox7.Name = "RadGroupBox7"
        Me.RadGroupBox7.Size = New System.Drawing.Size(396, 320)
        Me.RadGroupBox7.TabIndex = 0
        Me.RadGroupBox7.Text = "License details"
        '
        'LiveLicenseDetails
        '
        Me.LiveLicenseDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LiveLicenseDetails.Name = "LiveLicenseDetails"
        Me.LiveLicenseDetails.TabIndex = 0
        '
        'RadGroupBox6
        '
        Me.RadGroupBox6.Controls.Add(Me.RadLabel7)
        Me.RadGroupBox6.Controls.Add(Me.Transfer)
        Me.RadGroupBox6.Controls.Add(Me.RadWaitingBarTransfer)
        Me.RadGroupBox6.HeaderText = "Transfer license"
        Me.RadGroupBox6.Location = New System.Drawing.Point(408, 6)
        Me.RadGroupBox6.Name = "RadGroupBox6"
        Me.RadGroupBox6.Size = New System.Drawing.Size(194, 170)
        Me.RadGroupBox6.TabIndex = 1
        Me.RadGroupBox6.Text = "Transfer license"
        '
        'RadLabel7
        '
        Me.RadLabel7.AutoSize = False
        Me.RadLabel7.Location = New System.Drawing.Point(10, 24)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(174, 66)
        Me.RadLabel7.TabIndex = 0
        Me.RadLabel7.Text = "Releases the license from this machine so that it can be activated on another one."
        '
        'Transfer
        '
        Me.Transfer.Location = New System.Drawing.Point(10, 96)
        Me.Transfer.Name = "Transfer"
        Me.Transfer.Size = New System.Drawing.Size(100, 26)
        Me.Transfer.TabIndex = 1
        Me.Transfer.Text = "Transfer"
        '
        'RadWaitingBarTransfer
        '
        Me.RadWaitingBarTransfer.Location = New System.Drawing.Point(10, 132)
        Me.RadWaitingBarTransfer.Name = "RadWaitingBarTransfer"
        Me.RadWaitingBarTransfer.Size = New System.Drawing.Size(174, 26)
        Me.RadWaitingBarTransfer.TabIndex = 2
        Me.RadWaitingBarTransfer.Visible = False
        '
        'RadPageViewPageAbout
        '
        Me.RadPageViewPageAbout.Controls.Add(Me.RadGroupBoxAbout)
        Me.RadPageViewPageAbout.Name = "RadPageViewPageAbout"
        Me.RadPageViewPageAbout.Text = "About"
        '
        'RadGroupBoxAbout
        '
        Me.RadGroupBoxAbout.Controls.Add(Me.RadLabelAbout)
        Me.RadGroupBoxAbout.Controls.Add(Me.VersionText)
        Me.RadGroupBoxAbout.HeaderText = "About"
        Me.RadGroupBoxAbout.Location = New System.Drawing.Point(6, 6)
        Me.RadGroupBoxAbout.Name = "RadGroupBoxAbout"
        Me.RadGroupBoxAbout.Size = New System.Drawing.Size(596, 130)
        Me.RadGroupBoxAbout.TabIndex = 0
        Me.RadGroupBoxAbout.Text = "About"
        '
        'RadLabelAbout
        '
        Me.RadLabelAbout.AutoSize = False
        Me.RadLabelAbout.Location = New System.Drawing.Point(10, 24)
        Me.RadLabelAbout.Name = "RadLabelAbout"
        Me.RadLabelAbout.Size = New System.Drawing.Size(576, 60)
        Me.RadLabelAbout.TabIndex = 0
        Me.RadLabelAbout.Text = "Excel add-in for creating upload templates for SAP and for sending the rows of a sheet to SAP by call transaction, RFC or BAPI."
        '
        'VersionText
        '
        Me.VersionText.Location = New System.Drawing.Point(10, 96)
        Me.VersionText.Name = "VersionText"
        Me.VersionText.Size = New System.Drawing.Size(576, 18)
        Me.VersionText.TabIndex = 1
        Me.VersionText.Text = "Current version no:"
        '
        'nameErrorProvider
        '
        Me.nameErrorProvider.ContainerControl = Me
        '
        'appServerErrorProvider
        '
        Me.appServerErrorProvider.ContainerControl = Me
        '
        'systemNumberErrorProvider
        '
        Me.systemNumberErrorProvider.ContainerControl = Me
        '
        'systemIDErrorProvider
        '
        Me.systemIDErrorProvider.ContainerControl = Me
        '
        'messageServerErrorProvider
        '
        Me.messageServerErrorProvider.ContainerControl = Me
        '
        'clientErrorProvider
        '
        Me.clientErrorProvider.ContainerControl = Me
        '
        'userErrorProvider
        '
        Me.userErrorProvider.ContainerControl = Me
        '
        'languageErrorProvider
        '
        Me.languageErrorProvider.ContainerControl = Me
        '
        'FormSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 380)
        Me.Controls.Add(Me.RadPageViewSetup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSetup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.ThemeName = "Breeze"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadPageViewSetup As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageViewPageConnections As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPageUserSettings As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPageLicenseDetails As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPageAbout As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents DetailsSection As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CheckBoxDefault As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents TextBoxLanguage As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LanguageText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxClient As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents ClientText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxUserName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents UserNameText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents CopyConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents NewConnection As Telerik.WinControls.UI.RadSplitButton
    Friend WithEvents DeleteConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents ConnectionList As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadGroupBox3 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBoxLoadBalancing As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBox4 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DateFormat1 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadLabel10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxLogDir As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents BrowseLoggingFolder As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CheckBoxTrace As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents Dateformat6 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat5 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat4 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat3 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat2 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadLabel14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents nameErrorProvider As ErrorProvider
    Friend WithEvents appServerErrorProvider As ErrorProvider
    Friend WithEvents systemIDErrorProvider As ErrorProvider
    Friend WithEvents messageServerErrorProvider As ErrorProvider
    Friend WithEvents clientErrorProvider As ErrorProvider
    Friend WithEvents userErrorProvider As ErrorProvider
    Friend WithEvents languageErrorProvider As ErrorProvider
    Friend WithEvents ButtonSaveAndExit As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement1 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement2 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement3 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement4 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents systemNumberErrorProvider As ErrorProvider
    Friend WithEvents RadioButtonUseLoadBalancingNo As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadioButtonLoadBalancingYes As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadPageViewLoadBalance As Telerik.WinControls.UI.RadPageView
    Friend WithEvents NoBalancing As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents YesBalancing As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents TextBoxSystemNumber As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelSystemNumber As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxHost As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelHost As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl3 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents TextBoxLogonGroup As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelLogonGroup As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxSID As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelSID As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxMessageServer As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelMessageServer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ApplyUserSettings As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadGroupBox8 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents VersionText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BreezeTheme1 As Telerik.WinControls.Themes.BreezeTheme
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents ApplyConnectionsSettings As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadPanelConnectionDetails As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadButtonCancelConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadPageViewLicenseStates As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageViewPageActivateLicense As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents LiveLicense As MaskedTextBox
    Friend WithEvents LiveActivate As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TransferLicense As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadGroupBox7 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents LiveLicenseDetails As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadGroupBox6 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Transfer As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBoxAbout As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabelAbout As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelActivationInfo As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelLicenseKey As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelFullName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadTextBox1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadTextBoxFullName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadTextBoxUserName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TextBoxLicenseKey As MaskedTextBox
    Friend WithEvents RadButtonActivate As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadWaitingBarActivaiting As Telerik.WinControls.UI.RadWaitingBar
    Friend WithEvents DotsRingWaitingBarIndicatorElement1 As Telerik.WinControls.UI.DotsRingWaitingBarIndicatorElement
    Friend WithEvents RadWaitingBarTransfer As Telerik.WinControls.UI.RadWaitingBar
    Friend WithEvents DotsRingWaitingBarIndicatorElement2 As Telerik.WinControls.UI.DotsRingWaitingBarIndicatorElement
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
End Class
