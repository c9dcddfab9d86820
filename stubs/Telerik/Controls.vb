' Stands in for the simple controls of Telerik UI for WinForms (Telerik.WinControls.UI): RadForm, RadLabel, RadButton,
' RadTextBoxControl, RadTextBox, RadRadioButton, RadToggleSwitch, RadGroupBox, RadPanel, RadProgressBar, RadWaitingBar,
' RadSplitButton and RadMenuItem. Each derives from the nearest WinForms control; ThemeName is kept and does nothing.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    Public Enum RadGroupBoxStyle
        Standard = 0
        Office = 1
    End Enum

    Public Class RadForm
        Inherits Form
        Implements ISupportInitialize

        Private ReadOnly _rootElement As New RootRadElement()

        Public Property ThemeName As String
        Public Property ShowItemToolTips As Boolean

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        ''' <summary>
        ''' Windows Forms on .NET lets a form close unless its active control fails validation. Mono validates every
        ''' child, hidden ones too, and cancels the close if any fails, so the forms' Close and Cancel would not close.
        ''' The close is decided again here by the .NET rule, before the form's own FormClosing handlers run.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If e.CloseReason = CloseReason.UserClosing Then
                Dim box = TryCast(ActiveControl, RadTextBoxControl)
                e.Cancel = box IsNot Nothing AndAlso AutoValidate <> AutoValidate.Disable AndAlso Not box.ValidateNow()
            End If
            MyBase.OnFormClosing(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadLabel
        Inherits Label
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadTextBoxControl
        Inherits TextBox
        Implements ISupportInitialize

        Public Property ThemeName As String

        ''' <summary>Raises Validating and, when it is not cancelled, Validated; False when cancelled.</summary>
        Friend Function ValidateNow() As Boolean
            Dim e As New CancelEventArgs()
            OnValidating(e)
            If e.Cancel Then Return False
            OnValidated(EventArgs.Empty)
            Return True
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadTextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckStateChangingEventArgs
        Inherits CancelEventArgs

        Public Sub New(oldValue As CheckState, newValue As CheckState)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub

        Public ReadOnly Property OldValue As CheckState
        Public ReadOnly Property NewValue As CheckState
    End Class

    Public Delegate Sub CheckStateChangingEventHandler(sender As Object, args As CheckStateChangingEventArgs)

    ''' <summary>
    ''' A RadioButton whose check is IsChecked (bindable: IsCheckedChanged). A change of the check raises CheckStateChanging,
    ''' then CheckStateChanged and IsCheckedChanged; CheckStateChanging is raised once the radio has already changed and
    ''' its Cancel is not honoured.
    ''' </summary>
    Public Class RadRadioButton
        Inherits RadioButton
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Event CheckStateChanging As CheckStateChangingEventHandler
        Public Event CheckStateChanged As EventHandler
        Public Event IsCheckedChanged As EventHandler

        Public Property IsChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return If(Checked, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            End Get
            Set(value As CheckState)
                Checked = (value <> System.Windows.Forms.CheckState.Unchecked)
            End Set
        End Property

        Public Property ToggleState As ToggleState
            Get
                Return If(Checked, Enumerations.ToggleState.On, Enumerations.ToggleState.Off)
            End Get
            Set(value As ToggleState)
                Checked = (value <> Enumerations.ToggleState.Off)
            End Set
        End Property

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            Dim newState = CheckState
            Dim oldState = If(newState = System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked, System.Windows.Forms.CheckState.Checked)
            RaiseEvent CheckStateChanging(Me, New CheckStateChangingEventArgs(oldState, newState))
            MyBase.OnCheckedChanged(e)
            RaiseEvent CheckStateChanged(Me, EventArgs.Empty)
            RaiseEvent IsCheckedChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An on/off switch: a CheckBox whose state is Value (bindable: ValueChanged).</summary>
    Public Class RadToggleSwitch
        Inherits CheckBox
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Event ValueChanged As EventHandler

        Public Property Value As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Property ThemeName As String
        Public Property GroupBoxStyle As RadGroupBoxStyle

        Public Property HeaderText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadPanel
        Inherits Panel
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadProgressBar
        Inherits ProgressBar
        Implements ISupportInitialize

        Public Property ThemeName As String

        ''' <summary>The progress value (the first of Telerik's two values).</summary>
        Public Property Value1 As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Me.Value = Math.Min(Math.Max(value, Minimum), Maximum)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A busy indicator: a marquee ProgressBar that moves between StartWaiting and StopWaiting.</summary>
    Public Class RadWaitingBar
        Inherits ProgressBar
        Implements ISupportInitialize

        Public Property ThemeName As String

        Public Sub StartWaiting()
            Style = ProgressBarStyle.Marquee
        End Sub

        Public Sub StopWaiting()
            Style = ProgressBarStyle.Blocks
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The dots-ring look of a waiting bar; declared by the forms, it draws nothing here.</summary>
    Public Class DotsRingWaitingBarIndicatorElement
        Inherits RadElement
    End Class

    ''' <summary>A button that drops down its Items (RadMenuItem) when clicked.</summary>
    Public Class RadSplitButton
        Inherits Button
        Implements ISupportInitialize

        Private ReadOnly _menu As New ContextMenuStrip()

        Public Property ThemeName As String

        Public ReadOnly Property Items As ToolStripItemCollection
            Get
                Return _menu.Items
            End Get
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If _menu.Items.Count > 0 Then _menu.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _menu.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadMenuItem
        Inherits ToolStripMenuItem
    End Class

End Namespace
