' Stands in for the VSTO ribbon runtime (Microsoft.Office.Tools.Common): RibbonBase, RibbonFactory, RibbonCollectionBase
' and the ribbon event arguments. The host example calls OnLoad and renders the controls; it does what Office would do.
Imports System.Collections.Generic

Namespace Microsoft.Office.Tools.Ribbon

    Public Class RibbonBase
        Inherits System.ComponentModel.Component

        Private ReadOnly _factory As RibbonFactory
        Private ReadOnly _tabs As New List(Of RibbonTab)

        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Public Sub New(factory As RibbonFactory)
            _factory = factory
        End Sub

        Public ReadOnly Property Factory As RibbonFactory
            Get
                Return _factory
            End Get
        End Property

        Public ReadOnly Property Tabs As IList(Of RibbonTab)
            Get
                Return _tabs
            End Get
        End Property

        Public Property Name As String
        Public Property RibbonType As String

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub

        ''' <summary>Called by the host once the ribbon is shown, as Office does; raises Load.</summary>
        Public Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonCheckBox() As RibbonCheckBox
            Return New RibbonCheckBox()
        End Function

        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator()
        End Function
    End Class

    Public Class RibbonCollectionBase
        Private ReadOnly _factory As RibbonFactory
        Private ReadOnly _ribbons As New Dictionary(Of Type, RibbonBase)

        Public Sub New(factory As RibbonFactory)
            _factory = factory
        End Sub

        ''' <summary>Creates the ribbon of type T on the first call and returns that instance afterwards.</summary>
        Protected Function GetRibbon(Of T As {RibbonBase, New})() As T
            Dim ribbon As RibbonBase = Nothing
            If Not _ribbons.TryGetValue(GetType(T), ribbon) Then
                ribbon = New T()
                _ribbons.Add(GetType(T), ribbon)
            End If
            Return DirectCast(ribbon, T)
        End Function
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

End Namespace
