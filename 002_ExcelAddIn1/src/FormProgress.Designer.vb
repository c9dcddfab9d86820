<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProgress
    Inherits Telerik.WinControls.UI.RadForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Office2013LightTheme1 = New Telerik.WinControls.Themes.Office2013LightTheme()
        Me.ProgressBar1 = New Telerik.WinControls.UI.RadProgressBar()
        Me.LabelHost = New Telerik.WinControls.UI.RadLabel()
        Me.Description = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.LabelElapsed = New Telerik.WinControls.UI.RadLabel()
        Me.LabelStart = New Telerik.WinControls.UI.RadLabel()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.Cancel = New Telerik.WinControls.UI.RadButtonElement()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.LabelEstimatedLeft = New Telerik.WinControls.UI.RadLabel()
        Me.LabelEstimatedFinish = New Telerik.WinControls.UI.RadLabel()
        Me.LabelAbort = New System.Windows.Forms.Label()
        Me.BreezeTheme1 = New Telerik.WinControls.Themes.BreezeTheme()
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelHost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Description, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelElapsed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEstimatedLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEstimatedFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 21)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(208, 24)
        Me.ProgressBar1.TabIndex = 0
        Me.ProgressBar1.Text = "RadProgressBar1"
        Me.ProgressBar1.ThemeName = "Breeze"
        '
        'LabelHost
        '
        Me.LabelHost.Location = New System.Drawing.Point(12, 81)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(81, 19)
        Me.LabelHost.TabIndex = 174
        Me.LabelHost.Text = "Elapsed Time:"
        Me.LabelHost.ThemeName = "Office2013Light"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(12, 56)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(62, 19)
        Me.Description.TabIndex = 173
        Me.Description.Text = "Start time:"
        Me.Description.ThemeName = "Office2013Light"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(12, 108)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(100, 19)
        Me.RadLabel1.TabIndex = 176
        Me.RadLabel1.Text = "Elapsed time left:"
        Me.RadLabel1.ThemeName = "Office2013Light"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(12, 133)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(123, 19)
        Me.RadLabel2.TabIndex = 175
        Me.RadLabel2.Text = "Estimated finish time:"
        Me.RadLabel2.ThemeName = "Office2013Light"
        '
        'LabelElapsed
        '
        Me.LabelElapsed.Location = New System.Drawing.Point(166, 81)
        Me.LabelElapsed.Name = "LabelElapsed"
        Me.LabelElapsed.Size = New System.Drawing.Size(52, 19)
        Me.LabelElapsed.TabIndex = 176
        Me.LabelElapsed.Text = "00:00:00"
        Me.LabelElapsed.ThemeName = "Office2013Light"
        '
        'LabelStart
        '
        Me.LabelStart.Location = New System.Drawing.Point(167, 56)
        Me.LabelStart.Name = "LabelStart"
        Me.LabelStart.Size = New System.Drawing.Size(52, 19)
        Me.LabelStart.TabIndex = 175
        Me.LabelStart.Text = "00:00:00"
        Me.LabelStart.ThemeName = "Office2013Light"
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.CommandBarSeparator1, Me.Cancel, Me.CommandBarSeparator2})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 219)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(244, 24)
        Me.RadStatusStrip1.TabIndex = 177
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
        'LabelEstimatedLeft
        '
        Me.LabelEstimatedLeft.Location = New System.Drawing.Point(167, 106)
        Me.LabelEstimatedLeft.Name = "LabelEstimatedLeft"
        Me.LabelEstimatedLeft.Size = New System.Drawing.Size(52, 19)
        Me.LabelEstimatedLeft.TabIndex = 178
        Me.LabelEstimatedLeft.Text = "00:00:00"
        Me.LabelEstimatedLeft.ThemeName = "Office2013Light"
        '
        'LabelEstimatedFinish
        '
        Me.LabelEstimatedFinish.Location = New System.Drawing.Point(167, 131)
        Me.LabelEstimatedFinish.Name = "LabelEstimatedFinish"
        Me.LabelEstimatedFinish.Size = New System.Drawing.Size(52, 19)
        Me.LabelEstimatedFinish.TabIndex = 177
        Me.LabelEstimatedFinish.Text = "00:00:00"
        Me.LabelEstimatedFinish.ThemeName = "Office2013Light"
        '
        'LabelAbort
        '
        Me.LabelAbort.AutoSize = True
        Me.LabelAbort.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAbort.ForeColor = System.Drawing.Color.Red
        Me.LabelAbort.Location = New System.Drawing.Point(25, 166)
        Me.LabelAbort.Name = "LabelAbort"
        Me.LabelAbort.Size = New System.Drawing.Size(195, 30)
        Me.LabelAbort.TabIndex = 179
        Me.LabelAbort.Text = "Abort in progress. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Waiting for last transaction to finish"
        Me.LabelAbort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelAbort.Visible = False
        '
        'FormProgress1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 243)
        Me.Controls.Add(Me.LabelAbort)
        Me.Controls.Add(Me.LabelEstimatedFinish)
        Me.Controls.Add(Me.LabelEstimatedLeft)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.LabelElapsed)
        Me.Controls.Add(Me.LabelStart)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.LabelHost)
        Me.Controls.Add(Me.Description)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormProgress1"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = ""
        Me.ThemeName = "Breeze"
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelHost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Description, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelElapsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEstimatedLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEstimatedFinish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents ProgressBar1 As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents LabelHost As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LabelElapsed As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LabelStart As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents Cancel As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents LabelEstimatedLeft As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LabelEstimatedFinish As Telerik.WinControls.UI.RadLabel
    Public WithEvents LabelAbort As System.Windows.Forms.Label
    Friend WithEvents BreezeTheme1 As Telerik.WinControls.Themes.BreezeTheme
End Class
