' Stands in for the VSTO ribbon controls (Microsoft.Office.Tools.Common): tab, group, button, check box, separator.
' Every change of what is shown raises Changed so the host example can redraw; PerformClick is the user's click.
Imports System.Collections.Generic
Imports System.Drawing
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Tools.Ribbon

    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType = RibbonControlIdType.Custom
    End Class

    ''' <summary>Common part of tabs, groups and controls: Name, Label, Visible and the Changed event.</summary>
    Public MustInherit Class RibbonComponent
        Private _label As String
        Private _visible As Boolean = True

        Public Event Changed As EventHandler

        Public Property Name As String

        Public Property Label As String
            Get
                Return _label
            End Get
            Set(value As String)
                _label = value
                OnChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                OnChanged()
            End Set
        End Property

        Protected Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Private ReadOnly _groups As New List(Of RibbonGroup)

        Public ReadOnly Property ControlId As New RibbonControlId()

        Public ReadOnly Property Groups As IList(Of RibbonGroup)
            Get
                Return _groups
            End Get
        End Property
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Private ReadOnly _items As New List(Of RibbonControl)

        Public ReadOnly Property Items As IList(Of RibbonControl)
            Get
                Return _items
            End Get
        End Property
    End Class

    Public MustInherit Class RibbonControl
        Inherits RibbonComponent

        Private _enabled As Boolean = True

        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                OnChanged()
            End Set
        End Property

        ''' <summary>Raises Click as a user's click on the control does.</summary>
        Public Overridable Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs())
        End Sub
    End Class

    Public Class RibbonButton
        Inherits RibbonControl

        Private _image As Image

        Public Property ShowImage As Boolean
        Public Property ControlSize As RibbonControlSize = RibbonControlSize.RibbonControlSizeRegular

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RibbonCheckBox
        Inherits RibbonControl

        Private _checked As Boolean

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                OnChanged()
            End Set
        End Property

        ''' <summary>A click toggles the check first, then raises Click.</summary>
        Public Overrides Sub PerformClick()
            Checked = Not Checked
            MyBase.PerformClick()
        End Sub
    End Class

    ''' <summary>
    ''' PerformClick inherited here raises Click. VSTO's RibbonSeparator has no Click event, so
    ''' Office never raises one for a separator.
    ''' </summary>
    Public Class RibbonSeparator
        Inherits RibbonControl
    End Class

End Namespace
