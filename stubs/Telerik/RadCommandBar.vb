' Stands in for Telerik's RadCommandBar with its rows, strips and buttons (Telerik.WinControls.UI), used only by a form
' nothing opens: a ToolStrip holding a plain model of rows and strips; CommandBarButton is a RadItem (ToolStripButton).
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Class RadCommandBarVisualElement
        Inherits LightVisualElement

        Public Property DisplayName As String
        Public Property MinSize As Size
    End Class

    Public Class CommandBarStripElement
        Inherits RadCommandBarVisualElement

        Public ReadOnly Property Items As New List(Of RadCommandBarBaseItem)
    End Class

    Public Class CommandBarRowElement
        Inherits RadCommandBarVisualElement

        Public ReadOnly Property Strips As New List(Of CommandBarStripElement)
    End Class

    ''' <summary>
    ''' Unlike Telerik's RadCommandBar, which draws its rows, this is a ToolStrip whose Rows list it
    ''' never reads, so rows, strips and buttons added there do not appear.
    ''' </summary>
    Public Class RadCommandBar
        Inherits ToolStrip
        Implements ISupportInitialize

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
        End Sub

        Public Property ThemeName As String
        Public ReadOnly Property Rows As New List(Of CommandBarRowElement)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits RadCommandBarBaseItem

        Public Property DrawText As Boolean = True
        Public Property SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
        Public Shadows Property Alignment As ContentAlignment

        Public Property ImageAlignment As ContentAlignment
            Get
                Return ImageAlign
            End Get
            Set(value As ContentAlignment)
                ImageAlign = value
            End Set
        End Property
    End Class

End Namespace
