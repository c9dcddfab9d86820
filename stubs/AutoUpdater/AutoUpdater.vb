' Stand-in for AutoUpdater.NET (AutoUpdaterDotNET): the three members the add-in calls. There is no update server
' here, so Start checks nothing and offers no update.
Namespace AutoUpdaterDotNET
    Public Class AutoUpdater
        Public Shared InstalledVersion As Version
        Public Shared Synchronous As Boolean

        Public Shared Sub Start(appCast As String, Optional myAssembly As Reflection.Assembly = Nothing)
        End Sub
    End Class
End Namespace
