''' <summary>
''' Request and reply bodies of the licence service (ILicenseService), sent as JSON by the client.
''' </summary>
Public Class LicenseData
    Public Property ProductCode As String
    Public Property InstallationId As String
    Public Property LicenseKey As String
    Public Property InstalledVersion As String
End Class

Public Class LicenceActivationData
    Public Property LicenseData As LicenseData
    Public Property UserName As String
    Public Property Email As String
    Public Property PlatformCode As String
End Class

''' <summary>
''' On success LicenseDataXML holds the licence (LicenseFileContent as DataContractSerializer XML)
''' and Signature the Base64 signature over its UTF-16 bytes.
''' </summary>
Public Class LicenseResponse
    Public Property Success As Boolean
    Public Property ExceptionCode As ExceptionCode
    Public Property ExceptionMessage As String
    Public Property LicenseDataXML As String
    Public Property Signature As String
End Class

''' <summary>
''' The service's copy of the client's ProductInformation (this library cannot reference the client).
''' </summary>
Public Class ProductInformation
    Public Property ProductName As String
    Public Property Attributes As IEnumerable(Of Object)
    Public Property Features As IEnumerable(Of Object)
    Public Property Versions As IEnumerable(Of Object)
End Class

''' <summary>
''' The licence as stored in the signed licence file. Status codes: ACTIVE, BLOCKED, EXPIRED,
''' INACTIVE, NEW.
''' </summary>
Public Class LicenseFileContent
    Public Property LicenseKey As String
    Public Property LicenseStatusCode As String
    Public Property LicenseStatusDescription As String
    Public Property LicenseTypeCode As String
    Public Property LicenseTypeDescription As String
    Public Property UserName As String
    Public Property Email As String
    Public Property Customer As String
    Public Property InstallationID As String
    Public Property PlatformCode As String
    Public Property ProductCode As String
    Public Property ValidTo As Date
    Public Property MaintennanceTo As Date
    Public Property ActivationDate As Date?
    Public Property DeActivationDate As Date?
    Public Property LastValidation As Date?
    Public Property LicenseFeatures As List(Of LicenseFeatureExt)
    Public Property ProductAttributes As List(Of ProductAttributeExt)
End Class

Public Class LicenseFeatureExt
    Public Property FeatureCode As String
End Class
