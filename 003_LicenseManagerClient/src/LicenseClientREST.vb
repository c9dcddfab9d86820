' Client side of a license service: it keeps two local files, a license XML document and a base64
' signature over it, in a per-product folder, and exposes the verified, deserialized license
' through License. InitAsync must finish before the other public calls, which poll the initialized
' flag for about ten seconds and then give up. Activation, deactivation and the start-up update
' all post LicenseData as JSON through ApiHelper.ApiClient and write the returned XML and
' signature to disk. License is reloaded from those files only after ValidateSignature accepts the
' pair. Product details and the update URL are fetched without touching the files.
Imports System.IO
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.Serialization
Imports LicenseManager.Common.External

Public Class LicenseClientREST
    Implements ILicenseClient

    Private _productCode As String
    Private _licenseFileLocation As String
    Private _licenseInfoFileName As String
    Private _licenseSignatureFileName As String
    Private _productVersion As String
    ''' <summary>
    ''' Cleared at the start of InitAsync and set only at its very end, so WaitForInitialization
    ''' keeps callers waiting while a (re)initialization runs; it stays False if InitAsync throws
    ''' part way.
    ''' </summary>
    Private _isInitialized As Boolean = False
    ''' <summary>
    ''' Filled from FingerPrint.GetValueAsync during InitAsync and sent as
    ''' LicenseData.InstallationId in every server request.
    ''' </summary>
    Private _installationId As String
    ''' <summary>
    ''' Holds the last license that passed ValidateSignature and deserialized; Nothing when no valid
    ''' local files exist. It is replaced as a whole object and never modified in place.
    ''' </summary>
    Private _License As LicenseFileContent

    Public ReadOnly Property IsInitialized As Boolean Implements ILicenseClient.IsInitialized
        Get
            Return _isInitialized
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until InitAsync has stored a value.
    ''' </summary>
    Private ReadOnly Property InstallationId
        Get
            If _installationId Is Nothing Then
                Return Nothing
            Else
                SyncLock _installationId
                    Return _installationId
                End SyncLock
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing until a signed license file has been verified and read. Callers must check for
    ''' Nothing, since initialization can succeed without any license.
    ''' </summary>
    Public ReadOnly Property License As LicenseFileContent Implements ILicenseClient.License
        Get
            If _License Is Nothing Then
                Return Nothing
            Else
                SyncLock _License
                    Return _License
                End SyncLock
            End If
        End Get
    End Property

    ''' <summary>
    ''' The request methods dereference ApiHelper.ApiClient directly, so while it is Nothing they
    ''' fail and report that through their own catch blocks: ActivateAsync and DeactivateAsync
    ''' return Success False, GetProductAsync throws and GetUpdateURLAsync returns Nothing.
    ''' </summary>
    Public Sub ResetHttpClient() Implements ILicenseClient.ResetHttpClient
        ApiHelper.ApiClient = Nothing
    End Sub

    Public Sub Init(ProductCode As String, URL As String, SharedKey As String, ApiKey As String, Optional ProductVersion As String = Nothing, Optional LicenseFileLocation As String = Nothing, Optional LicenseInfoFileName As String = Nothing, Optional LicenseSignatureFileName As String = Nothing) Implements ILicenseClient.Init
        ' Blocks the calling thread until InitAsync completes; its exceptions reach the caller
        ' wrapped in an AggregateException by Task.Wait.
        InitAsync(ProductCode, URL, SharedKey, ApiKey, ProductVersion, LicenseFileLocation, LicenseInfoFileName, LicenseSignatureFileName).Wait()
    End Sub

    ''' <summary>
    ''' Polls every 500 ms up to 20 times, about ten seconds in all. If the flag is still False
    ''' after the twentieth sleep, it throws, and each caller turns that into its own failure
    ''' result.
    ''' </summary>
    Private Sub WaitForInitialization()
        Dim i As Integer

        If _isInitialized = False Then
            For i = 1 To 20
                Threading.Thread.Sleep(500)
                If _isInitialized = True Then
                    Exit For
                End If
                If i = 20 Then
                    Throw New ApplicationException("Not initialized")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' File.WriteAllText overwrites any existing file and throws if the folder chosen in InitAsync
    ''' no longer exists.
    ''' </summary>
    Private Sub WriteLicenseInfoFile(Content As String)
        File.WriteAllText(_licenseInfoFileName, Content)
    End Sub

    Private Sub WriteLicenseSignatureFile(Content As String)
        File.WriteAllText(_licenseSignatureFileName, Content)
    End Sub

    ''' <summary>
    ''' File.Delete does nothing when a file is already missing, so this can run even if only one of
    ''' the pair exists.
    ''' </summary>
    Private Sub RemoveLicenseFiles()
        File.Delete(_licenseInfoFileName)
        File.Delete(_licenseSignatureFileName)
    End Sub

    ''' <summary>
    ''' The extra known types let the serializer accept ProductAttributeExt and LicenseFeatureExt
    ''' objects inside LicenseFileContent. Any read or parse failure becomes one generic
    ''' ApplicationException without the original message.
    ''' </summary>
    Public Function ReadLicenseFile() As LicenseFileContent
        Dim licenseInfo As LicenseFileContent = Nothing
        Dim reader As System.Runtime.Serialization.DataContractSerializer
        Dim types As Type() = New Type() {GetType(ProductAttributeExt), GetType(LicenseFeatureExt)}

        Try
            reader = New DataContractSerializer(GetType(LicenseFileContent), types)

            Using fs As FileStream = File.OpenRead(_licenseInfoFileName)
                licenseInfo = reader.ReadObject(fs)
            End Using
        Catch ex As Exception
            Throw New ApplicationException("Failed to read License file")
        End Try

        Return licenseInfo
    End Function

    ''' <summary>
    ''' The signature covers the UTF-16 (Encoding.Unicode) bytes of the XML text as read back, so
    ''' the stored text must match what the server signed character for character. A missing file or
    ''' non-base64 signature text throws here rather than returning False.
    ''' </summary>
    Private Function ValidateSignature() As Boolean
        Dim signer As BouncySigner = New BouncySigner
        Dim licenseXml As String
        Dim signature As String
        Dim dataBytes As Byte()
        Dim signatureBytes As Byte()

        licenseXml = File.ReadAllText(_licenseInfoFileName)
        signature = File.ReadAllText(_licenseSignatureFileName)

        dataBytes = System.Text.Encoding.Unicode.GetBytes(licenseXml)

        signatureBytes = Convert.FromBase64String(signature)

        ' The fixed key string embedded here is the only key the signature is checked against.
        Return signer.VerifySignature(dataBytes, signatureBytes, "MFkwEwYHKoZIzj0CAQYIKoZIzj0DAQcDQgAEYGdYpXJSlcqvd/koMNCLc8smUZi6PiqGnCDpTe/eHSOrmwHGzOntMTiIvt5M4nM1ZEQjlhCm1vyyv9tqeexeug==")
    End Function

    Public Async Function InitAsync(ProductCode As String, URL As String, SharedKey As String, ApiKey As String, Optional ProductVersion As String = Nothing, Optional LicenseFileLocation As String = Nothing, Optional LicenseInfoFileName As String = Nothing, Optional LicenseSignatureFileName As String = Nothing) As Task Implements ILicenseClient.InitAsync
        Dim InstallationId As String

        ' Reset first so calls that arrive during a re-initialization wait instead of using
        ' half-updated fields.
        _isInitialized = False
        _productCode = ProductCode

        Try
            ' Blank version falls back to the file version of the assembly containing this code
            ' (GetExecutingAssembly), not of the host application.
            If String.IsNullOrWhiteSpace(ProductVersion) Then
                Dim FileVersionInfo As FileVersionInfo
                FileVersionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
                _productVersion = FileVersionInfo.FileVersion
            Else
                _productVersion = ProductVersion
            End If
        Catch ex As Exception
            Throw New ApplicationException($"Failed to get ProductVersion. {ex.Message}")
        End Try

        Try
            ' Without a location, the default is a fixed folder under the roaming application-data
            ' path plus "License_" and the product code, e.g. product "ABC" gives ...\License_ABC.
            ' Each level is created if absent. A caller-supplied folder must already exist, or the
            ' IOException below is wrapped and thrown.
            If String.IsNullOrWhiteSpace(LicenseFileLocation) Then
                LicenseFileLocation = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Elnebex")
                If Not Directory.Exists(LicenseFileLocation) Then
                    Directory.CreateDirectory(LicenseFileLocation)
                End If
                LicenseFileLocation = Path.Combine(LicenseFileLocation, "License_" & ProductCode)
                If Not Directory.Exists(LicenseFileLocation) Then
                    Directory.CreateDirectory(LicenseFileLocation)
                End If
                _licenseFileLocation = LicenseFileLocation
            ElseIf Directory.Exists(LicenseFileLocation) Then
                _licenseFileLocation = LicenseFileLocation
            Else
                Throw New IOException("Invalid LicenseFileLocation.")
            End If

            If String.IsNullOrWhiteSpace(LicenseInfoFileName) Then
                LicenseInfoFileName = "licenseinfo.xml"
            End If
            ' Path.Combine returns the file name unchanged when it is already an absolute path, so
            ' callers can place either file outside the folder.
            _licenseInfoFileName = Path.Combine(_licenseFileLocation, LicenseInfoFileName)

            If String.IsNullOrWhiteSpace(LicenseSignatureFileName) Then
                LicenseSignatureFileName = "license.lic"
            End If
            _licenseSignatureFileName = Path.Combine(_licenseFileLocation, LicenseSignatureFileName)

        Catch ex As Exception
            Throw New ApplicationException($"Failed to set File or Folder names. {ex.Message}")
        End Try

        Try
            ApiHelper.InitClient(URL, ProductCode, SharedKey, ApiKey)
        Catch ex As Exception
            Throw New ApplicationException($"Failed to initialize API client. {ex.Message}")
        End Try

        ' Drops any license from an earlier Init so a failed reload below leaves License as
        ' Nothing rather than stale.
        If _License IsNot Nothing Then
            SyncLock _License
                _License = Nothing
            End SyncLock
        End If

        InstallationId = Await FingerPrint.GetValueAsync

        If _installationId Is Nothing Then
            _installationId = InstallationId
        Else
            SyncLock _installationId
                _installationId = InstallationId
            End SyncLock
        End If

        ' Only when both files exist is a local license considered. A False signature check leaves
        ' _License at Nothing without raising anything.
        If File.Exists(_licenseInfoFileName) And File.Exists(_licenseSignatureFileName) Then
            Try
                If ValidateSignature() Then
                    Dim tempLicense As LicenseFileContent
                    Dim LicenseKey
                    tempLicense = ReadLicenseFile()
                    ' The key is taken from the verified local file before _License can be
                    ' replaced, and it is what the server update is asked about.
                    LicenseKey = tempLicense.LicenseKey.Clone
                    If _License IsNot Nothing Then
                        SyncLock _License
                            _License = tempLicense
                        End SyncLock
                    Else
                        _License = tempLicense
                    End If

                    ' The server refresh is best effort: any failure, including being offline, is
                    ' swallowed and the locally verified license stays in _License.
                    Try
                        'Get License Info from Server
                        Dim response As GeneralResponse
                        response = Await UpdateLicenseAsync(LicenseKey)
                        ' UpdateLicenseAsync writes new files without checking them, so they are
                        ' validated again here before being loaded. When the update deleted the
                        ' files, ValidateSignature throws, the catch below swallows it, and
                        ' _License keeps the copy loaded above.
                        If response.Success AndAlso ValidateSignature() Then
                            Dim tempLicense1 As LicenseFileContent
                            tempLicense1 = ReadLicenseFile()
                            SyncLock _License
                                _License = tempLicense1
                            End SyncLock
                        End If
                    Catch ex As Exception
                        'Forget it. Use licensefile in local storage
                    End Try
                End If
            Catch ex As Exception
                ' Reached when the signature check or reading the local file throws.
                If _License IsNot Nothing Then
                    SyncLock _License
                        _License = Nothing
                    End SyncLock
                End If
            End Try
        End If

        ' Marks readiness, not licensing: it is set even when no license was found or loaded.
        _isInitialized = True
    End Function

    Public Async Function ActivateAsync(LicenseKey As String, Optional UserName As String = Nothing, Optional Email As String = Nothing) As Task(Of GeneralResponse) Implements ILicenseClient.ActivateAsync
        Dim Response As New GeneralResponse

        Try
            ' Failure here becomes a NotInitialized result instead of an exception.
            WaitForInitialization()
        Catch ex As Exception
            Response.Success = False
            Response.ExceptionMessage = "License Client not Initialized"
            Response.ExceptionCode = ExceptionCode.NotInitialized
            Return Response
        End Try

        Try
            Dim PlatformCode As String

            ' The code reflects the bitness of the running process, so a 32-bit process on a
            ' 64-bit OS reports "x86".
            If Environment.Is64BitProcess Then
                PlatformCode = "x64"
            Else
                PlatformCode = "x86"
            End If

            Dim LicenseData As New LicenseData With {.ProductCode = _productCode,
                                                         .InstallationId = _installationId,
                                                         .LicenseKey = LicenseKey,
                                                         .InstalledVersion = _productVersion}

            Dim LicenceActivationData As New LicenceActivationData With {.Email = Email,
                                                                            .LicenseData = LicenseData,
                                                                            .PlatformCode = PlatformCode,
                                                                            .UserName = UserName}

            ' The response body is deserialized as LicenseResponse only for 2xx status codes;
            ' other codes go to the Else branch.
            Using httpResponse As HttpResponseMessage = Await ApiHelper.ApiClient.PostAsync("api/License/Activate", New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(LicenceActivationData), System.Text.Encoding.UTF8, "application/json"))
                Dim Result As LicenseResponse

                If httpResponse.IsSuccessStatusCode Then
                    Result = httpResponse.Content.ReadAsAsync(Of LicenseResponse)().Result
                    ' When the server refuses, nothing is written and the server's code and
                    ' message are passed back unchanged.
                    If Result.Success Then
                        Try
                            ' Both files are overwritten before the signature is checked, so a
                            ' failed check leaves the new files on disk while _License keeps its
                            ' previous value.
                            WriteLicenseInfoFile(Result.LicenseDataXML)
                            WriteLicenseSignatureFile(Result.Signature)
                            If Not ValidateSignature() Then
                                Throw New ApplicationException("Invalid license signature")
                            End If
                            Dim tempLicense As LicenseFileContent
                            tempLicense = ReadLicenseFile()
                            If _License IsNot Nothing Then
                                SyncLock _License
                                    _License = tempLicense
                                End SyncLock
                            Else
                                _License = tempLicense
                            End If
                        Catch ex As Exception
                            ' The code is set before rethrowing; the outer catch only overwrites
                            ' Success and ExceptionMessage, so the caller still sees
                            ' FileProtectionFailure.
                            Response.ExceptionCode = ExceptionCode.FileProtectionFailure
                            Throw New ApplicationException(ex.Message)
                        End Try
                    End If
                    With Response
                        .Success = Result.Success
                        .ExceptionCode = CInt(Result.ExceptionCode)
                        .ExceptionMessage = Result.ExceptionMessage
                    End With
                    Return Response
                Else
                    ' Non-success HTTP status: the code stays UnhandledHttpError and the reason
                    ' phrase becomes the message through the outer catch.
                    Response.ExceptionCode = ExceptionCode.UnhandledHttpError
                    Throw New ApplicationException(httpResponse.ReasonPhrase)
                End If
            End Using
        Catch ex As Exception
            Response.Success = False
            Response.ExceptionMessage = ex.Message
            Return Response
        End Try

    End Function

    Public Async Function DeactivateAsync() As Task(Of GeneralResponse) Implements ILicenseClient.DeactivateAsync
        Dim Response As New GeneralResponse

        Try
            WaitForInitialization()
        Catch ex As Exception
            Response.Success = False
            Response.ExceptionMessage = "License Client not Initialized"
            Response.ExceptionCode = ExceptionCode.NotInitialized
            Return Response
        End Try

        Try
            ' License.LicenseKey needs a loaded license; if License is Nothing, the
            ' NullReferenceException lands in the outer catch and is returned as Success False
            ' with its default code.
            Dim LicenseData As New LicenseData With {.ProductCode = _productCode,
                                                         .InstallationId = _installationId,
                                                         .LicenseKey = License.LicenseKey,
                                                         .InstalledVersion = _productVersion}

            Using httpResponse As HttpResponseMessage = Await ApiHelper.ApiClient.PostAsync("api/License/Deactivate", New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(LicenseData), System.Text.Encoding.UTF8, "application/json"))
                Dim Result As LicenseResponse

                If httpResponse.IsSuccessStatusCode Then
                    Result = httpResponse.Content.ReadAsAsync(Of LicenseResponse)().Result
                    ' The deactivation reply carries new license data that replaces the local
                    ' files and License through the same write-validate-reload sequence as
                    ' activation.
                    If Result.Success Then
                        Try
                            WriteLicenseInfoFile(Result.LicenseDataXML)
                            WriteLicenseSignatureFile(Result.Signature)
                            If Not ValidateSignature() Then
                                Throw New ApplicationException("Invalid license signature")
                            End If
                            Dim tempLicense As LicenseFileContent
                            tempLicense = ReadLicenseFile()
                            If _License IsNot Nothing Then
                                SyncLock _License
                                    _License = tempLicense
                                End SyncLock
                            Else
                                _License = tempLicense
                            End If
                        Catch ex As Exception
                            Response.ExceptionCode = ExceptionCode.FileProtectionFailure
                            Throw New ApplicationException(ex.Message)
                        End Try
                    End If
                    With Response
                        .Success = Result.Success
                        .ExceptionCode = CInt(Result.ExceptionCode)
                        .ExceptionMessage = Result.ExceptionMessage
                    End With
                    Return Response
                Else
                    Response.ExceptionCode = ExceptionCode.UnhandledHttpError
                    Throw New ApplicationException(httpResponse.ReasonPhrase)
                End If
            End Using
        Catch ex As Exception
            Response.Success = False
            Response.ExceptionMessage = ex.Message
            Return Response
        End Try
    End Function


    ''' <summary>
    ''' Unlike the other calls, this one reports failures by throwing, including the timeout from
    ''' WaitForInitialization.
    ''' </summary>
    Public Async Function GetProductAsync() As Task(Of ProductInformation) Implements ILicenseClient.GetProductAsync
        Try
            WaitForInitialization()
        Catch ex As Exception
            Throw ex
        End Try

        Try

            Using httpResponse As HttpResponseMessage = Await ApiHelper.ApiClient.GetAsync($"api/Product/{_productCode}")

                If httpResponse.IsSuccessStatusCode Then
                    Return httpResponse.Content.ReadAsAsync(Of ProductInformation)().Result
                Else
                    Throw New ApplicationException(httpResponse.ReasonPhrase)
                End If

            End Using
        Catch ex As Exception
            ' Every failure, HTTP or otherwise, is rethrown as an ApplicationException carrying
            ' only the message.
            Throw New ApplicationException(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Used only by InitAsync. It writes the returned files but leaves signature checking and
    ''' reloading to the caller.
    ''' </summary>
    Private Async Function UpdateLicenseAsync(LicenseKey As String) As Task(Of GeneralResponse)
        Dim Response As New GeneralResponse

        Try
            Dim LicenseData As New LicenseData With {.ProductCode = _productCode,
                                                         .InstallationId = _installationId,
                                                         .LicenseKey = LicenseKey,
                                                         .InstalledVersion = _productVersion}

            Using httpResponse As HttpResponseMessage = Await ApiHelper.ApiClient.PostAsync("api/License/Update", New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(LicenseData), System.Text.Encoding.UTF8, "application/json"))
                Dim Result As LicenseResponse

                If httpResponse.IsSuccessStatusCode Then
                    Result = httpResponse.Content.ReadAsAsync(Of LicenseResponse)().Result
                    If Result.Success Then
                        Try
                            WriteLicenseInfoFile(Result.LicenseDataXML)
                            WriteLicenseSignatureFile(Result.Signature)
                        Catch ex As Exception
                            Response.ExceptionCode = ExceptionCode.FileProtectionFailure
                            Throw New ApplicationException(ex.Message)
                        End Try
                    ElseIf Result.ExceptionCode = ExceptionCode.LicenseTooNew Or
                            Result.ExceptionCode = ExceptionCode.ProductNotActivated Or
                            Result.ExceptionCode = ExceptionCode.ActivationExpired Then
                        Try
                            RemoveLicenseFiles()
                            With Response
                                ' In this branch Result.Success is False, so the response reports
                                ' Success True while carrying the server's code and message.
                                .Success = Not Result.Success
                                .ExceptionCode = CInt(Result.ExceptionCode)
                                .ExceptionMessage = Result.ExceptionMessage
                            End With
                            Return Response
                        Catch ex As Exception
                            Throw New ApplicationException(ex.Message)
                        End Try
                    End If
                    With Response
                        .Success = Result.Success
                        .ExceptionCode = CInt(Result.ExceptionCode)
                        .ExceptionMessage = Result.ExceptionMessage
                    End With
                    Return Response
                Else
                    Response.ExceptionCode = ExceptionCode.UnhandledHttpError
                    Throw New ApplicationException(httpResponse.ReasonPhrase)
                End If
            End Using
        Catch ex As Exception
            ' ExceptionCode keeps any value set before the throw (FileProtectionFailure or
            ' UnhandledHttpError); other failures keep the default.
            Response.Success = False
            Response.ExceptionMessage = ex.Message
            Return Response
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing for every failure: not initialized, no loaded license (License.LicenseKey
    ''' throws), a non-success status or a read error.
    ''' </summary>
    Public Async Function GetUpdateURLAsync() As Task(Of String) Implements ILicenseClient.GetUpdateURLAsync
        Try
            WaitForInitialization()
        Catch ex As Exception
            Return Nothing
        End Try

        Try

            Dim LicenseData As New LicenseData With {.ProductCode = _productCode,
                                                         .InstallationId = _installationId,
                                                         .LicenseKey = License.LicenseKey,
                                                         .InstalledVersion = _productVersion}

            Using httpResponse As HttpResponseMessage = Await ApiHelper.ApiClient.PostAsync("api/License/GetUpdateURL", New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(LicenseData), System.Text.Encoding.UTF8, "application/json"))
                If httpResponse.IsSuccessStatusCode Then
                    ' The body is read as a JSON string value.
                    Return httpResponse.Content.ReadAsAsync(Of String)().Result
                Else
                    Return Nothing
                End If
            End Using


        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
