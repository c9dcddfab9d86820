<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAddAction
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
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.Description = New Telerik.WinControls.UI.RadLabel()
        Me.ActionName = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.LabelHost = New Telerik.WinControls.UI.RadLabel()
        Me.Desc = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.MenuText = New Telerik.WinControls.UI.RadTextBoxControl()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.Active = New Telerik.WinControls.UI.RadToggleSwitch()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonClose = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonCancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.SuspendLayout()
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.Controls.Add(Me.Description)
        Me.RadGroupBox2.Controls.Add(Me.ActionName)
        Me.RadGroupBox2.Controls.Add(Me.LabelHost)
        Me.RadGroupBox2.Controls.Add(Me.Desc)
        Me.RadGroupBox2.Controls.Add(Me.RadLabel1)
        Me.RadGroupBox2.Controls.Add(Me.MenuText)
        Me.RadGroupBox2.Controls.Add(Me.RadLabel3)
        Me.RadGroupBox2.Controls.Add(Me.Active)
        Me.RadGroupBox2.HeaderText = "Action"
        Me.RadGroupBox2.Location = New System.Drawing.Point(9, 8)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(342, 140)
        Me.RadGroupBox2.TabIndex = 0
        Me.RadGroupBox2.Text = "Action"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(10, 26)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(85, 18)
        Me.Description.TabIndex = 0
        Me.Description.Text = "Name"
        '
        'ActionName
        '
        Me.ActionName.Location = New System.Drawing.Point(100, 24)
        Me.ActionName.Name = "ActionName"
        Me.ActionName.Size = New System.Drawing.Size(230, 20)
        Me.ActionName.TabIndex = 1
        '
        'LabelHost
        '
        Me.LabelHost.Location = New System.Drawing.Point(10, 54)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(85, 18)
        Me.LabelHost.TabIndex = 2
        Me.LabelHost.Text = "Description"
        '
        'Desc
        '
        Me.Desc.Location = New System.Drawing.Point(100, 52)
        Me.Desc.Name = "Desc"
        Me.Desc.Size = New System.Drawing.Size(230, 20)
        Me.Desc.TabIndex = 3
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(10, 82)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(85, 18)
        Me.RadLabel1.TabIndex = 4
        Me.RadLabel1.Text = "Menu text"
        '
        'MenuText
        '
        Me.MenuText.Location = New System.Drawing.Point(100, 80)
        Me.MenuText.Name = "MenuText"
        Me.MenuText.Size = New System.Drawing.Size(230, 20)
        Me.MenuText.TabIndex = 5
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(10, 110)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(85, 18)
        Me.RadLabel3.TabIndex = 6
        Me.RadLabel3.Text = "Active"
        '
        'Active
        '
        Me.Active.Location = New System.Drawing.Point(100, 108)
        Me.Active.Name = "Active"
        Me.Active.Size = New System.Drawing.Size(50, 20)
        Me.Active.TabIndex = 7
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.ButtonClose, Me.CommandBarSeparator3, Me.ButtonCancel})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 156)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(360, 26)
        Me.RadStatusStrip1.TabIndex = 1
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator1, False)
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'ButtonClose
        '
        Me.ButtonClose.AutoSize = False
        Me.ButtonClose.Bounds = New System.Drawing.Rectangle(0, 0, 120, 18)
        Me.ButtonClose.Name = "ButtonClose"
        Me.RadStatusStrip1.SetSpring(Me.ButtonClose, False)
        Me.ButtonClose.Text = "Close"
        '
        'CommandBarSeparator3
        '
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator3, False)
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.AutoSize = False
        Me.ButtonCancel.Bounds = New System.Drawing.Rectangle(0, 0, 120, 18)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.RadStatusStrip1.SetSpring(Me.ButtonCancel, False)
        Me.ButtonCancel.Text = "Cancel"
        '
        'FormAddAction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 182)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormAddAction"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Action"
        Me.ThemeName = "Office2013Light"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonClose As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator3 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonCancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Active As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl2 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents MenuText As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents Desc As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelHost As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl3 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents ActionName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BindingSource1 As BindingSource
End Class
