' Stands in for Telerik's ShapedForm, RadTitleBar, RadWizard and the wizard pages (Telerik.WinControls.UI), used only by
' a form nothing opens: a Form, a Panel and a Panel holding plain page objects. Shapes and images are kept, not shown.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Class ShapedForm
        Inherits Form

        Public Property ThemeName As String
        Public Property Shape As ElementShape
    End Class

    Public Class RadTitleBar
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _rootElement As New RootRadElement()

        Public Property ThemeName As String

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class WizardPage
        Public Property Name As String
        Public Property Title As String
        Public Property Header As String
        Public Property Icon As Image
        Public Property CustomizePageHeader As Boolean
        Public Property ContentArea As Panel
    End Class

    Public Class WizardWelcomePage
        Inherits WizardPage
    End Class

    Public Class WizardCompletionPage
        Inherits WizardPage
    End Class

    ''' <summary>
    ''' The Panel only stores Pages, WelcomePage, CompletionPage and the images; unlike Telerik's
    ''' RadWizard, it draws no page and no Back, Next, Finish or Cancel buttons.
    ''' </summary>
    Public Class RadWizard
        Inherits Panel
        Implements ISupportInitialize

        Public Property ThemeName As String
        Public Property WelcomePage As WizardWelcomePage
        Public Property CompletionPage As WizardCompletionPage
        Public Property PageHeaderIcon As Image
        Public Property WelcomeImage As Image
        Public ReadOnly Property Pages As New List(Of WizardPage)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
