' Stands in for Telerik's RadStatusStrip and the items the forms put on it (Telerik.WinControls.UI): a StatusStrip
' holding RadButtonElement (a button item) and CommandBarSeparator (a divider line) items.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Class RadStatusStrip
        Inherits StatusStrip
        Implements ISupportInitialize

        Public Property ThemeName As String

        ''' <summary>Telerik lets an item take the free width; the items here keep their own size.</summary>
        Public Sub SetSpring(item As RadItem, spring As Boolean)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButtonElement
        Inherits RadItem
    End Class

    ''' <summary>An item of a command bar strip.</summary>
    Public Class RadCommandBarBaseItem
        Inherits RadItem

        Public Property VisibleInOverflowMenu As Boolean
        Public Property DisplayName As String
    End Class

    Public Class CommandBarSeparator
        Inherits RadCommandBarBaseItem

        Public Sub New()
            AutoSize = False
            Size = New Size(6, 18)
        End Sub

        Public Overrides ReadOnly Property CanSelect As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim x As Integer = Width \ 2
            e.Graphics.DrawLine(SystemPens.ControlDark, x, 2, x, Height - 3)
        End Sub
    End Class

End Namespace
