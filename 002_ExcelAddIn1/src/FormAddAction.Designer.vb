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
