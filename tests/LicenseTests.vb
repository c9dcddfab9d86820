Imports System.IO
Imports System.Text
Imports LicenseManager.Client
Imports LicenseManager.Common.External
Imports LicenseServer
Imports Org.BouncyCastle.Asn1.Sec
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

' J18: LicenseClientREST against the refusing licence server stand-in, and BouncySigner sign and verify.
' The licence folder is a fresh temporary folder, so leftovers in the user's folder do not matter.
Public Class LicenseTests
    Implements IDisposable

    ''' <summary>
    ''' The server is started in the constructor and stopped in Dispose, so each test gets its own
    ''' running instance, and StartClient points the client at its Url.
    ''' </summary>
    Private ReadOnly _server As New LicenseServerHost()
    ''' <summary>
    ''' This is a random name under the temp path. It is created in the constructor and deleted in
    ''' Dispose, so licence files written by one test never reach another.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ' The shared HttpClient of whatever ran before (e.g. the add-in's start-up), given back afterwards.
    Private ReadOnly _savedApiClient As Net.Http.HttpClient = ApiHelper.ApiClient

    ''' <summary>
    ''' Field initialisers run before this body, so _savedApiClient has already captured the shared
    ''' client when it is set to Nothing here. Dispose can then put it back.
    ''' </summary>
    Public Sub New()
        _server.Start()
        Directory.CreateDirectory(_folder)
        ApiHelper.ApiClient = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Stop()
        ApiHelper.ApiClient = _savedApiClient
        ' The True argument makes the delete recursive, so files the client wrote into the folder
        ' do not make it throw.
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' Each test gets a new client, initialised against this test's server and temporary folder.
    ''' LicenseFileLocation is passed by name, so the other optional arguments keep their defaults.
    ''' </summary>
    Private Async Function StartClient() As Task(Of LicenseClientREST)
        Dim client As New LicenseClientREST()
        Await client.InitAsync("ROBO", _server.Url, "vendor", "product", LicenseFileLocation:=_folder)
        Return client
    End Function

    <Fact>
    Public Async Function ActivateIsRefusedAndNoLicenceIsLoaded() As Task
        Dim client = Await StartClient()
        ' The key is refused. The response must carry the LicenseKeyNotFound code and its text,
        ' and the client must hold no License afterwards.
        Dim response = Await client.ActivateAsync("AAAA-BBBB-CCCC-DDDD", "user", "user@example.com")
        Assert.False(response.Success)
        Assert.Equal(LicenseManager.Client.ExceptionCode.LicenseKeyNotFound, response.ExceptionCode)
        Assert.Equal("License key not found", response.ExceptionMessage)
        Assert.Null(client.License)
    End Function

    <Fact>
    Public Async Function DeactivateWithoutLicenceFails() As Task
        ' With no licence loaded, deactivation still returns a response instead of throwing. Only
        ' its failure and a non-empty message are checked, not the wording.
        Dim response = Await (Await StartClient()).DeactivateAsync()
        Assert.False(response.Success)
        Assert.False(String.IsNullOrEmpty(response.ExceptionMessage))
    End Function

    <Fact>
    Public Async Function InitWithMissingFolderFails() As Task
        ' The path lies inside the test folder but is never created, so InitAsync must throw
        ' ApplicationException with exactly this message.
        Dim ex = Await Assert.ThrowsAsync(Of ApplicationException)(
            Function() New LicenseClientREST().InitAsync("ROBO", _server.Url, "vendor", "product", LicenseFileLocation:=Path.Combine(_folder, "missing")))
        Assert.Equal("Failed to set File or Folder names. Invalid LicenseFileLocation.", ex.Message)
    End Function

    <Fact>
    Public Sub SignerAcceptsItsSignatureOnlyForTheSameDocument()
        Dim generator As New ECKeyPairGenerator()
        generator.Init(New ECKeyGenerationParameters(SecObjectIdentifiers.SecP256r1, New SecureRandom()))
        Dim pair = generator.GenerateKeyPair()
        ' The public key is handed over as Base64 DER SubjectPublicKeyInfo. The private key is
        ' handed over as a Base64 password-encrypted key, the forms that Sign and VerifySignature
        ' take here.
        Dim publicKey = Convert.ToBase64String(SubjectPublicKeyInfoFactory.CreateSubjectPublicKeyInfo(pair.Public).GetDerEncoded())
        Dim privateKey = Convert.ToBase64String(PrivateKeyFactory.EncryptKey("PBEWithSHAAnd3-KeyTripleDES-CBC", "pass".ToCharArray(), New Byte(7) {}, 1000, pair.Private))
        Dim signer As New BouncySigner()
        Dim document = Encoding.Unicode.GetBytes("<Licence>1</Licence>")

        ' Sign gets the same password used to encrypt the key. Verification then passes for the
        ' same bytes and fails for a document that differs in one character.
        Dim signature = signer.Sign(document, privateKey, "pass")

        Assert.True(signer.VerifySignature(document, signature, publicKey))
        Assert.False(signer.VerifySignature(Encoding.Unicode.GetBytes("<Licence>2</Licence>"), signature, publicKey))
    End Sub
End Class
