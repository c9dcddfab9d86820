<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginFormNETCon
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

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.BreezeTheme1 = New Telerik.WinControls.Themes.BreezeTheme()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.ConnectionList = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.UseAsDefault = New Telerik.WinControls.UI.RadToggleSwitch()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.Description = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxUserName = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LabelHost = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxPassword = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadGroupBox3 = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabel12 = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxClient = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.TextBoxLanguage = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.OK = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.Cancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.clientErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.languageErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.userErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.passwordErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SuspendLayout()
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.Controls.Add(Me.ConnectionList)
        Me.RadGroupBox2.Controls.Add(Me.RadLabel3)
        Me.RadGroupBox2.Controls.Add(Me.UseAsDefault)
        Me.RadGroupBox2.HeaderText = "SAP system"
        Me.RadGroupBox2.Location = New System.Drawing.Point(9, 8)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(282, 80)
        Me.RadGroupBox2.TabIndex = 0
        Me.RadGroupBox2.Text = "SAP system"
        '
        'ConnectionList
        '
        Me.ConnectionList.Location = New System.Drawing.Point(10, 24)
        Me.ConnectionList.Name = "ConnectionList"
        Me.ConnectionList.Size = New System.Drawing.Size(262, 20)
        Me.ConnectionList.TabIndex = 0
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(10, 54)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(90, 18)
        Me.RadLabel3.TabIndex = 1
        Me.RadLabel3.Text = "Use as default"
        '
        'UseAsDefault
        '
        Me.UseAsDefault.Location = New System.Drawing.Point(100, 52)
        Me.UseAsDefault.Name = "UseAsDefault"
        Me.UseAsDefault.Size = New System.Drawing.Size(50, 20)
        Me.UseAsDefault.TabIndex = 2
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.Controls.Add(Me.Description)
        Me.RadGroupBox1.Controls.Add(Me.TextBoxUserName)
        Me.RadGroupBox1.Controls.Add(Me.LabelHost)
        Me.RadGroupBox1.Controls.Add(Me.TextBoxPassword)
        Me.RadGroupBox1.HeaderText = "Logon"
        Me.RadGroupBox1.Location = New System.Drawing.Point(9, 94)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(282, 80)
        Me.RadGroupBox1.TabIndex = 1
        Me.RadGroupBox1.Text = "Logon"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(10, 26)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(85, 18)
        Me.Description.TabIndex = 0
        Me.Description.Text = "User name"
        '
        'TextBoxUserName
        '
        Me.TextBoxUserName.Location = New System.Drawing.Point(100, 24)
        Me.TextBoxUserName.Name = "TextBoxUserName"
        Me.TextBoxUserName.Size = New System.Drawing.Size(172, 20)
        Me.TextBoxUserName.TabIndex = 1
        '
        'LabelHost
        '
        Me.LabelHost.Location = New System.Drawing.Point(10, 54)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(85, 18)
        Me.LabelHost.TabIndex = 2
        Me.LabelHost.Text = "Password"
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Location = New System.Drawing.Point(100, 52)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(172, 20)
        Me.TextBoxPassword.TabIndex = 3
        '
        'RadGroupBox3
        '
        Me.RadGroupBox3.Controls.Add(Me.RadLabel12)
        Me.RadGroupBox3.Controls.Add(Me.TextBoxClient)
        Me.RadGroupBox3.Controls.Add(Me.RadLabel5)
        Me.RadGroupBox3.Controls.Add(Me.TextBoxLanguage)
        Me.RadGroupBox3.HeaderText = "Client and language"
        Me.RadGroupBox3.Location = New System.Drawing.Point(9, 180)
        Me.RadGroupBox3.Name = "RadGroupBox3"
        Me.RadGroupBox3.Size = New System.Drawing.Size(282, 54)
        Me.RadGroupBox3.TabIndex = 2
        Me.RadGroupBox3.Text = "Client and language"
        '
        'RadLabel12
        '
        Me.RadLabel12.Location = New System.Drawing.Point(10, 26)
        Me.RadLabel12.Name = "RadLabel12"
        Me.RadLabel12.Size = New System.Drawing.Size(45, 18)
        Me.RadLabel12.TabIndex = 0
        Me.RadLabel12.Text = "Client"
        '
        'TextBoxClient
        '
        Me.TextBoxClient.Location = New System.Drawing.Point(60, 24)
        Me.TextBoxClient.Name = "TextBoxClient"
        Me.TextBoxClient.Size = New System.Drawing.Size(50, 20)
        Me.TextBoxClient.TabIndex = 1
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(140, 26)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(65, 18)
        Me.RadLabel5.TabIndex = 2
        Me.RadLabel5.Text = "Language"
        '
        'TextBoxLanguage
        '
        Me.TextBoxLanguage.Location = New System.Drawing.Point(210, 24)
        Me.TextBoxLanguage.Name = "TextBoxLanguage"
        Me.TextBoxLanguage.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxLanguage.TabIndex = 3
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.OK, Me.CommandBarSeparator3, Me.Cancel, Me.CommandBarSeparator2})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 242)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(300, 26)
        Me.RadStatusStrip1.TabIndex = 3
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator1, False)
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'OK
        '
        Me.OK.AutoSize = False
        Me.OK.Bounds = New System.Drawing.Rectangle(0, 0, 120, 18)
        Me.OK.Name = "OK"
        Me.RadStatusStrip1.SetSpring(Me.OK, False)
        Me.OK.Text = "OK"
        '
        'CommandBarSeparator3
        '
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator3, False)
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        '
        'Cancel
        '
        Me.Cancel.AutoSize = False
        Me.Cancel.Bounds = New System.Drawing.Rectangle(0, 0, 120, 18)
        Me.Cancel.Name = "Cancel"
        Me.RadStatusStrip1.SetSpring(Me.Cancel, False)
        Me.Cancel.Text = "Cancel"
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator2, False)
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'clientErrorProvider
        '
        Me.clientErrorProvider.ContainerControl = Me
        '
        'languageErrorProvider
        '
        Me.languageErrorProvider.ContainerControl = Me
        '
        'userErrorProvider
        '
        Me.userErrorProvider.ContainerControl = Me
        '
        'passwordErrorProvider
        '
        Me.passwordErrorProvider.ContainerControl = Me
        '
        'LoginFormNETCon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 268)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Controls.Add(Me.RadGroupBox3)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginFormNETCon"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log on to SAP"
        Me.ThemeName = "Breeze"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents OK As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator3 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents Cancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TextBoxPassword As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelHost As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl3 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents TextBoxUserName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBox3 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TextBoxLanguage As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl14 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents TextBoxClient As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents RadLabel12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl12 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UseAsDefault As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents ConnectionList As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents languageErrorProvider As ErrorProvider
    Friend WithEvents clientErrorProvider As ErrorProvider
    Friend WithEvents userErrorProvider As ErrorProvider
    Friend WithEvents passwordErrorProvider As ErrorProvider
    Friend WithEvents BreezeTheme1 As Telerik.WinControls.Themes.BreezeTheme
End Class
