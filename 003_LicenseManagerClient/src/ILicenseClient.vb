' Declares what a license client offers: setup, either blocking or as a task, from a product code,
' service URL, shared key and API key, plus task-returning calls that activate with a license key,
' deactivate, read product information and read an update URL. Only signatures appear here, so the
' order of calls and the failure behaviour depend on the implementing class.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports LicenseManager.Common.External

Public Interface ILicenseClient
    ReadOnly Property License As LicenseFileContent
    ReadOnly Property IsInitialized As Boolean
    Sub ResetHttpClient()

    ''' <summary>
    ''' The optional version and license file location and file names default to Nothing, so callers
    ''' can pass only the four required strings; InitAsync takes the same parameter list.
    ''' </summary>
    Sub Init(ProductCode As String,
              URL As String,
              SharedKey As String,
              ApiKey As String,
              Optional ProductVersion As String = Nothing,
              Optional LicenseFileLocation As String = Nothing,
              Optional LicenseInfoFileName As String = Nothing,
              Optional LicenseSignatureFileName As String = Nothing)

    Function InitAsync(
                        ProductCode As String,
                        URL As String,
                        SharedKey As String,
                        ApiKey As String,
                        Optional ProductVersion As String = Nothing,
                        Optional LicenseFileLocation As String = Nothing,
                        Optional LicenseInfoFileName As String = Nothing,
                        Optional LicenseSignatureFileName As String = Nothing
                  ) As Threading.Tasks.Task

    Function ActivateAsync(LicenseKey As String,
                      Optional UserName As String = Nothing,
                      Optional Email As String = Nothing) As Threading.Tasks.Task(Of GeneralResponse)

    Function DeactivateAsync() As Threading.Tasks.Task(Of GeneralResponse)

    Function GetProductAsync() As Threading.Tasks.Task(Of ProductInformation)

    Function GetUpdateURLAsync() As Threading.Tasks.Task(Of String)
End Interface
