Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Security

''' <summary>
''' Reads the Base64 key strings that BouncySigner is given.
''' </summary>
Public Class BouncyKeyFactory

    ''' <summary>
    ''' Base64 of a DER SubjectPublicKeyInfo.
    ''' </summary>
    Public Shared Function FromPublicKeyString(publicKey As String) As AsymmetricKeyParameter
        Return PublicKeyFactory.CreateKey(Convert.FromBase64String(publicKey))
    End Function

    ''' <summary>
    ''' Base64 of a DER EncryptedPrivateKeyInfo (encrypted PKCS#8), opened with the pass phrase.
    ''' </summary>
    Public Shared Function FromEncryptedPrivateKeyString(privateKey As String, passPhrase As String) As AsymmetricKeyParameter
        Return PrivateKeyFactory.DecryptKey(passPhrase.ToCharArray(), Convert.FromBase64String(privateKey))
    End Function
End Class
