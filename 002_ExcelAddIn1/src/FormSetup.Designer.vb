<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetup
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

    Friend WithEvents RadPageViewSetup As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageViewPageConnections As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPageUserSettings As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPageLicenseDetails As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPageAbout As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents DetailsSection As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents Description As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CheckBoxDefault As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents TextBoxLanguage As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LanguageText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxClient As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents ClientText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxUserName As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents UserNameText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents CopyConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents NewConnection As Telerik.WinControls.UI.RadSplitButton
    Friend WithEvents DeleteConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents ConnectionList As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadGroupBox3 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBoxLoadBalancing As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBox4 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DateFormat1 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadLabel10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxLogDir As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents BrowseLoggingFolder As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CheckBoxTrace As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents Dateformat6 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat5 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat4 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat3 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Dateformat2 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadLabel14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents nameErrorProvider As ErrorProvider
    Friend WithEvents appServerErrorProvider As ErrorProvider
    Friend WithEvents systemIDErrorProvider As ErrorProvider
    Friend WithEvents messageServerErrorProvider As ErrorProvider
    Friend WithEvents clientErrorProvider As ErrorProvider
    Friend WithEvents userErrorProvider As ErrorProvider
    Friend WithEvents languageErrorProvider As ErrorProvider
    Friend WithEvents ButtonSaveAndExit As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement1 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement2 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement3 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement4 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents systemNumberErrorProvider As ErrorProvider
    Friend WithEvents RadioButtonUseLoadBalancingNo As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadioButtonLoadBalancingYes As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadPageViewLoadBalance As Telerik.WinControls.UI.RadPageView
    Friend WithEvents NoBalancing As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents YesBalancing As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents TextBoxSystemNumber As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelSystemNumber As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxHost As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelHost As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxControl3 As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents TextBoxLogonGroup As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelLogonGroup As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxSID As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelSID As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBoxMessageServer As Telerik.WinControls.UI.RadTextBoxControl
    Friend WithEvents LabelMessageServer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ApplyUserSettings As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadGroupBox8 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents VersionText As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BreezeTheme1 As Telerik.WinControls.Themes.BreezeTheme
    Friend WithEvents Office2013LightTheme1 As Telerik.WinControls.Themes.Office2013LightTheme
    Friend WithEvents ApplyConnectionsSettings As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadPanelConnectionDetails As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadButtonCancelConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadPageViewLicenseStates As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageViewPageActivateLicense As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents LiveLicense As MaskedTextBox
    Friend WithEvents LiveActivate As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TransferLicense As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadGroupBox7 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents LiveLicenseDetails As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadGroupBox6 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Transfer As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBoxAbout As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabelAbout As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelActivationInfo As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelLicenseKey As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabelFullName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTextBoxEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadTextBox1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadTextBoxFullName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadTextBoxUserName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TextBoxLicenseKey As MaskedTextBox
    Friend WithEvents RadButtonActivate As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadWaitingBarActivaiting As Telerik.WinControls.UI.RadWaitingBar
    Friend WithEvents DotsRingWaitingBarIndicatorElement1 As Telerik.WinControls.UI.DotsRingWaitingBarIndicatorElement
    Friend WithEvents RadWaitingBarTransfer As Telerik.WinControls.UI.RadWaitingBar
    Friend WithEvents DotsRingWaitingBarIndicatorElement2 As Telerik.WinControls.UI.DotsRingWaitingBarIndicatorElement
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
End Class
