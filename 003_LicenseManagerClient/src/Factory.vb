''' <summary>
''' Gives callers the licence client; each call returns a new LicenseClientREST.
''' </summary>
Public Class Factory
    Public Shared Function GetLicenseClient() As ILicenseClient
        Return New LicenseClientREST()
    End Function
End Class
