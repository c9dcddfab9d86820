' Produces and checks ECDSA signatures over a SHA-512 digest of a byte array, with keys rebuilt
' from strings by BouncyKeyFactory. Each call builds its own ISigner, so the instance holds only
' the algorithm identifier.
Imports System
Imports Org.BouncyCastle.Asn1.X9
Imports Org.BouncyCastle.Cms
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security
Imports LicenseManager.Common

Public Class BouncySigner

    Private ReadOnly signatureAlgorithm As String

    Public Sub New()
        ' The OID string is handed to SignerUtilities, which maps it to ECDSA over a SHA-512
        ' digest.
        Me.signatureAlgorithm = X9ObjectIdentifiers.ECDsaWithSha512.Id
    End Sub

    Public Function Sign(documentToSign As Byte(), privateKey As String, passPhrase As String) As Byte()
        ' The passphrase is used to open the encrypted private key string.
        Dim key As AsymmetricKeyParameter = BouncyKeyFactory.FromEncryptedPrivateKeyString(privateKey, passPhrase)
        Dim signer As ISigner = SignerUtilities.GetSigner(Me.signatureAlgorithm)
        ' True selects signing mode; the whole array is digested in one BlockUpdate call.
        signer.Init(True, key)
        signer.BlockUpdate(documentToSign, 0, documentToSign.Length)
        Dim signature As Byte() = signer.GenerateSignature
        Return signature
    End Function

    Public Function VerifySignature(documentToSign As Byte(), signature As Byte(), publicKey As String) As Boolean
        Dim key As AsymmetricKeyParameter = BouncyKeyFactory.FromPublicKeyString(publicKey)
        Dim signer As ISigner = SignerUtilities.GetSigner(Me.signatureAlgorithm)
        ' False selects verification; the exact bytes used at signing must be fed in for a match.
        signer.Init(False, key)
        signer.BlockUpdate(documentToSign, 0, documentToSign.Length)
        Return signer.VerifySignature(signature)
    End Function
End Class
