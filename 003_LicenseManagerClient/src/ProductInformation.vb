''' <summary>
''' Holds a product name plus untyped attribute, feature and version collections, and can build a
''' fixed sample instance.
''' </summary>
Public Class ProductInformation
    Public Property ProductName As String
    Public Property Attributes As IEnumerable(Of Object)
    Public Property Features As IEnumerable(Of Object)
    Public Property Versions As IEnumerable(Of Object)

    ''' <summary>
    ''' The sample sets every collection to Nothing rather than to an empty sequence.
    ''' </summary>
    Public Shared Function MockData() As ProductInformation
        Return New ProductInformation With {
            .ProductName = "This is product name",
            .Attributes = Nothing,
            .Features = Nothing,
            .Versions = Nothing
        }
    End Function
End Class
