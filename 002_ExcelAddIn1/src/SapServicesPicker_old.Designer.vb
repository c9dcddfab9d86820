<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SapServicesPicker_old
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
        Me.SapConnections = New System.Windows.Forms.DataGridView()
        Me.ConfigFileStatus = New System.Windows.Forms.Label()
        Me.Blank = New System.Windows.Forms.Button()
        Me.Apply = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SapConnections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SapConnections
        '
        Me.SapConnections.AllowUserToAddRows = False
        Me.SapConnections.AllowUserToDeleteRows = False
        Me.SapConnections.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SapConnections.BackgroundColor = System.Drawing.Color.White
        Me.SapConnections.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SapConnections.Location = New System.Drawing.Point(0, 0)
        Me.SapConnections.MultiSelect = False
        Me.SapConnections.Name = "SapConnections"
        Me.SapConnections.ReadOnly = True
        Me.SapConnections.Size = New System.Drawing.Size(784, 272)
        Me.SapConnections.TabIndex = 1
        '
        'ConfigFileStatus
        '
        Me.ConfigFileStatus.AutoSize = True
        Me.ConfigFileStatus.BackColor = System.Drawing.Color.White
        Me.ConfigFileStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfigFileStatus.ForeColor = System.Drawing.Color.Red
        Me.ConfigFileStatus.Location = New System.Drawing.Point(198, 108)
        Me.ConfigFileStatus.Name = "ConfigFileStatus"
        Me.ConfigFileStatus.Size = New System.Drawing.Size(416, 21)
        Me.ConfigFileStatus.TabIndex = 9
        Me.ConfigFileStatus.Text = "Warning Sap Landscape Configuration file not found!"
        Me.ConfigFileStatus.Visible = False
        '
        'Blank
        '
        Me.Blank.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Blank.Location = New System.Drawing.Point(460, 279)
        Me.Blank.Name = "Blank"
        Me.Blank.Size = New System.Drawing.Size(100, 26)
        Me.Blank.TabIndex = 10
        Me.Blank.Text = "Blank Template"
        Me.Blank.UseVisualStyleBackColor = True
        '
        'Apply
        '
        Me.Apply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Apply.Location = New System.Drawing.Point(565, 279)
        Me.Apply.Name = "Apply"
        Me.Apply.Size = New System.Drawing.Size(100, 26)
        Me.Apply.TabIndex = 11
        Me.Apply.Text = "Apply Selection"
        Me.Apply.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(669, 279)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(100, 26)
        Me.Cancel.TabIndex = 12
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'SapServicesPicker_old
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(784, 310)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Apply)
        Me.Controls.Add(Me.Blank)
        Me.Controls.Add(Me.ConfigFileStatus)
        Me.Controls.Add(Me.SapConnections)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "SapServicesPicker"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select a SAP Services"
        CType(Me.SapConnections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SapConnections As System.Windows.Forms.DataGridView
    Friend WithEvents ConfigFileStatus As System.Windows.Forms.Label
    Friend WithEvents Blank As System.Windows.Forms.Button
    Friend WithEvents Apply As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
