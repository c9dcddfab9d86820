' Stands in for the element layer of Telerik UI for WinForms (Telerik.WinControls): the enums, the element classes and
' their RadProperty keys (settings are kept, not drawn), shapes, the root element of a control, RadItem (the items of
' status strips and command bars, here a ToolStripButton), the theme components (which do nothing), the toggle state.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Telerik.WinControls

    Public Enum ElementVisibility
        Visible = 0
        Hidden = 1
        Collapsed = 2
    End Enum

    Public Enum DisplayStyle
        None = 0
        Text = 1
        Image = 2
        ImageAndText = 3
    End Enum

    Public Enum BorderBoxStyle
        SingleBorder = 0
        FourBorders = 1
        OuterInnerBorders = 2
    End Enum

    Public Enum GradientStyles
        Solid = 0
        Linear = 1
    End Enum

    ''' <summary>Names a themable property of an element (the key of ResetValue).</summary>
    Public Class RadProperty
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    ''' <summary>A visual element. Its settings are kept, not drawn; ResetValue does nothing, as no theme values are held.</summary>
    Public Class RadElement
        Public Shared ReadOnly ZIndexProperty As New RadProperty("ZIndex")

        Private _visibility As ElementVisibility = ElementVisibility.Visible

        Public Property Name As String
        Public Property ZIndex As Integer
        Public Property ToolTipText As String

        Public Property Visibility As ElementVisibility
            Get
                Return _visibility
            End Get
            Set(value As ElementVisibility)
                _visibility = value
                OnVisibilityChanged()
            End Set
        End Property

        Protected Overridable Sub OnVisibilityChanged()
        End Sub

        Public Sub ResetValue(radProperty As RadProperty)
        End Sub
    End Class

    Public Class VisualElement
        Inherits RadElement

        Public Shared ReadOnly BackColorProperty As New RadProperty("BackColor")
        Public Shared ReadOnly FontProperty As New RadProperty("Font")

        Public Property BackColor As Color
        Public Property Font As Font
        Public Property TextRenderingHint As System.Drawing.Text.TextRenderingHint
        Public Property DisabledTextRenderingHint As System.Drawing.Text.TextRenderingHint
    End Class

    ''' <summary>The shape of a form or element; kept, not applied.</summary>
    Public Class ElementShape
        Inherits Component
    End Class

    Public Class RoundRectShape
        Inherits ElementShape

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property BottomLeftRounded As Boolean = True
        Public Property BottomRightRounded As Boolean = True
    End Class

    ''' <summary>The root element of a Rad control or form; its settings are kept and have no effect.</summary>
    Public Class RootRadElement
        Inherits RadElement

        Public Property ApplyShapeToControl As Boolean
        Public Property MaxSize As Size
        Public Property Shape As ElementShape
    End Class

    ''' <summary>An item of a status strip or command bar: a ToolStripButton with the Telerik item members.</summary>
    Public Class RadItem
        Inherits ToolStripButton

        Private _displayStyle As DisplayStyle = DisplayStyle.ImageAndText

        Public Property TextRenderingHint As System.Drawing.Text.TextRenderingHint
        Public Property DisabledTextRenderingHint As System.Drawing.Text.TextRenderingHint

        ''' <summary>Visible shows the item; Hidden and Collapsed remove it from the strip.</summary>
        Public Property Visibility As ElementVisibility
            Get
                Return If(Available, ElementVisibility.Visible, ElementVisibility.Collapsed)
            End Get
            Set(value As ElementVisibility)
                Available = (value = ElementVisibility.Visible)
            End Set
        End Property

        Public Shadows Property Bounds As Rectangle
            Get
                Return MyBase.Bounds
            End Get
            Set(value As Rectangle)
                Size = value.Size
            End Set
        End Property

        Public Shadows Property DisplayStyle As DisplayStyle
            Get
                Return _displayStyle
            End Get
            Set(value As DisplayStyle)
                _displayStyle = value
                Select Case value
                    Case DisplayStyle.Text : MyBase.DisplayStyle = ToolStripItemDisplayStyle.Text
                    Case DisplayStyle.Image : MyBase.DisplayStyle = ToolStripItemDisplayStyle.Image
                    Case DisplayStyle.None : MyBase.DisplayStyle = ToolStripItemDisplayStyle.None
                    Case Else : MyBase.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                End Select
            End Set
        End Property

        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property
    End Class

    Public Class RadThemeManager
        Inherits Component
    End Class

End Namespace

Namespace Telerik.WinControls.Enumerations

    Public Enum ToggleState
        Off = 0
        [On] = 1
        Indeterminate = 2
    End Enum

End Namespace

Namespace Telerik.WinControls.Themes

    Public Class Office2013LightTheme
        Inherits Component
    End Class

    Public Class BreezeTheme
        Inherits Component
    End Class

End Namespace
