' Wraps a license client to answer the add-in's licensing questions and to drive connection
' downloads, activation and software updates. InitAsync must finish first, because it creates
' Client and every other member reads Client.License, so calling them earlier throws a
' NullReferenceException. A missing License record means no license, and status properties grant
' access only for status code ACTIVE with an end date still in the future. GetConnectionFile uses
' IsLicensed and LicenseKey to fetch a per-license connection file, then fills in missing SAP user
' and language through prompts. Server calls are bounded by timeouts of 3 seconds for the update
' check and 50 seconds for activation.
Imports LicenseManager.Common.External
Imports LicenseManager.Client
Public Class RoboLicenseManager
    Implements IRoboLicenseManager
    ''' <summary>
    ''' Assigned only in InitAsync; every member below reaches the license record through this
    ''' field.
    ''' </summary>
    Private Client As ILicenseClient

    ''' <summary>
    ''' Waits up to 3 seconds for the update URL; if the lookup is still running after that, the
    ''' whole check is skipped without any message.
    ''' </summary>
    Public Sub CheckForUpdate() Implements IRoboLicenseManager.CheckForUpdate
        Dim updateUrlt = GetUpdateURLAsync()
        ' If the lookup has faulted, Wait rethrows its error as an AggregateException to the
        ' caller of CheckForUpdate.
        updateUrlt.Wait(3000)
        If updateUrlt.IsCompleted Then
            Dim updateUrl = updateUrlt.Result
            If Not String.IsNullOrWhiteSpace(updateUrl) Then
                Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
                Dim installedVersion As System.Version = New System.Version(versionInfo.FileVersion)

                AutoUpdaterDotNET.AutoUpdater.InstalledVersion = installedVersion
                ' Runs the AutoUpdater check synchronously rather than in the background,
                ' comparing the server's version against the installed file version set above.
                AutoUpdaterDotNET.AutoUpdater.Synchronous = True
                AutoUpdaterDotNET.AutoUpdater.Start(updateUrl, System.Reflection.Assembly.GetExecutingAssembly())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Downloads the license's connection XML into the add-in's connection file, reloads the SAP
    ''' destination setup, then prompts once for a user name and a logon language when no connection
    ''' has one. Silent hides only the unlicensed and download-failure messages; the success message
    ''' and the prompts still appear.
    ''' </summary>
    Public Sub GetConnectionFile(Optional Silent As Boolean = False) Implements IRoboLicenseManager.GetConnectionFile
        If Not IsLicensed Then
            If Not Silent Then
                MsgBox("You don't have a valid license. Please register your license key first", MsgBoxStyle.Information, "RoboTransact")
            End If

            Exit Sub
        End If

        Try
            Dim wc As New Net.WebClient
            'Order matters, need to set the protocols first
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            'Now set DefaultConective...
            System.Net.ServicePointManager.DefaultConnectionLimit = 9999
            ' The first 9 characters of the license key pick the server folder; for a key
            ' ABCDEFGHIJKL the folder is ABCDEFGHI, and Left returns the whole key when it is
            ' shorter.
            Dim sourceUrl As String = "https://install.example/connections/" & Left(LicenseKey, 9) & "/Connections.xml"
            Dim targetFile As String = Globals.ThisAddIn.ConnectionFileName
            ' DownloadFile overwrites any existing target file; a network or file error jumps to
            ' the Catch and ends the method before the setup is reloaded.
            wc.DownloadFile(sourceUrl, targetFile)
        Catch ex As Exception
            If Not Silent Then
                MsgBox("No connection setup found for your registered license", MsgBoxStyle.Information, "RoboTransact")
            End If
            Exit Sub
        End Try

        MsgBox("Connection setting found and updated successfully", MsgBoxStyle.OkOnly, "RoboTransact")
        ' Reloading must follow the download so that the checks below see the newly fetched
        ' connections.
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ReloadSetup()

        If Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections IsNot Nothing Then
            If Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections.Count > 0 Then
                'Check if user name is set
                Dim AnythingSetUser As Boolean = True
                ' AnythingSetUser starts True and turns False once any connection has a non-blank
                ' user name, so the prompt fires only when every connection lacks one.
                For Each kvp As KeyValuePair(Of String, Connection) In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections
                    If Not String.IsNullOrWhiteSpace(kvp.Value.UserName) Then
                        AnythingSetUser = False
                    End If
                Next

                If AnythingSetUser Then
                    ' Cancelling the InputBox returns an empty string, and that empty value is
                    ' then written to every connection and saved.
                    Dim vUserN As String = InputBox("Enter your SAP user name", "RoboTransact initial setup").ToUpper
                    For Each kvp As KeyValuePair(Of String, Connection) In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections
                        kvp.Value.UserName = vUserN.ToUpper
                    Next

                    Globals.ThisAddIn.SAPDestinationConfigurationNETCon.SaveSetup()
                End If

                'Check if language is set
                Dim AnythingSetLang As Boolean = True
                ' Same scan as for the user name: one connection with a non-blank language is
                ' enough to skip the language prompt.
                For Each kvp As KeyValuePair(Of String, Connection) In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections
                    If Not String.IsNullOrWhiteSpace(kvp.Value.Language) Then
                        AnythingSetLang = False
                    End If
                Next

                If AnythingSetLang Then
                    Dim vUserN As String = InputBox("Enter your preferred logon language (example: EN, NO, SV or DA", "RoboTransact initial setup").ToUpper
                    For Each kvp As KeyValuePair(Of String, Connection) In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections
                        ' Only a two-letter entry such as EN is stored; any other length leaves
                        ' every language unchanged, although SaveSetup still runs afterwards.
                        If Len(vUserN) = 2 Then
                            kvp.Value.Language = vUserN.ToUpper
                        End If
                    Next

                    Globals.ThisAddIn.SAPDestinationConfigurationNETCon.SaveSetup()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Counts whole days from today until ValidTo, only for status ACTIVE, and floors the result at
    ''' 0: a ValidTo ten days ahead gives 10, while today or a past date gives 0.
    ''' </summary>
    Public ReadOnly Property DaysRemaining As Integer Implements IRoboLicenseManager.DaysRemaining
        Get
            If Client.License Is Nothing Then
                Return 0
            End If

            If Client.License.LicenseStatusCode = "ACTIVE" Then
                Dim diff = (Client.License.ValidTo - Date.Today).Days
                Return If(diff > 0, diff, 0)
            End If

            Return 0
        End Get
    End Property

    Public ReadOnly Property IsLicensed As Boolean Implements IRoboLicenseManager.IsLicensed
        Get
            If Client.License Is Nothing Then
                Return False
            End If
            ' Rests entirely on DaysRemaining, so an ACTIVE license whose ValidTo is today already
            ' counts as unlicensed.
            Return DaysRemaining > 0
        End Get
    End Property

    Public ReadOnly Property IsUpdateAllowed As Boolean Implements IRoboLicenseManager.IsUpdateAllowed
        Get
            If Client.License Is Nothing Then
                Return False
            End If
            If Client.License.LicenseStatusCode = "ACTIVE" Then
                ' Uses the maintenance end date instead of ValidTo, so update rights and the
                ' license itself can end on different days.
                Dim diff = (Client.License.MaintennanceTo - Date.Today).Days
                Return If(diff > 0, True, False)
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property LicenseKey As String Implements IRoboLicenseManager.LicenseKey
        Get
            ' Returns an empty string without a license; GetConnectionFile only builds its
            ' download path from this key after IsLicensed has passed.
            If Client.License Is Nothing Then
                Return String.Empty
            End If
            Return Client.License.LicenseKey
        End Get
    End Property

    Public ReadOnly Property LicenseStatus As RoboLicenseStatus Implements IRoboLicenseManager.LicenseStatus
        Get
            If Client.License Is Nothing Then
                Return RoboLicenseStatus.NotActive
            End If
            ' Maps the server's status code onto three enum values: ACTIVE past its ValidTo
            ' reports Expired, EXPIRED reports Expired, and BLOCKED, INACTIVE, NEW and any unknown
            ' code all become NotActive.
            Select Case Client.License.LicenseStatusCode
                Case "ACTIVE"
                    Return If(DaysRemaining > 0, RoboLicenseStatus.Active, RoboLicenseStatus.Expired)
                Case "BLOCKED"
                    Return RoboLicenseStatus.NotActive
                Case "EXPIRED"
                    Return RoboLicenseStatus.Expired
                Case "INACTIVE"
                    Return RoboLicenseStatus.NotActive
                Case "NEW"
                    Return RoboLicenseStatus.NotActive
                Case Else
                    Return RoboLicenseStatus.NotActive
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns a new dictionary on each call, empty without a license, so callers may add entries
    ''' to it, as GetLicenceInfoAll does.
    ''' </summary>
    Public Function GetLicenceInfo() As Dictionary(Of String, String) Implements IRoboLicenseManager.GetLicenceInfo
        If Client.License Is Nothing Then
            Return New Dictionary(Of String, String)
        End If

        Dim result As New Dictionary(Of String, String)

        With Client.License
            result.Add("User Name", .UserName)
            result.Add("User Email", .Email)
            result.Add("Company name", .Customer)
            result.Add("Status", .LicenseStatusDescription)
            result.Add("Activation date", .ActivationDate.ToString)
            result.Add("Deactivation date", .DeActivationDate.ToString)
            result.Add("License valid until", .ValidTo.ToString)
            result.Add("Software updates until", .MaintennanceTo.ToString)
            result.Add("Last license validation", .LastValidation.ToString)
            result.Add("License type", .LicenseTypeDescription)
            result.Add("License key", .LicenseKey)
            result.Add("Installation ID", .InstallationID)
        End With

        Return result
    End Function

    Public Function GetLicenceInfoAll() As Dictionary(Of String, String) Implements IRoboLicenseManager.GetLicenceInfoAll
        If Client.License Is Nothing Then
            Return New Dictionary(Of String, String)
        End If

        ' Starts from the display entries and appends the raw codes; the added keys differ from
        ' the display keys, so Add does not meet a duplicate.
        Dim result As Dictionary(Of String, String) = GetLicenceInfo()

        With Client.License
            result.Add("License status code", .LicenseStatusCode)
            result.Add("License type code", .LicenseTypeCode)
            result.Add("Platform Code", .PlatformCode)
            result.Add("Product Code", .ProductCode)
        End With

        Return result
    End Function

    Public Function IsProductFeature(identifier As String) As Boolean Implements IRoboLicenseManager.IsProductFeature
        If Client.License Is Nothing Then
            Return False
        End If

        ' True as soon as any feature on the license carries exactly this code; with no license or
        ' no matching feature the result is False.
        Dim features = (From f In Client.License.LicenseFeatures
                        Where f.FeatureCode = identifier
                        Select f).Any()

        Return features
    End Function

    Public Function GetAttributeValue(Attribute As String) As String Implements IRoboLicenseManager.GetAttributeValue
        If Client.License Is Nothing Then
            Return Nothing
        End If
        ' Takes the value of the first product attribute with this code; FirstOrDefault yields
        ' Nothing when none matches, just as for a missing license.
        Dim result = (From a In Client.License.ProductAttributes
                      Where a.AttributeCode = Attribute
                      Select a.AttributeValue).FirstOrDefault

        Return result
    End Function


    ''' <summary>
    ''' Races the client activation against a 50-second delay; on timeout it reports the server as
    ''' unavailable, while the activation task itself is not cancelled. Every outcome, including
    ''' errors, comes back as a message string instead of an exception.
    ''' </summary>
    Public Async Function ActivateAsync(licenseKey As String, Name As String, Email As String) As Task(Of String) Implements IRoboLicenseManager.ActivateAsync
        Try
            Dim activateTask = Client.ActivateAsync(licenseKey, Name, Email)
            Dim obj = Await Task.WhenAny({activateTask, Task.Delay(50000)})
            ' IsCompleted is also True for a faulted task; reading Result then throws an
            ' AggregateException, which the Catch turns into the failure message.
            If activateTask.IsCompleted Then
                Dim result = activateTask.Result
                If result.Success Then
                    Return "License successfully activated"
                Else
                    Return result.ExceptionMessage
                End If
            Else
                Return "License server not available. Please try again later"
            End If
        Catch ex As Exception
            Return "Activation failed with exception: " & ex.Message
        End Try
    End Function

    Public Async Function DeactivateAsync() As Task(Of String) Implements IRoboLicenseManager.DeactivateAsync
        Try
            ' Follows the same timeout and message pattern as ActivateAsync, this time releasing
            ' the license.
            Dim deactivateTask = Client.DeactivateAsync()
            Dim obj = Await Task.WhenAny({deactivateTask, Task.Delay(50000)})
            If deactivateTask.IsCompleted Then
                Dim result = deactivateTask.Result
                If result.Success Then
                    Return "License successfully deactivated"
                Else
                    Return result.ExceptionMessage
                End If
            Else
                Return "License server not available. Please try again later"
            End If
        Catch ex As Exception
            Return "Deactivation failed with exception: " & ex.Message
        End Try
    End Function


    Public Async Function GetUpdateURLAsync() As Task(Of String) Implements IRoboLicenseManager.GetUpdateURLAsync
        ' Yields Nothing without a license, which CheckForUpdate treats as having no update
        ' source.
        If Client.License Is Nothing Then
            Return Nothing
        End If
        Dim result = Await Client.GetUpdateURLAsync()
        Return result
    End Function

    Public Async Function InitAsync() As Task Implements IRoboLicenseManager.InitAsync
        ' When the ROBO_LICENSE_SERVER environment variable is defined it overrides the default
        ' server URL; otherwise If falls back to the built-in address.
        Dim url = If(Environment.GetEnvironmentVariable("ROBO_LICENSE_SERVER"), "https://lic.example/api")
        Dim vendorGuid = "YOUR-VENDOR-GUID"
        Dim productGuid = "YOUR-PRODUCT-GUID"
        ' Client exists only from this point on, which is why InitAsync must run before any other
        ' member.
        Client = Factory.GetLicenseClient()
        Await Client.InitAsync("ROBO", url, vendorGuid, productGuid)
    End Function


End Class
