Public Class GeneralResponse
    Public Property Success As Boolean
    Public Property ExceptionCode As ExceptionCode
    Public Property ExceptionMessage As String
End Class

''' <summary>
''' The client's outcome codes: the service's codes with the same numbers first, then the client's
''' own and the service codes that only the client names.
''' </summary>
Public Enum ExceptionCode
    OK
    LicenseKeyNotFound
    LicenseKeyAlreadyActivated
    InstallationIdAlreadyActivated
    MaxInstallationsReached
    LicenseExpired
    MaintennanceExpired
    InstallationIdNotRegistered
    UnexpectedException
    ServiceException
    FileException
    InitializtionException
    NotInitialized
    FileProtectionFailure
    UnhandledHttpError
    LicenseTooNew
    ProductNotActivated
    ActivationExpired
End Enum
