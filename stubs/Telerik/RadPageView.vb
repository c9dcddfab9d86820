' Stands in for Telerik's RadPageView and RadPageViewPage (Telerik.WinControls.UI): a TabControl and its TabPages.
' SelectedPage is the selected tab; ViewElement.ItemContainer.Visibility = Collapsed hides the tab strip, so the
' pages are switched from code only.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Class RadPageViewPage
        Inherits TabPage
    End Class

    ''' <summary>The strip of page tabs; collapsing it hides the tabs of its page view.</summary>
    Public Class RadPageViewItemContainer
        Inherits RadElement

        Private ReadOnly _owner As RadPageView

        Friend Sub New(owner As RadPageView)
            _owner = owner
        End Sub

        Protected Overrides Sub OnVisibilityChanged()
            _owner.UpdateStrip()
        End Sub
    End Class

    Public Class RadPageViewElement
        Inherits RadElement

        Private ReadOnly _itemContainer As RadPageViewItemContainer

        Friend Sub New(owner As RadPageView)
            _itemContainer = New RadPageViewItemContainer(owner)
        End Sub

        Public ReadOnly Property ItemContainer As RadPageViewItemContainer
            Get
                Return _itemContainer
            End Get
        End Property
    End Class

    Public Class RadPageView
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly _viewElement As RadPageViewElement

        Public Sub New()
            _viewElement = New RadPageViewElement(Me)
        End Sub

        Public Property ThemeName As String

        Public ReadOnly Property ViewElement As RadPageViewElement
            Get
                Return _viewElement
            End Get
        End Property

        Public ReadOnly Property Pages As TabPageCollection
            Get
                Return TabPages
            End Get
        End Property

        Public Property SelectedPage As RadPageViewPage
            Get
                Return TryCast(SelectedTab, RadPageViewPage)
            End Get
            Set(value As RadPageViewPage)
                SelectedTab = value
            End Set
        End Property

        Private ReadOnly Property StripCollapsed As Boolean
            Get
                Return _viewElement IsNot Nothing AndAlso _viewElement.ItemContainer.Visibility <> ElementVisibility.Visible
            End Get
        End Property

        ''' <summary>With the strip collapsed the pages take the whole control and cover the tabs.</summary>
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                If StripCollapsed Then Return ClientRectangle
                Return MyBase.DisplayRectangle
            End Get
        End Property

        Friend Sub UpdateStrip()
            For Each page As TabPage In TabPages
                page.Bounds = DisplayRectangle
            Next
            PerformLayout()
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
