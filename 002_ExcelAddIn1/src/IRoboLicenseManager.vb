''' <summary>
''' License manager contract: read-only state (status, key, days left, licensed, update allowed),
''' async activation and deactivation that return strings, and lookups of licence info, attributes
''' and product features. InitAsync is declared as a separate awaitable step, and RoboLicenseStatus
''' lists the values LicenseStatus can report.
''' </summary>
Public Interface IRoboLicenseManager

    ReadOnly Property DaysRemaining As Integer

    ReadOnly Property IsLicensed As Boolean

    ReadOnly Property IsUpdateAllowed As Boolean

    ReadOnly Property LicenseKey As String

    ReadOnly Property LicenseStatus As RoboLicenseStatus

    Function ActivateAsync(ByVal licenseKey As String, ByVal Name As String, ByVal Email As String) As Task(Of String)

    Function GetUpdateURLAsync() As Task(Of String)

    Function DeactivateAsync() As Task(Of String)

    Function GetLicenceInfo() As Dictionary(Of String, String)

    Function GetLicenceInfoAll() As Dictionary(Of String, String)

    Function IsProductFeature(ByVal identifier As String) As Boolean

    Function InitAsync() As Task

    Function GetAttributeValue(ByVal Attribute As String) As String

    Sub CheckForUpdate()

    Sub GetConnectionFile(Optional ByVal Silent As Boolean = False)

End Interface

Public Enum RoboLicenseStatus
    Active
    NotActive
    Expired
    TrialPeriod
    NotValidForInstalledVersion
End Enum
