<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServicesWizard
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
        Me.tabcontrol = New System.Windows.Forms.TabControl()
        Me.Introduction = New System.Windows.Forms.TabPage()
        Me.Requirements = New System.Windows.Forms.TabPage()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Apply = New System.Windows.Forms.Button()
        Me.ServicesPicker = New System.Windows.Forms.TabPage()
        Me.DataEntry = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tabcontrol.SuspendLayout()
        Me.Introduction.SuspendLayout()
        Me.Requirements.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabcontrol
        '
        Me.tabcontrol.Controls.Add(Me.Introduction)
        Me.tabcontrol.Controls.Add(Me.Requirements)
        Me.tabcontrol.Controls.Add(Me.ServicesPicker)
        Me.tabcontrol.Controls.Add(Me.DataEntry)
        Me.tabcontrol.Controls.Add(Me.TabPage3)
        Me.tabcontrol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcontrol.Location = New System.Drawing.Point(0, 0)
        Me.tabcontrol.Name = "tabcontrol"
        Me.tabcontrol.SelectedIndex = 0
        Me.tabcontrol.Size = New System.Drawing.Size(933, 511)
        Me.tabcontrol.TabIndex = 0
        '
        'Introduction
        '
        Me.Introduction.Controls.Add(Me.PictureBox1)
        Me.Introduction.Location = New System.Drawing.Point(4, 22)
        Me.Introduction.Name = "Introduction"
        Me.Introduction.Padding = New System.Windows.Forms.Padding(3)
        Me.Introduction.Size = New System.Drawing.Size(925, 485)
        Me.Introduction.TabIndex = 0
        Me.Introduction.Text = "Intro"
        Me.Introduction.UseVisualStyleBackColor = True
        '
        'Requirements
        '
        Me.Requirements.Controls.Add(Me.Cancel)
        Me.Requirements.Controls.Add(Me.Apply)
        Me.Requirements.Location = New System.Drawing.Point(4, 22)
        Me.Requirements.Name = "Requirements"
        Me.Requirements.Padding = New System.Windows.Forms.Padding(3)
        Me.Requirements.Size = New System.Drawing.Size(925, 485)
        Me.Requirements.TabIndex = 1
        Me.Requirements.Text = "Requirements"
        Me.Requirements.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(464, 229)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(100, 26)
        Me.Cancel.TabIndex = 20
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'Apply
        '
        Me.Apply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Apply.Location = New System.Drawing.Point(360, 229)
        Me.Apply.Name = "Apply"
        Me.Apply.Size = New System.Drawing.Size(100, 26)
        Me.Apply.TabIndex = 19
        Me.Apply.Text = "Apply Selection"
        Me.Apply.UseVisualStyleBackColor = True
        '
        'ServicesPicker
        '
        Me.ServicesPicker.Location = New System.Drawing.Point(4, 22)
        Me.ServicesPicker.Name = "ServicesPicker"
        Me.ServicesPicker.Padding = New System.Windows.Forms.Padding(3)
        Me.ServicesPicker.Size = New System.Drawing.Size(925, 485)
        Me.ServicesPicker.TabIndex = 2
        Me.ServicesPicker.Text = "ServicesPicker"
        Me.ServicesPicker.UseVisualStyleBackColor = True
        '
        'DataEntry
        '
        Me.DataEntry.Location = New System.Drawing.Point(4, 22)
        Me.DataEntry.Name = "DataEntry"
        Me.DataEntry.Padding = New System.Windows.Forms.Padding(3)
        Me.DataEntry.Size = New System.Drawing.Size(925, 485)
        Me.DataEntry.TabIndex = 3
        Me.DataEntry.Text = "DataEntry"
        Me.DataEntry.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(925, 485)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Finish"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.RoboTransactLogo100
        Me.PictureBox1.Location = New System.Drawing.Point(67, 350)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(106, 90)
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'ServicesWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(933, 511)
        Me.Controls.Add(Me.tabcontrol)
        Me.Name = "ServicesWizard"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Up"
        Me.tabcontrol.ResumeLayout(False)
        Me.Introduction.ResumeLayout(False)
        Me.Requirements.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabcontrol As System.Windows.Forms.TabControl
    Friend WithEvents Introduction As System.Windows.Forms.TabPage
    Friend WithEvents Requirements As System.Windows.Forms.TabPage
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Apply As System.Windows.Forms.Button
    Friend WithEvents ServicesPicker As System.Windows.Forms.TabPage
    Friend WithEvents DataEntry As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
