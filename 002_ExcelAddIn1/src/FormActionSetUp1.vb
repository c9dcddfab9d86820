''' <summary>
''' Declares an empty class that adds no fields, properties or methods.
''' </summary>
Public Class FormActionSetUp1

End Class
