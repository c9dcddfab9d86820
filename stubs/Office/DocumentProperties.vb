' Stands in for Office core (Microsoft.Office.Core): a workbook's custom document properties.
Namespace Microsoft.Office.Core

    Public Enum MsoDocProperties
        msoPropertyTypeBoolean = 2
    End Enum

    Public Class DocumentProperties
        Implements IEnumerable

        Private ReadOnly Items As New List(Of DocumentProperty)

        Friend Sub New()
        End Sub

        ''' <summary>Adds a property; an existing one of the same name is replaced.</summary>
        Public Function Add(Name As String, LinkToContent As Boolean, Type As Object, Value As Object) As DocumentProperty
            ' Replaces a same-named property, where Office's Add raises an error; LinkToContent
            ' and Type go unused.
            Items.RemoveAll(Function(p) String.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase))
            Dim prop As New DocumentProperty(Name, Value)
            Items.Add(prop)
            Return prop
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function

    End Class

    Public Class DocumentProperty

        Friend Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

    End Class

End Namespace
