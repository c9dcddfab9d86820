<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SapServicesPicker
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
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.OK = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.Cancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.BreezeTheme1 = New Telerik.WinControls.Themes.BreezeTheme()
        Me.ConfigFileStatus = New Telerik.WinControls.UI.RadLabel()
        Me.Connections = New Telerik.WinControls.UI.RadDropDownList()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.ConfigFileStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Connections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.AutoSize = False
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.OK, Me.CommandBarSeparator3, Me.Cancel, Me.CommandBarSeparator2})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 244)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(292, 26)
        Me.RadStatusStrip1.TabIndex = 1
        Me.RadStatusStrip1.ThemeName = "Breeze"
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator1, False)
        Me.CommandBarSeparator1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'OK
        '
        Me.OK.AutoSize = False
        Me.OK.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.OK.DisplayStyle = Telerik.WinControls.DisplayStyle.Text
        Me.OK.Name = "OK"
        Me.RadStatusStrip1.SetSpring(Me.OK, False)
        Me.OK.Text = "OK"
        Me.OK.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CommandBarSeparator3
        '
        Me.CommandBarSeparator3.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator3, False)
        Me.CommandBarSeparator3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        '
        'Cancel
        '
        Me.Cancel.AutoSize = False
        Me.Cancel.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.Cancel.Name = "Cancel"
        Me.RadStatusStrip1.SetSpring(Me.Cancel, False)
        Me.Cancel.Text = "Cancel"
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator2, False)
        Me.CommandBarSeparator2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.Connections)
        Me.RadGroupBox2.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office
        Me.RadGroupBox2.HeaderText = "SAP Services Available"
        Me.RadGroupBox2.Location = New System.Drawing.Point(9, 12)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(280, 83)
        Me.RadGroupBox2.TabIndex = 174
        Me.RadGroupBox2.Text = "SAP Services Available"
        Me.RadGroupBox2.ThemeName = "Breeze"
        '
        'ConfigFileStatus
        '
        Me.ConfigFileStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfigFileStatus.AutoSize = False
        Me.ConfigFileStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfigFileStatus.ForeColor = System.Drawing.Color.Red
        Me.ConfigFileStatus.Location = New System.Drawing.Point(32, 101)
        Me.ConfigFileStatus.Name = "ConfigFileStatus"
        Me.ConfigFileStatus.Size = New System.Drawing.Size(215, 78)
        Me.ConfigFileStatus.TabIndex = 175
        Me.ConfigFileStatus.Text = "Sap Landscape Configuration file not found!"
        Me.ConfigFileStatus.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ConfigFileStatus.ThemeName = "Office2013Light"
        Me.ConfigFileStatus.Visible = False
        '
        'Connections
        '
        Me.Connections.DropDownAnimationEnabled = True
        Me.Connections.Location = New System.Drawing.Point(17, 52)
        Me.Connections.Name = "Connections"
        Me.Connections.Size = New System.Drawing.Size(246, 20)
        Me.Connections.TabIndex = 4
        Me.Connections.Text = "RadDropDownList1"
        '
        'SapServicesPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 270)
        Me.Controls.Add(Me.ConfigFileStatus)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "SapServicesPicker"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.ShowItemToolTips = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select SAP Service"
        Me.ThemeName = "Breeze"
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.ConfigFileStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Connections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents OK As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator3 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents Cancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents BreezeTheme1 As Telerik.WinControls.Themes.BreezeTheme
    Friend WithEvents ConfigFileStatus As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Connections As Telerik.WinControls.UI.RadDropDownList
End Class
