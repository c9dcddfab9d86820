Imports System.Net.Http
Imports System.Net.Http.Headers

''' <summary>
''' The one HttpClient all licence calls share. It is built on the first InitClient and kept until
''' ResetHttpClient sets it to Nothing.
''' </summary>
Public Class ApiHelper
    Public Shared Property ApiClient As HttpClient

    Public Shared Sub InitClient(URL As String, ProductCode As String, SharedKey As String, ApiKey As String)
        If ApiClient Is Nothing Then
            ApiClient = New HttpClient With {.BaseAddress = New Uri(URL)}
            ApiClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
        End If
    End Sub
End Class
