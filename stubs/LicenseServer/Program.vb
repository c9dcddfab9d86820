' Starts the licence server stand-in on its own: LicenseServer.exe [port] (default 5080) serves on 127.0.0.1 until the
' process is stopped. Point the add-in at it with the environment variable ROBO_LICENSE_SERVER set to the printed URL.
Public Module Program

    Public Sub Main(args As String())
        Dim server As New LicenseServerHost()
        server.Start(If(args.Length > 0, CInt(args(0)), 5080))
        Console.WriteLine(server.Url)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
