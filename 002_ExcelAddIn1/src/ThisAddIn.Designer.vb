''' <summary>
''' The add-in's entry object in the shape VSTO generates it. The host creates it with its
''' Application, as the VSTO runtime does, then calls OnStartup once and OnShutdown at the end.
''' </summary>
Partial Public NotInheritable Class ThisAddIn

    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application

    Public Event Startup As System.EventHandler
    Public Event Shutdown As System.EventHandler

    Public Sub New(ByVal application As Microsoft.Office.Interop.Excel.Application)
        Me.Application = application
    End Sub

    ''' <summary>
    ''' Globals are set before Startup runs, so the ribbon can be built during start-up.
    ''' </summary>
    Public Sub OnStartup()
        Globals.ThisAddIn = Me
        Globals.Factory = New Global.Microsoft.Office.Tools.Excel.ApplicationFactory()
        RaiseEvent Startup(Me, System.EventArgs.Empty)
    End Sub

    Public Sub OnShutdown()
        RaiseEvent Shutdown(Me, System.EventArgs.Empty)
    End Sub

End Class

''' <summary>
''' Shared access to the add-in object, the application factory and the ribbons.
''' </summary>
Friend NotInheritable Class Globals

    Private Sub New()
    End Sub

    Private Shared _ThisRibbonCollection As ThisRibbonCollection

    Friend Shared Property ThisAddIn As ThisAddIn

    Friend Shared Property Factory As Global.Microsoft.Office.Tools.Excel.ApplicationFactory

    Friend Shared ReadOnly Property Ribbons As ThisRibbonCollection
        Get
            If _ThisRibbonCollection Is Nothing Then
                _ThisRibbonCollection = New ThisRibbonCollection(Factory.GetRibbonFactory())
            End If
            Return _ThisRibbonCollection
        End Get
    End Property

End Class
