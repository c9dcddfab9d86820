' Declares the public ActionStepWizard class and imports Telerik's WinControls, UI and theme
' namespaces.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Public Class ActionStepWizard
End Class
