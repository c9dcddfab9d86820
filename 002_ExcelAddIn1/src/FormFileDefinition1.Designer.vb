<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFileDefinition1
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
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFileDefinition1))
        Me.Actions = New Telerik.WinControls.UI.RadGridView()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonCancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonClose = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.RadCommandBar1 = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement1 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarStripElement1 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarButton1 = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator4 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.DeleteRow = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator5 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.MoveUp = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator6 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.MoveDown = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator7 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ActionSteps = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator8 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.Authorizations = New Telerik.WinControls.UI.CommandBarButton()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        CType(Me.Actions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Actions.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Actions
        '
        Me.Actions.Location = New System.Drawing.Point(0, 51)
        Me.Actions.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.Actions.Name = "Actions"
        Me.Actions.Size = New System.Drawing.Size(973, 511)
        Me.Actions.TabIndex = 5
        Me.Actions.Text = "RadGridView1"
        Me.Actions.ThemeName = "Office2013Light"
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.ButtonCancel, Me.CommandBarSeparator2, Me.ButtonClose, Me.CommandBarSeparator3})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 562)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(973, 26)
        Me.RadStatusStrip1.TabIndex = 4
        Me.RadStatusStrip1.Text = "RadStatusStrip1"
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator1, False)
        Me.CommandBarSeparator1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.AutoSize = False
        Me.ButtonCancel.Bounds = New System.Drawing.Rectangle(0, 0, 105, 18)
        Me.ButtonCancel.Enabled = False
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.RadStatusStrip1.SetSpring(Me.ButtonCancel, False)
        Me.ButtonCancel.Text = "Cancel"
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator2, False)
        Me.CommandBarSeparator2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'ButtonClose
        '
        Me.ButtonClose.AutoSize = False
        Me.ButtonClose.Bounds = New System.Drawing.Rectangle(0, 0, 105, 18)
        Me.ButtonClose.Name = "ButtonClose"
        Me.RadStatusStrip1.SetSpring(Me.ButtonClose, False)
        Me.ButtonClose.Text = "Close"
        '
        'CommandBarSeparator3
        '
        Me.CommandBarSeparator3.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator3, False)
        Me.CommandBarSeparator3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        '
        'RadCommandBar1
        '
        Me.RadCommandBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.RadCommandBar1.Name = "RadCommandBar1"
        Me.RadCommandBar1.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement1})
        Me.RadCommandBar1.Size = New System.Drawing.Size(973, 45)
        Me.RadCommandBar1.TabIndex = 6
        Me.RadCommandBar1.Text = "RadCommandBar1"
        Me.RadCommandBar1.ThemeName = "Office2013Light"
        '
        'CommandBarRowElement1
        '
        Me.CommandBarRowElement1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement1.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement1.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.CommandBarStripElement1})
        Me.CommandBarRowElement1.Text = ""
        Me.CommandBarRowElement1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarStripElement1
        '
        Me.CommandBarStripElement1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement1.DisplayName = "CommandBarStripElement1"
        Me.CommandBarStripElement1.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarButton1, Me.CommandBarSeparator4, Me.DeleteRow, Me.CommandBarSeparator5, Me.MoveUp, Me.CommandBarSeparator6, Me.MoveDown, Me.CommandBarSeparator7, Me.ActionSteps, Me.CommandBarSeparator8, Me.Authorizations})
        Me.CommandBarStripElement1.Name = "CommandBarStripElement1"
        Me.CommandBarStripElement1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarButton1
        '
        Me.CommandBarButton1.AutoSize = False
        Me.CommandBarButton1.Bounds = New System.Drawing.Rectangle(0, 0, 50, 40)
        Me.CommandBarButton1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarButton1.DisplayName = "New"
        Me.CommandBarButton1.Image = CType(resources.GetObject("CommandBarButton1.Image"), System.Drawing.Image)
        Me.CommandBarButton1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.CommandBarButton1.Name = "CommandBarButton1"
        Me.CommandBarButton1.Text = ""
        Me.CommandBarButton1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarSeparator4
        '
        Me.CommandBarSeparator4.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator4.DisplayName = "CommandBarSeparator4"
        Me.CommandBarSeparator4.Name = "CommandBarSeparator4"
        Me.CommandBarSeparator4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator4.VisibleInOverflowMenu = False
        '
        'DeleteRow
        '
        Me.DeleteRow.Alignment = System.Drawing.ContentAlignment.TopCenter
        Me.DeleteRow.AutoSize = False
        Me.DeleteRow.Bounds = New System.Drawing.Rectangle(0, 0, 50, 40)
        Me.DeleteRow.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.DeleteRow.DisplayName = "CommandBarButton2"
        Me.DeleteRow.DrawText = False
        Me.DeleteRow.Image = My.Resources.Resources.icons8_Delete_32
        Me.DeleteRow.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.DeleteRow.Name = "DeleteRow"
        Me.DeleteRow.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
        Me.DeleteRow.Text = ""
        Me.DeleteRow.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.DeleteRow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.DeleteRow.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarSeparator5
        '
        Me.CommandBarSeparator5.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator5.DisplayName = "CommandBarSeparator5"
        Me.CommandBarSeparator5.Name = "CommandBarSeparator5"
        Me.CommandBarSeparator5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator5.VisibleInOverflowMenu = False
        '
        'MoveUp
        '
        Me.MoveUp.AutoSize = False
        Me.MoveUp.Bounds = New System.Drawing.Rectangle(0, 0, 50, 40)
        Me.MoveUp.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.MoveUp.DisplayName = "CommandBarButton3"
        Me.MoveUp.Image = CType(resources.GetObject("MoveUp.Image"), System.Drawing.Image)
        Me.MoveUp.Name = "MoveUp"
        Me.MoveUp.Text = ""
        Me.MoveUp.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarSeparator6
        '
        Me.CommandBarSeparator6.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator6.DisplayName = "CommandBarSeparator6"
        Me.CommandBarSeparator6.Name = "CommandBarSeparator6"
        Me.CommandBarSeparator6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator6.VisibleInOverflowMenu = False
        '
        'MoveDown
        '
        Me.MoveDown.AutoSize = False
        Me.MoveDown.Bounds = New System.Drawing.Rectangle(0, 0, 50, 40)
        Me.MoveDown.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.MoveDown.DisplayName = "CommandBarButton4"
        Me.MoveDown.Image = CType(resources.GetObject("MoveDown.Image"), System.Drawing.Image)
        Me.MoveDown.Name = "MoveDown"
        Me.MoveDown.Text = ""
        Me.MoveDown.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarSeparator7
        '
        Me.CommandBarSeparator7.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator7.DisplayName = "CommandBarSeparator7"
        Me.CommandBarSeparator7.Name = "CommandBarSeparator7"
        Me.CommandBarSeparator7.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator7.VisibleInOverflowMenu = False
        '
        'ActionSteps
        '
        Me.ActionSteps.AutoSize = False
        Me.ActionSteps.Bounds = New System.Drawing.Rectangle(0, 0, 50, 40)
        Me.ActionSteps.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ActionSteps.DisplayName = "CommandBarButton5"
        Me.ActionSteps.Image = CType(resources.GetObject("ActionSteps.Image"), System.Drawing.Image)
        Me.ActionSteps.Name = "ActionSteps"
        Me.ActionSteps.Text = ""
        Me.ActionSteps.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'CommandBarSeparator8
        '
        Me.CommandBarSeparator8.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator8.DisplayName = "CommandBarSeparator8"
        Me.CommandBarSeparator8.Name = "CommandBarSeparator8"
        Me.CommandBarSeparator8.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator8.VisibleInOverflowMenu = False
        '
        'Authorizations
        '
        Me.Authorizations.AutoSize = False
        Me.Authorizations.Bounds = New System.Drawing.Rectangle(0, 0, 50, 40)
        Me.Authorizations.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.Authorizations.DisplayName = "CommandBarButton6"
        Me.Authorizations.Image = CType(resources.GetObject("Authorizations.Image"), System.Drawing.Image)
        Me.Authorizations.Name = "Authorizations"
        Me.Authorizations.Text = ""
        Me.Authorizations.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'FormFileDefinition1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(973, 588)
        Me.Controls.Add(Me.RadCommandBar1)
        Me.Controls.Add(Me.Actions)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.Name = "FormFileDefinition1"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Actions"
        Me.ThemeName = "Office2013Light"
        CType(Me.Actions.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Actions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Actions As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonCancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonClose As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator3 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents RadCommandBar1 As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents CommandBarRowElement1 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents CommandBarStripElement1 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents CommandBarButton1 As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator4 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents DeleteRow As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator5 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents MoveUp As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator6 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents MoveDown As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator7 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ActionSteps As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator8 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents Authorizations As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
End Class
