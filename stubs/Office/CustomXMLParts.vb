' Stands in for Office core (Microsoft.Office.Core): a workbook's custom XML parts.
Namespace Microsoft.Office.Core

    Public Class CustomXMLParts
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of CustomXMLPart)

        Friend Sub New()
        End Sub

        ''' <summary>Adds a part holding the XML, with a new id ("{GUID}").</summary>
        Public Function Add(Optional XML As String = "") As CustomXMLPart
            Return AddWithId("{" & Guid.NewGuid().ToString().ToUpperInvariant() & "}", XML)
        End Function

        ''' <summary>Used when a workbook is read from a file: the part keeps the id stored there.</summary>
        Friend Function AddWithId(id As String, xml As String) As CustomXMLPart
            Dim part As New CustomXMLPart(Me, id, xml)
            Items.Add(part)
            Return part
        End Function

        ''' <summary>The part with this id, or Nothing.</summary>
        Public Function SelectByID(Id As String) As CustomXMLPart
            Return Items.Find(Function(p) String.Equals(p.Id, Id, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function

    End Class

    Public Class CustomXMLPart

        Private ReadOnly Owner As CustomXMLParts

        Friend Sub New(owner As CustomXMLParts, id As String, xml As String)
            Me.Owner = owner
            Me.Id = id
            Me.XML = xml
        End Sub

        Public ReadOnly Property Id As String
        Public ReadOnly Property XML As String

        Public Sub Delete()
            Owner.Items.Remove(Me)
        End Sub

    End Class

End Namespace
