<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInputTypes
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
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.TextBoxTransactionCode = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.Description = New Telerik.WinControls.UI.RadLabel()
        Me.RadioButtonCallTransaction = New Telerik.WinControls.UI.RadRadioButton()
        Me.transactionCodeErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.functionNameServerErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.OK = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.Cancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.BreezeTheme1 = New Telerik.WinControls.Themes.BreezeTheme()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.TextBoxTransactionCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Description, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioButtonCallTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.transactionCodeErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.functionNameServerErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.TextBoxTransactionCode)
        Me.RadGroupBox2.Controls.Add(Me.Description)
        Me.RadGroupBox2.Controls.Add(Me.RadioButtonCallTransaction)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "Select method for data input to SAP"
        Me.RadGroupBox2.Location = New System.Drawing.Point(18, 27)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(257, 111)
        Me.RadGroupBox2.TabIndex = 174
        Me.RadGroupBox2.Text = "Select method for data input to SAP"
        Me.RadGroupBox2.ThemeName = "Breeze"
        '
        'TextBoxTransactionCode
        '
        Me.TextBoxTransactionCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTransactionCode.Location = New System.Drawing.Point(123, 58)
        Me.TextBoxTransactionCode.Name = "TextBoxTransactionCode"
        Me.TextBoxTransactionCode.Size = New System.Drawing.Size(129, 20)
        Me.TextBoxTransactionCode.TabIndex = 20
        Me.TextBoxTransactionCode.ThemeName = "Breeze"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(4, 58)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(104, 19)
        Me.Description.TabIndex = 105
        Me.Description.Text = "Transaction Code:"
        Me.Description.ThemeName = "Office2013Light"
        '
        'RadioButtonCallTransaction
        '
        Me.RadioButtonCallTransaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RadioButtonCallTransaction.Location = New System.Drawing.Point(4, 34)
        Me.RadioButtonCallTransaction.Name = "RadioButtonCallTransaction"
        Me.RadioButtonCallTransaction.Size = New System.Drawing.Size(102, 16)
        Me.RadioButtonCallTransaction.TabIndex = 10
        Me.RadioButtonCallTransaction.Text = "Call Transaction"
        Me.RadioButtonCallTransaction.ThemeName = "Breeze"
        Me.RadioButtonCallTransaction.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'transactionCodeErrorProvider
        '
        Me.transactionCodeErrorProvider.ContainerControl = Me
        '
        'functionNameServerErrorProvider
        '
        Me.functionNameServerErrorProvider.ContainerControl = Me
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.OK, Me.CommandBarSeparator2, Me.Cancel})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 143)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(292, 24)
        Me.RadStatusStrip1.TabIndex = 175
        Me.RadStatusStrip1.ThemeName = "Breeze"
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
        Me.OK.Bounds = New System.Drawing.Rectangle(0, 0, 105, 18)
        Me.OK.Name = "OK"
        Me.RadStatusStrip1.SetSpring(Me.OK, False)
        Me.OK.Text = "OK"
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator2, False)
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'Cancel
        '
        Me.Cancel.AutoSize = False
        Me.Cancel.Bounds = New System.Drawing.Rectangle(0, 0, 105, 18)
        Me.Cancel.Name = "Cancel"
        Me.RadStatusStrip1.SetSpring(Me.Cancel, False)
        Me.Cancel.Text = "Cancel"
        '
        'FormInputTypes1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 167)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(300, 200)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "FormInputTypes1"
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.MaxSize = New System.Drawing.Size(400, 273)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Input Types"
        Me.ThemeName = "Breeze"
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.TextBoxTransactionCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Description, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioButtonCallTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.transactionCodeErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.functionNameServerErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadioButtonCallTransaction As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents TextBoxTransactionCode As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents transactionCodeErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents functionNameServerErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents OK As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents Cancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents BreezeTheme1 As Telerik.WinControls.Themes.BreezeTheme
End Class
