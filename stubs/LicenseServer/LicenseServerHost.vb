' Stand-in for the licence server's REST front end: serves RefusingLicenseService as JSON over HTTP on
' http://127.0.0.1:<Port>/ at the paths LicenseClientREST calls. GetUpdateURL, api/Product/{code} and
' anything else answer 404.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports LicenseManager.Common.External
Imports Newtonsoft.Json

Public Class LicenseServerHost
    Private ReadOnly _service As ILicenseService = New RefusingLicenseService()
    Private _listener As HttpListener

    Public ReadOnly Property Port As Integer

    Public ReadOnly Property Url As String
        Get
            Return $"http://127.0.0.1:{Port}/"
        End Get
    End Property

    ''' <summary>
    ''' Takes the given port (0: a free one) and serves requests on a background thread until Stop.
    ''' </summary>
    Public Sub Start(Optional port As Integer = 0)
        If port = 0 Then
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
        End If
        _Port = port
        _listener = New HttpListener()
        _listener.Prefixes.Add(Url)
        _listener.Start()
        Task.Run(AddressOf Serve)
    End Sub

    Public Sub [Stop]()
        _listener?.Close()
        _listener = Nothing
    End Sub

    Private Sub Serve()
        Dim listener As HttpListener = _listener
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                Answer(context)
            Catch ex As Exception
                context.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim body As String
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            body = reader.ReadToEnd()
        End Using

        Dim result As Object = Nothing
        Dim path As String = context.Request.Url.AbsolutePath.TrimEnd("/"c)
        Select Case path.ToLowerInvariant()
            Case "/api/license/activate"
                result = _service.Activate(JsonConvert.DeserializeObject(Of LicenceActivationData)(body))
            Case "/api/license/deactivate"
                result = _service.Deactivate(JsonConvert.DeserializeObject(Of LicenseData)(body))
            Case "/api/license/update"
                result = _service.Update(JsonConvert.DeserializeObject(Of LicenseData)(body))
            Case Else
                If path.StartsWith("/api/Product/", StringComparison.OrdinalIgnoreCase) Then
                    result = _service.GetProduct(Uri.UnescapeDataString(path.Substring("/api/product/".Length)))
                End If
        End Select

        Dim response As HttpListenerResponse = context.Response
        If result Is Nothing Then
            response.StatusCode = 404
            response.StatusDescription = "Not Found"
            response.Close()
        Else
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(result))
            response.ContentType = "application/json; charset=utf-8"
            response.Close(bytes, False)
        End If
    End Sub
End Class
