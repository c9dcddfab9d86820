<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBDCTable1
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonStandardTable = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonFullTable = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonLoopTable = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator4 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.InsertRow = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator6 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonDelete = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator5 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonCancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator7 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.ButtonOK = New Telerik.WinControls.UI.RadButtonElement()
        Me.DataGridView1 = New Telerik.WinControls.UI.RadGridView()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.AutoSize = False
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.ButtonStandardTable, Me.CommandBarSeparator2, Me.ButtonFullTable, Me.CommandBarSeparator3, Me.ButtonLoopTable, Me.CommandBarSeparator4, Me.InsertRow, Me.CommandBarSeparator6, Me.ButtonDelete, Me.CommandBarSeparator5, Me.ButtonCancel, Me.CommandBarSeparator7, Me.ButtonOK})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 440)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(1099, 26)
        Me.RadStatusStrip1.TabIndex = 0
        Me.RadStatusStrip1.Text = "RadStatusStrip1"
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator1, False)
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'ButtonStandardTable
        '
        Me.ButtonStandardTable.AutoSize = False
        Me.ButtonStandardTable.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.ButtonStandardTable.Name = "ButtonStandardTable"
        Me.RadStatusStrip1.SetSpring(Me.ButtonStandardTable, False)
        Me.ButtonStandardTable.Text = "Standard view"
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator2, False)
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'ButtonFullTable
        '
        Me.ButtonFullTable.AutoSize = False
        Me.ButtonFullTable.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.ButtonFullTable.Name = "ButtonFullTable"
        Me.RadStatusStrip1.SetSpring(Me.ButtonFullTable, False)
        Me.ButtonFullTable.Text = "Full BDC table view"
        '
        'CommandBarSeparator3
        '
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator3, False)
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        '
        'ButtonLoopTable
        '
        Me.ButtonLoopTable.AutoSize = False
        Me.ButtonLoopTable.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.ButtonLoopTable.Name = "ButtonLoopTable"
        Me.RadStatusStrip1.SetSpring(Me.ButtonLoopTable, False)
        Me.ButtonLoopTable.Text = "Loop settings view"
        '
        'CommandBarSeparator4
        '
        Me.CommandBarSeparator4.Name = "CommandBarSeparator4"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator4, False)
        Me.CommandBarSeparator4.VisibleInOverflowMenu = False
        '
        'InsertRow
        '
        Me.InsertRow.AutoSize = False
        Me.InsertRow.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.InsertRow.Name = "InsertRow"
        Me.RadStatusStrip1.SetSpring(Me.InsertRow, False)
        Me.InsertRow.Text = "Insert"
        '
        'CommandBarSeparator6
        '
        Me.CommandBarSeparator6.Name = "CommandBarSeparator6"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator6, False)
        Me.CommandBarSeparator6.VisibleInOverflowMenu = False
        '
        'ButtonDelete
        '
        Me.ButtonDelete.AutoSize = False
        Me.ButtonDelete.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.RadStatusStrip1.SetSpring(Me.ButtonDelete, False)
        Me.ButtonDelete.Text = "Delete"
        '
        'CommandBarSeparator5
        '
        Me.CommandBarSeparator5.Name = "CommandBarSeparator5"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator5, False)
        Me.CommandBarSeparator5.VisibleInOverflowMenu = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.AutoSize = False
        Me.ButtonCancel.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.RadStatusStrip1.SetSpring(Me.ButtonCancel, False)
        Me.ButtonCancel.Text = "Cancel"
        '
        'CommandBarSeparator7
        '
        Me.CommandBarSeparator7.Name = "CommandBarSeparator7"
        Me.RadStatusStrip1.SetSpring(Me.CommandBarSeparator7, False)
        Me.CommandBarSeparator7.VisibleInOverflowMenu = False
        '
        'ButtonOK
        '
        Me.ButtonOK.AutoSize = False
        Me.ButtonOK.Bounds = New System.Drawing.Rectangle(0, 0, 115, 18)
        Me.ButtonOK.Name = "ButtonOK"
        Me.RadStatusStrip1.SetSpring(Me.ButtonOK, False)
        Me.ButtonOK.Text = "Close"
        '
        'DataGridView1
        '
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(1099, 440)
        Me.DataGridView1.TabIndex = 1
        Me.DataGridView1.Text = "RadGridView1"
        Me.DataGridView1.ThemeName = "Office2013Light"
        '
        'FormBDCTable1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1099, 466)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.Name = "FormBDCTable1"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Recording Table"
        Me.ThemeName = "Office2013Light"
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents DataGridView1 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonStandardTable As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonFullTable As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator3 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonLoopTable As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator4 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonDelete As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator5 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonCancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator6 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents ButtonOK As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents InsertRow As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator7 As Telerik.WinControls.UI.CommandBarSeparator
End Class
