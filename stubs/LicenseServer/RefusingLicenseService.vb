' Stand-in for the licence service behind LicenseClientREST: it knows no licence key, so it refuses
' every request. It never makes a key, a signed licence or a private key.
Imports LicenseManager.Common.External

Public Class RefusingLicenseService
    Implements ILicenseService

    Private Shared Function Refusal() As LicenseResponse
        Return New LicenseResponse With {.Success = False,
                                         .ExceptionCode = ExceptionCode.LicenseKeyNotFound,
                                         .ExceptionMessage = "License key not found"}
    End Function

    Public Function Activate(ActivationData As LicenceActivationData) As LicenseResponse Implements ILicenseService.Activate
        Return Refusal()
    End Function

    Public Function Deactivate(LicenseData As LicenseData) As LicenseResponse Implements ILicenseService.Deactivate
        Return Refusal()
    End Function

    Public Function Update(LicenseData As LicenseData) As LicenseResponse Implements ILicenseService.Update
        Return Refusal()
    End Function

    ''' <summary>
    ''' No product is known: Nothing, which the server answers with 404.
    ''' </summary>
    Public Function GetProduct(ProductCode As String) As ProductInformation Implements ILicenseService.GetProduct
        Return Nothing
    End Function
End Class
