Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' A stable id of this installation: a hash of the machine id (Linux) or machine name and the user.
''' </summary>
Public Class FingerPrint
    Public Shared Function GetValueAsync() As Task(Of String)
        Dim source As String = Environment.MachineName & "|" & Environment.UserName
        If File.Exists("/etc/machine-id") Then
            source &= "|" & File.ReadAllText("/etc/machine-id").Trim()
        End If
        Using sha As SHA256 = SHA256.Create()
            Dim hash As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(source))
            Return Task.FromResult(BitConverter.ToString(hash, 0, 16).Replace("-", ""))
        End Using
    End Function
End Class
