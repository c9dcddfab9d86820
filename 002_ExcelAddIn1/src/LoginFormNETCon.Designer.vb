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
