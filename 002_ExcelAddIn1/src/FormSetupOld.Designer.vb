<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetupOld
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSetupOld))
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonCancelUserSettings = New System.Windows.Forms.Button()
        Me.TabControlSetup = New System.Windows.Forms.TabControl()
        Me.TabPageConnection = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Blank = New System.Windows.Forms.Button()
        Me.LabelValidationMessage = New System.Windows.Forms.Label()
        Me.ButtonCancelCon = New System.Windows.Forms.Button()
        Me.ButtonSaveAndExitCon = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ButtonCopy = New System.Windows.Forms.Button()
        Me.ListBoxConnections = New System.Windows.Forms.ListBox()
        Me.ButtonDeleteConnection = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButtonLoadBalancingYes = New System.Windows.Forms.RadioButton()
        Me.RadioButtonUseLoadBalancingNo = New System.Windows.Forms.RadioButton()
        Me.TextBoxUserName = New System.Windows.Forms.TextBox()
        Me.TextBoxHost = New System.Windows.Forms.TextBox()
        Me.TextBoxSystemNumber = New System.Windows.Forms.TextBox()
        Me.CheckBoxDefault = New System.Windows.Forms.CheckBox()
        Me.TextBoxMessageServer = New System.Windows.Forms.TextBox()
        Me.TextBoxSID = New System.Windows.Forms.TextBox()
        Me.TextBoxName = New System.Windows.Forms.TextBox()
        Me.TextBoxLogonGroup = New System.Windows.Forms.TextBox()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.LabelLoadbal = New System.Windows.Forms.Label()
        Me.TextBoxLanguage = New System.Windows.Forms.TextBox()
        Me.LabelHost = New System.Windows.Forms.Label()
        Me.LabelLanguage = New System.Windows.Forms.Label()
        Me.LabelSystemNumber = New System.Windows.Forms.Label()
        Me.LabelClient = New System.Windows.Forms.Label()
        Me.LabelMessageServer = New System.Windows.Forms.Label()
        Me.TextBoxClient = New System.Windows.Forms.TextBox()
        Me.LabelSID = New System.Windows.Forms.Label()
        Me.LabelUserName = New System.Windows.Forms.Label()
        Me.LabelLogonGroup = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPageUserSettings = New System.Windows.Forms.TabPage()
        Me.ButtonSaveAndExitUserSettings = New System.Windows.Forms.Button()
        Me.GroupBoxClassicRFC = New System.Windows.Forms.GroupBox()
        Me.RadioButtonNETCon = New System.Windows.Forms.RadioButton()
        Me.RadioButtonNWRFC = New System.Windows.Forms.RadioButton()
        Me.RadioButtonClassicRFC = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonBrowse = New System.Windows.Forms.Button()
        Me.TextBoxLogDir = New System.Windows.Forms.TextBox()
        Me.CheckBoxTrace = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabLicenese = New System.Windows.Forms.TabPage()
        Me.LicenseStatus = New System.Windows.Forms.Label()
        Me.LicenseHeading = New System.Windows.Forms.Label()
        Me.LicenseDetails = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LicenseText = New System.Windows.Forms.MaskedTextBox()
        Me.DeActivateLicense = New System.Windows.Forms.Button()
        Me.Apply = New System.Windows.Forms.Button()
        Me.TabAbout = New System.Windows.Forms.TabPage()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1.SuspendLayout()
        Me.TabControlSetup.SuspendLayout()
        Me.TabPageConnection.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageUserSettings.SuspendLayout()
        Me.GroupBoxClassicRFC.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabLicenese.SuspendLayout()
        CType(Me.LicenseDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAbout.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(93, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "DD.MM.YYYY"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(97, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "MM/DD/YYYY"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 65)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(93, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "MM-DD-YYYY"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(5, 88)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(93, 17)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "YYYY.MM.DD"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(5, 111)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(97, 17)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "YYYY/MM/DD"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(5, 134)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(93, 17)
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "YYYY-MM-DD"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(113, 163)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SAP date format"
        '
        'ButtonCancelUserSettings
        '
        Me.ButtonCancelUserSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelUserSettings.Location = New System.Drawing.Point(652, 212)
        Me.ButtonCancelUserSettings.Name = "ButtonCancelUserSettings"
        Me.ButtonCancelUserSettings.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelUserSettings.TabIndex = 8
        Me.ButtonCancelUserSettings.Text = "Cancel"
        Me.ButtonCancelUserSettings.UseVisualStyleBackColor = True
        '
        'TabControlSetup
        '
        Me.TabControlSetup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlSetup.Controls.Add(Me.TabPageConnection)
        Me.TabControlSetup.Controls.Add(Me.TabPageUserSettings)
        Me.TabControlSetup.Controls.Add(Me.TabLicenese)
        Me.TabControlSetup.Controls.Add(Me.TabAbout)
        Me.TabControlSetup.Location = New System.Drawing.Point(0, 0)
        Me.TabControlSetup.Name = "TabControlSetup"
        Me.TabControlSetup.SelectedIndex = 0
        Me.TabControlSetup.Size = New System.Drawing.Size(841, 542)
        Me.TabControlSetup.TabIndex = 9
        '
        'TabPageConnection
        '
        Me.TabPageConnection.Controls.Add(Me.Button3)
        Me.TabPageConnection.Controls.Add(Me.Label5)
        Me.TabPageConnection.Controls.Add(Me.Button1)
        Me.TabPageConnection.Controls.Add(Me.Button2)
        Me.TabPageConnection.Controls.Add(Me.Blank)
        Me.TabPageConnection.Controls.Add(Me.LabelValidationMessage)
        Me.TabPageConnection.Controls.Add(Me.ButtonCancelCon)
        Me.TabPageConnection.Controls.Add(Me.ButtonSaveAndExitCon)
        Me.TabPageConnection.Controls.Add(Me.SplitContainer1)
        Me.TabPageConnection.Controls.Add(Me.PictureBox1)
        Me.TabPageConnection.Location = New System.Drawing.Point(4, 22)
        Me.TabPageConnection.Name = "TabPageConnection"
        Me.TabPageConnection.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageConnection.Size = New System.Drawing.Size(833, 516)
        Me.TabPageConnection.TabIndex = 0
        Me.TabPageConnection.Text = "Connections"
        Me.TabPageConnection.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(551, 576)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 26)
        Me.Button3.TabIndex = 42
        Me.Button3.Text = "Edit>>"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial Rounded MT Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-25, 327)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 18)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Connections"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(446, 576)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 26)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "New>>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(656, 576)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 26)
        Me.Button2.TabIndex = 39
        Me.Button2.Text = "Copy>>"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Blank
        '
        Me.Blank.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Blank.Location = New System.Drawing.Point(758, 576)
        Me.Blank.Name = "Blank"
        Me.Blank.Size = New System.Drawing.Size(100, 26)
        Me.Blank.TabIndex = 37
        Me.Blank.Text = "Delete"
        Me.Blank.UseVisualStyleBackColor = True
        '
        'LabelValidationMessage
        '
        Me.LabelValidationMessage.AutoSize = True
        Me.LabelValidationMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelValidationMessage.ForeColor = System.Drawing.Color.Red
        Me.LabelValidationMessage.Location = New System.Drawing.Point(646, 360)
        Me.LabelValidationMessage.Name = "LabelValidationMessage"
        Me.LabelValidationMessage.Size = New System.Drawing.Size(179, 15)
        Me.LabelValidationMessage.TabIndex = 32
        Me.LabelValidationMessage.Text = "Changes not saved. Invalid data"
        Me.LabelValidationMessage.Visible = False
        '
        'ButtonCancelCon
        '
        Me.ButtonCancelCon.Location = New System.Drawing.Point(659, 395)
        Me.ButtonCancelCon.Name = "ButtonCancelCon"
        Me.ButtonCancelCon.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelCon.TabIndex = 31
        Me.ButtonCancelCon.Text = "Cancel"
        Me.ButtonCancelCon.UseVisualStyleBackColor = True
        '
        'ButtonSaveAndExitCon
        '
        Me.ButtonSaveAndExitCon.Location = New System.Drawing.Point(740, 395)
        Me.ButtonSaveAndExitCon.Name = "ButtonSaveAndExitCon"
        Me.ButtonSaveAndExitCon.Size = New System.Drawing.Size(85, 23)
        Me.ButtonSaveAndExitCon.TabIndex = 30
        Me.ButtonSaveAndExitCon.Text = "Save and Exit"
        Me.ButtonSaveAndExitCon.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(8, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ButtonNew)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ButtonCopy)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListBoxConnections)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ButtonDeleteConnection)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxUserName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxHost)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxSystemNumber)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CheckBoxDefault)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxMessageServer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxSID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxLogonGroup)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelLoadbal)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxLanguage)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelHost)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelLanguage)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelSystemNumber)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelClient)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelMessageServer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxClient)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelSID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelUserName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelLogonGroup)
        Me.SplitContainer1.Size = New System.Drawing.Size(819, 331)
        Me.SplitContainer1.SplitterDistance = 272
        Me.SplitContainer1.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial Rounded MT Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 18)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Connections"
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(9, 301)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNew.TabIndex = 31
        Me.ButtonNew.Text = "New"
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'ButtonCopy
        '
        Me.ButtonCopy.Location = New System.Drawing.Point(90, 301)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCopy.TabIndex = 30
        Me.ButtonCopy.Text = "Copy"
        Me.ButtonCopy.UseVisualStyleBackColor = True
        '
        'ListBoxConnections
        '
        Me.ListBoxConnections.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxConnections.Font = New System.Drawing.Font("Arial monospaced for SAP", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxConnections.FormattingEnabled = True
        Me.ListBoxConnections.ItemHeight = 18
        Me.ListBoxConnections.Location = New System.Drawing.Point(6, 40)
        Me.ListBoxConnections.Name = "ListBoxConnections"
        Me.ListBoxConnections.Size = New System.Drawing.Size(260, 238)
        Me.ListBoxConnections.TabIndex = 29
        '
        'ButtonDeleteConnection
        '
        Me.ButtonDeleteConnection.Enabled = False
        Me.ButtonDeleteConnection.Location = New System.Drawing.Point(171, 301)
        Me.ButtonDeleteConnection.Name = "ButtonDeleteConnection"
        Me.ButtonDeleteConnection.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDeleteConnection.TabIndex = 27
        Me.ButtonDeleteConnection.Text = "Delete"
        Me.ButtonDeleteConnection.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial Rounded MT Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(17, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 18)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Details"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonLoadBalancingYes)
        Me.Panel1.Controls.Add(Me.RadioButtonUseLoadBalancingNo)
        Me.Panel1.Location = New System.Drawing.Point(134, 66)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(152, 22)
        Me.Panel1.TabIndex = 26
        '
        'RadioButtonLoadBalancingYes
        '
        Me.RadioButtonLoadBalancingYes.AutoSize = True
        Me.RadioButtonLoadBalancingYes.Location = New System.Drawing.Point(10, 3)
        Me.RadioButtonLoadBalancingYes.Name = "RadioButtonLoadBalancingYes"
        Me.RadioButtonLoadBalancingYes.Size = New System.Drawing.Size(43, 17)
        Me.RadioButtonLoadBalancingYes.TabIndex = 11
        Me.RadioButtonLoadBalancingYes.Text = "Yes"
        Me.RadioButtonLoadBalancingYes.UseVisualStyleBackColor = True
        '
        'RadioButtonUseLoadBalancingNo
        '
        Me.RadioButtonUseLoadBalancingNo.AutoSize = True
        Me.RadioButtonUseLoadBalancingNo.Checked = True
        Me.RadioButtonUseLoadBalancingNo.Location = New System.Drawing.Point(65, 3)
        Me.RadioButtonUseLoadBalancingNo.Name = "RadioButtonUseLoadBalancingNo"
        Me.RadioButtonUseLoadBalancingNo.Size = New System.Drawing.Size(39, 17)
        Me.RadioButtonUseLoadBalancingNo.TabIndex = 12
        Me.RadioButtonUseLoadBalancingNo.TabStop = True
        Me.RadioButtonUseLoadBalancingNo.Text = "No"
        Me.RadioButtonUseLoadBalancingNo.UseVisualStyleBackColor = True
        '
        'TextBoxUserName
        '
        Me.TextBoxUserName.Location = New System.Drawing.Point(134, 224)
        Me.TextBoxUserName.Name = "TextBoxUserName"
        Me.TextBoxUserName.Size = New System.Drawing.Size(152, 20)
        Me.TextBoxUserName.TabIndex = 4
        '
        'TextBoxHost
        '
        Me.TextBoxHost.Location = New System.Drawing.Point(134, 94)
        Me.TextBoxHost.Name = "TextBoxHost"
        Me.TextBoxHost.Size = New System.Drawing.Size(369, 20)
        Me.TextBoxHost.TabIndex = 5
        '
        'TextBoxSystemNumber
        '
        Me.TextBoxSystemNumber.Location = New System.Drawing.Point(134, 120)
        Me.TextBoxSystemNumber.MaxLength = 2
        Me.TextBoxSystemNumber.Name = "TextBoxSystemNumber"
        Me.TextBoxSystemNumber.Size = New System.Drawing.Size(45, 20)
        Me.TextBoxSystemNumber.TabIndex = 6
        '
        'CheckBoxDefault
        '
        Me.CheckBoxDefault.AutoSize = True
        Me.CheckBoxDefault.Location = New System.Drawing.Point(302, 43)
        Me.CheckBoxDefault.Name = "CheckBoxDefault"
        Me.CheckBoxDefault.Size = New System.Drawing.Size(94, 17)
        Me.CheckBoxDefault.TabIndex = 25
        Me.CheckBoxDefault.Text = "Use as default"
        Me.CheckBoxDefault.UseVisualStyleBackColor = True
        '
        'TextBoxMessageServer
        '
        Me.TextBoxMessageServer.Enabled = False
        Me.TextBoxMessageServer.Location = New System.Drawing.Point(134, 146)
        Me.TextBoxMessageServer.Name = "TextBoxMessageServer"
        Me.TextBoxMessageServer.Size = New System.Drawing.Size(369, 20)
        Me.TextBoxMessageServer.TabIndex = 7
        '
        'TextBoxSID
        '
        Me.TextBoxSID.Enabled = False
        Me.TextBoxSID.Location = New System.Drawing.Point(134, 172)
        Me.TextBoxSID.MaxLength = 3
        Me.TextBoxSID.Name = "TextBoxSID"
        Me.TextBoxSID.Size = New System.Drawing.Size(45, 20)
        Me.TextBoxSID.TabIndex = 8
        '
        'TextBoxName
        '
        Me.TextBoxName.Location = New System.Drawing.Point(134, 40)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(152, 20)
        Me.TextBoxName.TabIndex = 24
        '
        'TextBoxLogonGroup
        '
        Me.TextBoxLogonGroup.Enabled = False
        Me.TextBoxLogonGroup.Location = New System.Drawing.Point(134, 198)
        Me.TextBoxLogonGroup.Name = "TextBoxLogonGroup"
        Me.TextBoxLogonGroup.Size = New System.Drawing.Size(152, 20)
        Me.TextBoxLogonGroup.TabIndex = 9
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(17, 43)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(60, 13)
        Me.LabelName.TabIndex = 23
        Me.LabelName.Text = "Description"
        '
        'LabelLoadbal
        '
        Me.LabelLoadbal.AutoSize = True
        Me.LabelLoadbal.Location = New System.Drawing.Point(17, 69)
        Me.LabelLoadbal.Name = "LabelLoadbal"
        Me.LabelLoadbal.Size = New System.Drawing.Size(98, 13)
        Me.LabelLoadbal.TabIndex = 10
        Me.LabelLoadbal.Text = "Use load balancing"
        '
        'TextBoxLanguage
        '
        Me.TextBoxLanguage.Location = New System.Drawing.Point(134, 277)
        Me.TextBoxLanguage.MaxLength = 2
        Me.TextBoxLanguage.Name = "TextBoxLanguage"
        Me.TextBoxLanguage.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxLanguage.TabIndex = 22
        '
        'LabelHost
        '
        Me.LabelHost.AutoSize = True
        Me.LabelHost.Location = New System.Drawing.Point(17, 97)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(91, 13)
        Me.LabelHost.TabIndex = 13
        Me.LabelHost.Text = "Application server"
        '
        'LabelLanguage
        '
        Me.LabelLanguage.AutoSize = True
        Me.LabelLanguage.Location = New System.Drawing.Point(17, 280)
        Me.LabelLanguage.Name = "LabelLanguage"
        Me.LabelLanguage.Size = New System.Drawing.Size(55, 13)
        Me.LabelLanguage.TabIndex = 21
        Me.LabelLanguage.Text = "Language"
        '
        'LabelSystemNumber
        '
        Me.LabelSystemNumber.AutoSize = True
        Me.LabelSystemNumber.Location = New System.Drawing.Point(17, 123)
        Me.LabelSystemNumber.Name = "LabelSystemNumber"
        Me.LabelSystemNumber.Size = New System.Drawing.Size(86, 13)
        Me.LabelSystemNumber.TabIndex = 14
        Me.LabelSystemNumber.Text = "Instance number"
        '
        'LabelClient
        '
        Me.LabelClient.AutoSize = True
        Me.LabelClient.Location = New System.Drawing.Point(17, 253)
        Me.LabelClient.Name = "LabelClient"
        Me.LabelClient.Size = New System.Drawing.Size(33, 13)
        Me.LabelClient.TabIndex = 20
        Me.LabelClient.Text = "Client"
        '
        'LabelMessageServer
        '
        Me.LabelMessageServer.AutoSize = True
        Me.LabelMessageServer.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.LabelMessageServer.Location = New System.Drawing.Point(17, 149)
        Me.LabelMessageServer.Name = "LabelMessageServer"
        Me.LabelMessageServer.Size = New System.Drawing.Size(82, 13)
        Me.LabelMessageServer.TabIndex = 15
        Me.LabelMessageServer.Text = "Message server"
        '
        'TextBoxClient
        '
        Me.TextBoxClient.Location = New System.Drawing.Point(134, 250)
        Me.TextBoxClient.MaxLength = 3
        Me.TextBoxClient.Name = "TextBoxClient"
        Me.TextBoxClient.Size = New System.Drawing.Size(45, 20)
        Me.TextBoxClient.TabIndex = 19
        '
        'LabelSID
        '
        Me.LabelSID.AutoSize = True
        Me.LabelSID.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.LabelSID.Location = New System.Drawing.Point(17, 175)
        Me.LabelSID.Name = "LabelSID"
        Me.LabelSID.Size = New System.Drawing.Size(55, 13)
        Me.LabelSID.TabIndex = 16
        Me.LabelSID.Text = "System ID"
        '
        'LabelUserName
        '
        Me.LabelUserName.AutoSize = True
        Me.LabelUserName.Location = New System.Drawing.Point(17, 227)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(58, 13)
        Me.LabelUserName.TabIndex = 18
        Me.LabelUserName.Text = "User name"
        '
        'LabelLogonGroup
        '
        Me.LabelLogonGroup.AutoSize = True
        Me.LabelLogonGroup.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.LabelLogonGroup.Location = New System.Drawing.Point(17, 201)
        Me.LabelLogonGroup.Name = "LabelLogonGroup"
        Me.LabelLogonGroup.Size = New System.Drawing.Size(72, 13)
        Me.LabelLogonGroup.TabIndex = 17
        Me.LabelLogonGroup.Text = "Group/Server"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ExcelAddIn1.My.Resources.Resources.BelsaLinLogo100
        Me.PictureBox1.Location = New System.Drawing.Point(8, 346)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(99, 73)
        Me.PictureBox1.TabIndex = 28
        Me.PictureBox1.TabStop = False
        '
        'TabPageUserSettings
        '
        Me.TabPageUserSettings.Controls.Add(Me.ButtonCancelUserSettings)
        Me.TabPageUserSettings.Controls.Add(Me.GroupBoxClassicRFC)
        Me.TabPageUserSettings.Controls.Add(Me.GroupBox2)
        Me.TabPageUserSettings.Controls.Add(Me.GroupBox1)
        Me.TabPageUserSettings.Controls.Add(Me.PictureBox2)
        Me.TabPageUserSettings.Controls.Add(Me.ButtonSaveAndExitUserSettings)
        Me.TabPageUserSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPageUserSettings.Name = "TabPageUserSettings"
        Me.TabPageUserSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageUserSettings.Size = New System.Drawing.Size(833, 516)
        Me.TabPageUserSettings.TabIndex = 1
        Me.TabPageUserSettings.Text = "User settings"
        Me.TabPageUserSettings.UseVisualStyleBackColor = True
        '
        'ButtonSaveAndExitUserSettings
        '
        Me.ButtonSaveAndExitUserSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSaveAndExitUserSettings.Location = New System.Drawing.Point(733, 212)
        Me.ButtonSaveAndExitUserSettings.Name = "ButtonSaveAndExitUserSettings"
        Me.ButtonSaveAndExitUserSettings.Size = New System.Drawing.Size(92, 23)
        Me.ButtonSaveAndExitUserSettings.TabIndex = 10
        Me.ButtonSaveAndExitUserSettings.Text = "Save and Exit"
        Me.ButtonSaveAndExitUserSettings.UseVisualStyleBackColor = True
        '
        'GroupBoxClassicRFC
        '
        Me.GroupBoxClassicRFC.Controls.Add(Me.RadioButtonNETCon)
        Me.GroupBoxClassicRFC.Controls.Add(Me.RadioButtonNWRFC)
        Me.GroupBoxClassicRFC.Controls.Add(Me.RadioButtonClassicRFC)
        Me.GroupBoxClassicRFC.Location = New System.Drawing.Point(141, 7)
        Me.GroupBoxClassicRFC.Name = "GroupBoxClassicRFC"
        Me.GroupBoxClassicRFC.Size = New System.Drawing.Size(274, 104)
        Me.GroupBoxClassicRFC.TabIndex = 8
        Me.GroupBoxClassicRFC.TabStop = False
        Me.GroupBoxClassicRFC.Text = "RFC library"
        '
        'RadioButtonNETCon
        '
        Me.RadioButtonNETCon.AutoSize = True
        Me.RadioButtonNETCon.Location = New System.Drawing.Point(6, 66)
        Me.RadioButtonNETCon.Name = "RadioButtonNETCon"
        Me.RadioButtonNETCon.Size = New System.Drawing.Size(249, 17)
        Me.RadioButtonNETCon.TabIndex = 2
        Me.RadioButtonNETCon.TabStop = True
        Me.RadioButtonNETCon.Text = "Use .NET RFC Connector (only for 64 bit Excel)"
        Me.RadioButtonNETCon.UseVisualStyleBackColor = True
        '
        'RadioButtonNWRFC
        '
        Me.RadioButtonNWRFC.AutoSize = True
        Me.RadioButtonNWRFC.Checked = True
        Me.RadioButtonNWRFC.Location = New System.Drawing.Point(6, 43)
        Me.RadioButtonNWRFC.Name = "RadioButtonNWRFC"
        Me.RadioButtonNWRFC.Size = New System.Drawing.Size(153, 17)
        Me.RadioButtonNWRFC.TabIndex = 1
        Me.RadioButtonNWRFC.TabStop = True
        Me.RadioButtonNWRFC.Text = "Use Netweaver RFC library"
        Me.RadioButtonNWRFC.UseVisualStyleBackColor = True
        '
        'RadioButtonClassicRFC
        '
        Me.RadioButtonClassicRFC.AutoSize = True
        Me.RadioButtonClassicRFC.Location = New System.Drawing.Point(7, 20)
        Me.RadioButtonClassicRFC.Name = "RadioButtonClassicRFC"
        Me.RadioButtonClassicRFC.Size = New System.Drawing.Size(261, 17)
        Me.RadioButtonClassicRFC.TabIndex = 0
        Me.RadioButtonClassicRFC.Text = "Use classic RFC library (SAP support ended 2016)"
        Me.RadioButtonClassicRFC.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ButtonBrowse)
        Me.GroupBox2.Controls.Add(Me.TextBoxLogDir)
        Me.GroupBox2.Controls.Add(Me.CheckBoxTrace)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 184)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 105)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Logging"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Log destination:"
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.Location = New System.Drawing.Point(287, 62)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBrowse.TabIndex = 2
        Me.ButtonBrowse.Text = "Browse"
        Me.ButtonBrowse.UseVisualStyleBackColor = True
        '
        'TextBoxLogDir
        '
        Me.TextBoxLogDir.Location = New System.Drawing.Point(19, 64)
        Me.TextBoxLogDir.Name = "TextBoxLogDir"
        Me.TextBoxLogDir.Size = New System.Drawing.Size(259, 20)
        Me.TextBoxLogDir.TabIndex = 1
        '
        'CheckBoxTrace
        '
        Me.CheckBoxTrace.AutoSize = True
        Me.CheckBoxTrace.Location = New System.Drawing.Point(19, 19)
        Me.CheckBoxTrace.Name = "CheckBoxTrace"
        Me.CheckBoxTrace.Size = New System.Drawing.Size(169, 17)
        Me.CheckBoxTrace.TabIndex = 0
        Me.CheckBoxTrace.Text = "Enable advanced RFC tracing"
        Me.CheckBoxTrace.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.ExcelAddIn1.My.Resources.Resources.BelsaLinLogo100
        Me.PictureBox2.Location = New System.Drawing.Point(1045, 650)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(102, 61)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'TabLicenese
        '
        Me.TabLicenese.Controls.Add(Me.LicenseStatus)
        Me.TabLicenese.Controls.Add(Me.LicenseHeading)
        Me.TabLicenese.Controls.Add(Me.LicenseDetails)
        Me.TabLicenese.Controls.Add(Me.Label1)
        Me.TabLicenese.Controls.Add(Me.LicenseText)
        Me.TabLicenese.Controls.Add(Me.DeActivateLicense)
        Me.TabLicenese.Controls.Add(Me.Apply)
        Me.TabLicenese.Location = New System.Drawing.Point(4, 22)
        Me.TabLicenese.Name = "TabLicenese"
        Me.TabLicenese.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLicenese.Size = New System.Drawing.Size(833, 696)
        Me.TabLicenese.TabIndex = 3
        Me.TabLicenese.Text = "License"
        Me.TabLicenese.UseVisualStyleBackColor = True
        '
        'LicenseStatus
        '
        Me.LicenseStatus.AutoSize = True
        Me.LicenseStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseStatus.ForeColor = System.Drawing.Color.Red
        Me.LicenseStatus.Location = New System.Drawing.Point(519, 75)
        Me.LicenseStatus.Name = "LicenseStatus"
        Me.LicenseStatus.Size = New System.Drawing.Size(169, 21)
        Me.LicenseStatus.TabIndex = 8
        Me.LicenseStatus.Text = "No license file found"
        '
        'LicenseHeading
        '
        Me.LicenseHeading.AutoSize = True
        Me.LicenseHeading.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseHeading.Location = New System.Drawing.Point(536, 26)
        Me.LicenseHeading.Name = "LicenseHeading"
        Me.LicenseHeading.Size = New System.Drawing.Size(123, 21)
        Me.LicenseHeading.TabIndex = 3
        Me.LicenseHeading.Text = "License Details"
        '
        'LicenseDetails
        '
        Me.LicenseDetails.AllowUserToAddRows = False
        Me.LicenseDetails.AllowUserToDeleteRows = False
        Me.LicenseDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LicenseDetails.Location = New System.Drawing.Point(430, 50)
        Me.LicenseDetails.Name = "LicenseDetails"
        Me.LicenseDetails.ReadOnly = True
        Me.LicenseDetails.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.LicenseDetails.ShowCellErrors = False
        Me.LicenseDetails.ShowCellToolTips = False
        Me.LicenseDetails.ShowEditingIcon = False
        Me.LicenseDetails.ShowRowErrors = False
        Me.LicenseDetails.Size = New System.Drawing.Size(373, 339)
        Me.LicenseDetails.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(367, 21)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Enter the license key supplied by BelsaLin"
        '
        'LicenseText
        '
        Me.LicenseText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LicenseText.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseText.Location = New System.Drawing.Point(60, 71)
        Me.LicenseText.Mask = "AAAA-AAAA-AAAA-AAAA"
        Me.LicenseText.Name = "LicenseText"
        Me.LicenseText.Size = New System.Drawing.Size(287, 25)
        Me.LicenseText.TabIndex = 2
        Me.LicenseText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DeActivateLicense
        '
        Me.DeActivateLicense.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeActivateLicense.Image = CType(resources.GetObject("DeActivateLicense.Image"), System.Drawing.Image)
        Me.DeActivateLicense.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DeActivateLicense.Location = New System.Drawing.Point(212, 121)
        Me.DeActivateLicense.Name = "DeActivateLicense"
        Me.DeActivateLicense.Size = New System.Drawing.Size(115, 30)
        Me.DeActivateLicense.TabIndex = 7
        Me.DeActivateLicense.Text = "De-Activate"
        Me.DeActivateLicense.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DeActivateLicense.UseVisualStyleBackColor = True
        '
        'Apply
        '
        Me.Apply.Enabled = False
        Me.Apply.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Apply.Image = CType(resources.GetObject("Apply.Image"), System.Drawing.Image)
        Me.Apply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Apply.Location = New System.Drawing.Point(84, 121)
        Me.Apply.Name = "Apply"
        Me.Apply.Size = New System.Drawing.Size(90, 30)
        Me.Apply.TabIndex = 3
        Me.Apply.Text = "Activate"
        Me.Apply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Apply.UseVisualStyleBackColor = True
        '
        'TabAbout
        '
        Me.TabAbout.Controls.Add(Me.PictureBox3)
        Me.TabAbout.Controls.Add(Me.RichTextBox1)
        Me.TabAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabAbout.Name = "TabAbout"
        Me.TabAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAbout.Size = New System.Drawing.Size(833, 696)
        Me.TabAbout.TabIndex = 2
        Me.TabAbout.Text = "About"
        Me.TabAbout.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.ExcelAddIn1.My.Resources.Resources.BelsaLinLogo100
        Me.PictureBox3.Location = New System.Drawing.Point(1028, 638)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(100, 64)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(8, 17)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(742, 150)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = "BelsaLin is an Excel Add In used for creating upload templates for SAP data a" &
    "nd" & Global.Microsoft.VisualBasic.ChrW(10) & "running these uploads." &
    Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Publisher: Jon Sample" &
    Global.Microsoft.VisualBasic.ChrW(10)
        '
        'FormSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(841, 714)
        Me.Controls.Add(Me.TabControlSetup)
        Me.Name = "FormSetup"
        Me.Text = "Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControlSetup.ResumeLayout(False)
        Me.TabPageConnection.ResumeLayout(False)
        Me.TabPageConnection.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageUserSettings.ResumeLayout(False)
        Me.GroupBoxClassicRFC.ResumeLayout(False)
        Me.GroupBoxClassicRFC.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabLicenese.ResumeLayout(False)
        Me.TabLicenese.PerformLayout()
        CType(Me.LicenseDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAbout.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ButtonCancelUserSettings As Button
    Friend WithEvents TabControlSetup As TabControl
    Friend WithEvents TabPageConnection As TabPage
    Friend WithEvents TabPageUserSettings As TabPage
    Friend WithEvents LabelLoadbal As Label
    Friend WithEvents TextBoxLogonGroup As TextBox
    Friend WithEvents TextBoxSID As TextBox
    Friend WithEvents TextBoxMessageServer As TextBox
    Friend WithEvents TextBoxSystemNumber As TextBox
    Friend WithEvents TextBoxHost As TextBox
    Friend WithEvents TextBoxUserName As TextBox
    Friend WithEvents LabelHost As Label
    Friend WithEvents RadioButtonUseLoadBalancingNo As RadioButton
    Friend WithEvents RadioButtonLoadBalancingYes As RadioButton
    Friend WithEvents TextBoxName As TextBox
    Friend WithEvents LabelName As Label
    Friend WithEvents TextBoxLanguage As TextBox
    Friend WithEvents LabelLanguage As Label
    Friend WithEvents LabelClient As Label
    Friend WithEvents TextBoxClient As TextBox
    Friend WithEvents LabelUserName As Label
    Friend WithEvents LabelLogonGroup As Label
    Friend WithEvents LabelSID As Label
    Friend WithEvents LabelMessageServer As Label
    Friend WithEvents LabelSystemNumber As Label
    Friend WithEvents CheckBoxDefault As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ButtonSaveAndExitUserSettings As Button
    Friend WithEvents ButtonDeleteConnection As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CheckBoxTrace As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonBrowse As Button
    Friend WithEvents TextBoxLogDir As TextBox
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents GroupBoxClassicRFC As GroupBox
    Friend WithEvents RadioButtonNWRFC As RadioButton
    Friend WithEvents RadioButtonClassicRFC As RadioButton
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents TabAbout As TabPage
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents RadioButtonNETCon As RadioButton
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ListBoxConnections As ListBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ButtonNew As Button
    Friend WithEvents ButtonCopy As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents ButtonCancelCon As Button
    Friend WithEvents ButtonSaveAndExitCon As Button
    Friend WithEvents LabelValidationMessage As Label
    Friend WithEvents TabLicenese As TabPage
    Friend WithEvents LicenseText As MaskedTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LicenseDetails As DataGridView
    Friend WithEvents LicenseHeading As Label
    Protected WithEvents Apply As Button
    Protected WithEvents DeActivateLicense As Button
    Friend WithEvents LicenseStatus As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Blank As Button
End Class
