<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActionStepWizard
    Inherits Telerik.WinControls.UI.ShapedForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActionStepWizard))
        Me.RoundRectShapeForm = New Telerik.WinControls.RoundRectShape(Me.components)
        Me.RoundRectShapeTitle = New Telerik.WinControls.RoundRectShape(Me.components)
        Me.RadTitleBar1 = New Telerik.WinControls.UI.RadTitleBar()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.RadWizard1 = New Telerik.WinControls.UI.RadWizard()
        Me.WizardCompletionPage1 = New Telerik.WinControls.UI.WizardCompletionPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.WizardWelcomePage1 = New Telerik.WinControls.UI.WizardWelcomePage()
        Me.WizardPage1 = New Telerik.WinControls.UI.WizardPage()
        Me.WizardPage2 = New Telerik.WinControls.UI.WizardPage()
        Me.WizardPage3 = New Telerik.WinControls.UI.WizardPage()
        Me.WizardPage4 = New Telerik.WinControls.UI.WizardPage()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.TransactionExecutionStep = New Telerik.WinControls.UI.RadRadioButton()
        Me.BAPIExectutionStep = New Telerik.WinControls.UI.RadRadioButton()
        Me.Description = New Telerik.WinControls.UI.RadLabel()
        Me.IdocTransactionStep = New Telerik.WinControls.UI.RadRadioButton()
        Me.TableReadExecutionStep = New Telerik.WinControls.UI.RadRadioButton()
        Me.QueryReadExecutionStep = New Telerik.WinControls.UI.RadRadioButton()
        Me.TextBoxFunctionName = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LabelHost = New Telerik.WinControls.UI.RadLabel()
        Me.RadTextBoxControl3 = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.TextBoxTransactionCode = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        CType(Me.RadTitleBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWizard1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadWizard1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.TransactionExecutionStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAPIExectutionStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Description, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdocTransactionStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TableReadExecutionStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QueryReadExecutionStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBoxFunctionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelHost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LabelHost.SuspendLayout()
        CType(Me.RadTextBoxControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBoxTransactionCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RoundRectShapeTitle
        '
        Me.RoundRectShapeTitle.BottomLeftRounded = False
        Me.RoundRectShapeTitle.BottomRightRounded = False
        '
        'RadTitleBar1
        '
        Me.RadTitleBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadTitleBar1.Location = New System.Drawing.Point(1, 1)
        Me.RadTitleBar1.Name = "RadTitleBar1"
        Me.RadTitleBar1.RootElement.ApplyShapeToControl = True
        Me.RadTitleBar1.RootElement.Shape = Me.RoundRectShapeTitle
        Me.RadTitleBar1.Size = New System.Drawing.Size(874, 23)
        Me.RadTitleBar1.TabIndex = 0
        Me.RadTitleBar1.TabStop = False
        Me.RadTitleBar1.Text = "Action Step Wizard"
        '
        'RadWizard1
        '
        Me.RadWizard1.CompletionPage = Me.WizardCompletionPage1
        Me.RadWizard1.Controls.Add(Me.Panel1)
        Me.RadWizard1.Controls.Add(Me.Panel2)
        Me.RadWizard1.Controls.Add(Me.Panel3)
        Me.RadWizard1.Controls.Add(Me.Panel4)
        Me.RadWizard1.Controls.Add(Me.Panel5)
        Me.RadWizard1.Controls.Add(Me.Panel6)
        Me.RadWizard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadWizard1.Location = New System.Drawing.Point(0, 0)
        Me.RadWizard1.Name = "RadWizard1"
        Me.RadWizard1.PageHeaderIcon = CType(resources.GetObject("RadWizard1.PageHeaderIcon"), System.Drawing.Image)
        Me.RadWizard1.Pages.Add(Me.WizardWelcomePage1)
        Me.RadWizard1.Pages.Add(Me.WizardPage1)
        Me.RadWizard1.Pages.Add(Me.WizardPage2)
        Me.RadWizard1.Pages.Add(Me.WizardPage3)
        Me.RadWizard1.Pages.Add(Me.WizardPage4)
        Me.RadWizard1.Pages.Add(Me.WizardCompletionPage1)
        Me.RadWizard1.Size = New System.Drawing.Size(876, 507)
        Me.RadWizard1.TabIndex = 1
        Me.RadWizard1.Text = "RadWizard1"
        Me.RadWizard1.ThemeName = "Office2013Light"
        Me.RadWizard1.WelcomeImage = My.Resources.Resources.Logo
        Me.RadWizard1.WelcomePage = Me.WizardWelcomePage1
        '
        'WizardCompletionPage1
        '
        Me.WizardCompletionPage1.ContentArea = Me.Panel3
        Me.WizardCompletionPage1.Name = "WizardCompletionPage1"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 100)
        Me.Panel3.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.RadLabel1)
        Me.Panel1.Location = New System.Drawing.Point(202, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(674, 428)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Description)
        Me.Panel2.Controls.Add(Me.RadGroupBox2)
        Me.Panel2.Location = New System.Drawing.Point(0, 43)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(876, 428)
        Me.Panel2.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.TextBoxFunctionName)
        Me.Panel4.Controls.Add(Me.LabelHost)
        Me.Panel4.Controls.Add(Me.TextBoxTransactionCode)
        Me.Panel4.Location = New System.Drawing.Point(0, 60)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(876, 411)
        Me.Panel4.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Location = New System.Drawing.Point(0, 60)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(876, 411)
        Me.Panel5.TabIndex = 4
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Location = New System.Drawing.Point(0, 60)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(876, 411)
        Me.Panel6.TabIndex = 5
        '
        'WizardWelcomePage1
        '
        Me.WizardWelcomePage1.ContentArea = Me.Panel1
        Me.WizardWelcomePage1.Header = ""
        Me.WizardWelcomePage1.Icon = CType(resources.GetObject("WizardWelcomePage1.Icon"), System.Drawing.Image)
        Me.WizardWelcomePage1.Name = "WizardWelcomePage1"
        Me.WizardWelcomePage1.Title = "Action Step Wizard"
        '
        'WizardPage1
        '
        Me.WizardPage1.ContentArea = Me.Panel2
        Me.WizardPage1.CustomizePageHeader = True
        Me.WizardPage1.Header = ""
        Me.WizardPage1.Icon = CType(resources.GetObject("WizardPage1.Icon"), System.Drawing.Image)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.Title = "Action Step Type"
        '
        'WizardPage2
        '
        Me.WizardPage2.ContentArea = Me.Panel4
        Me.WizardPage2.Name = "WizardPage2"
        '
        'WizardPage3
        '
        Me.WizardPage3.ContentArea = Me.Panel5
        Me.WizardPage3.Name = "WizardPage3"
        '
        'WizardPage4
        '
        Me.WizardPage4.ContentArea = Me.Panel6
        Me.WizardPage4.Name = "WizardPage4"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.TableReadExecutionStep)
        Me.RadGroupBox2.Controls.Add(Me.QueryReadExecutionStep)
        Me.RadGroupBox2.Controls.Add(Me.IdocTransactionStep)
        Me.RadGroupBox2.Controls.Add(Me.TransactionExecutionStep)
        Me.RadGroupBox2.Controls.Add(Me.BAPIExectutionStep)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Execution Steps"
        Me.RadGroupBox2.Location = New System.Drawing.Point(225, 100)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(163, 238)
        Me.RadGroupBox2.TabIndex = 175
        Me.RadGroupBox2.Text = "Execution Steps"
        Me.RadGroupBox2.ThemeName = "Office2013Light"
        '
        'TransactionExecutionStep
        '
        Me.TransactionExecutionStep.Location = New System.Drawing.Point(4, 61)
        Me.TransactionExecutionStep.Name = "TransactionExecutionStep"
        Me.TransactionExecutionStep.Size = New System.Drawing.Size(86, 19)
        Me.TransactionExecutionStep.TabIndex = 30
        Me.TransactionExecutionStep.TabStop = False
        Me.TransactionExecutionStep.Text = "Transaction"
        Me.TransactionExecutionStep.ThemeName = "Office2013Light"
        '
        'BAPIExectutionStep
        '
        Me.BAPIExectutionStep.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BAPIExectutionStep.Location = New System.Drawing.Point(4, 34)
        Me.BAPIExectutionStep.Name = "BAPIExectutionStep"
        Me.BAPIExectutionStep.Size = New System.Drawing.Size(49, 19)
        Me.BAPIExectutionStep.TabIndex = 10
        Me.BAPIExectutionStep.Text = "BAPI"
        Me.BAPIExectutionStep.ThemeName = "Office2013Light"
        Me.BAPIExectutionStep.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'Description
        '
        Me.Description.Font = New System.Drawing.Font("Segoe UI", 15.0!)
        Me.Description.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Description.Location = New System.Drawing.Point(225, 45)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(254, 31)
        Me.Description.TabIndex = 178
        Me.Description.Text = "Select New Execution Step:"
        Me.Description.ThemeName = "Office2013Light"
        '
        'IdocTransactionStep
        '
        Me.IdocTransactionStep.Location = New System.Drawing.Point(4, 88)
        Me.IdocTransactionStep.Name = "IdocTransactionStep"
        Me.IdocTransactionStep.Size = New System.Drawing.Size(47, 19)
        Me.IdocTransactionStep.TabIndex = 31
        Me.IdocTransactionStep.TabStop = False
        Me.IdocTransactionStep.Text = "Idoc"
        Me.IdocTransactionStep.ThemeName = "Office2013Light"
        '
        'TableReadExecutionStep
        '
        Me.TableReadExecutionStep.Location = New System.Drawing.Point(4, 115)
        Me.TableReadExecutionStep.Name = "TableReadExecutionStep"
        Me.TableReadExecutionStep.Size = New System.Drawing.Size(84, 19)
        Me.TableReadExecutionStep.TabIndex = 32
        Me.TableReadExecutionStep.TabStop = False
        Me.TableReadExecutionStep.Text = "Table Read"
        Me.TableReadExecutionStep.ThemeName = "Office2013Light"
        '
        'QueryReadExecutionStep
        '
        Me.QueryReadExecutionStep.Location = New System.Drawing.Point(4, 142)
        Me.QueryReadExecutionStep.Name = "QueryReadExecutionStep"
        Me.QueryReadExecutionStep.Size = New System.Drawing.Size(87, 19)
        Me.QueryReadExecutionStep.TabIndex = 32
        Me.QueryReadExecutionStep.TabStop = False
        Me.QueryReadExecutionStep.Text = "Query Read"
        Me.QueryReadExecutionStep.ThemeName = "Office2013Light"
        '
        'TextBoxFunctionName
        '
        Me.TextBoxFunctionName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFunctionName.Location = New System.Drawing.Point(433, 225)
        Me.TextBoxFunctionName.Name = "TextBoxFunctionName"
        Me.TextBoxFunctionName.Size = New System.Drawing.Size(129, 20)
        Me.TextBoxFunctionName.TabIndex = 181
        Me.TextBoxFunctionName.ThemeName = "Office2013Light"
        '
        'LabelHost
        '
        Me.LabelHost.Controls.Add(Me.RadTextBoxControl3)
        Me.LabelHost.Location = New System.Drawing.Point(314, 225)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(92, 19)
        Me.LabelHost.TabIndex = 182
        Me.LabelHost.Text = "Function Name:"
        Me.LabelHost.ThemeName = "Office2013Light"
        '
        'RadTextBoxControl3
        '
        Me.RadTextBoxControl3.Location = New System.Drawing.Point(118, 20)
        Me.RadTextBoxControl3.Name = "RadTextBoxControl3"
        Me.RadTextBoxControl3.Size = New System.Drawing.Size(556, 20)
        Me.RadTextBoxControl3.TabIndex = 11
        Me.RadTextBoxControl3.ThemeName = "Office2013Light"
        '
        'TextBoxTransactionCode
        '
        Me.TextBoxTransactionCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTransactionCode.Location = New System.Drawing.Point(433, 165)
        Me.TextBoxTransactionCode.Name = "TextBoxTransactionCode"
        Me.TextBoxTransactionCode.Size = New System.Drawing.Size(129, 20)
        Me.TextBoxTransactionCode.TabIndex = 180
        Me.TextBoxTransactionCode.ThemeName = "Office2013Light"
        '
        'RadLabel1
        '
        Me.RadLabel1.AutoSize = False
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.RadLabel1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.RadLabel1.Location = New System.Drawing.Point(76, 40)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(536, 153)
        Me.RadLabel1.TabIndex = 179
        Me.RadLabel1.Text = "Welcome to the  New Execution Step Wizard this screen will enable you to create d" & _
    "ifferent action steps for your selected Action."
        Me.RadLabel1.ThemeName = "Office2013Light"
        '
        'ActionStepWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 507)
        Me.Controls.Add(Me.RadWizard1)
        Me.Controls.Add(Me.RadTitleBar1)
        Me.Name = "ActionStepWizard"
        Me.Shape = Me.RoundRectShapeForm
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Action Step Wizard"
        Me.ThemeName = "Office2013Light"
        CType(Me.RadTitleBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWizard1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadWizard1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.TransactionExecutionStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAPIExectutionStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Description, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdocTransactionStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TableReadExecutionStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QueryReadExecutionStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBoxFunctionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelHost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LabelHost.ResumeLayout(False)
        CType(Me.RadTextBoxControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBoxTransactionCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RoundRectShapeForm As Telerik.WinControls.RoundRectShape
    Friend WithEvents RoundRectShapeTitle As Telerik.WinControls.RoundRectShape
    Friend WithEvents RadTitleBar1 As Telerik.WinControls.UI.RadTitleBar
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents RadWizard1 As Telerik.WinControls.UI.RadWizard
    Friend WithEvents WizardCompletionPage1 As Telerik.WinControls.UI.WizardCompletionPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents WizardWelcomePage1 As Telerik.WinControls.UI.WizardWelcomePage
    Friend WithEvents WizardPage1 As Telerik.WinControls.UI.WizardPage
    Friend WithEvents WizardPage2 As Telerik.WinControls.UI.WizardPage
    Friend WithEvents WizardPage3 As Telerik.WinControls.UI.WizardPage
    Friend WithEvents WizardPage4 As Telerik.WinControls.UI.WizardPage
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TableReadExecutionStep As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents QueryReadExecutionStep As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents IdocTransactionStep As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents TransactionExecutionStep As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents BAPIExectutionStep As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents TextBoxFunctionName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelHost As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl3 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents TextBoxTransactionCode As Telerik.WinControls.UI.RadTextBoxControl
End Class
