' The host example: stands in for Excel's part. It creates the Excel stand-in's Application, loads the add-in
' (ThisAddIn start-up, Ribbon1 through Globals) as Excel and VSTO's runtime do, and shows HostForm.
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Public Class Program

    Private Shared _app As Excel.Application
    Private Shared _addIn As ExcelAddIn1.ThisAddIn

    ''' <summary>Starts the add-in once per process (Startup, ribbon Load) and returns the Application.</summary>
    Public Shared Function Start() As Excel.Application
        If _app Is Nothing Then
            Dim app As New Excel.Application()
            _addIn = New ExcelAddIn1.ThisAddIn(app)
            _addIn.OnStartup()
            ExcelAddIn1.Globals.Ribbons.Ribbon1.OnLoad()
            _app = app
        End If
        Return _app
    End Function

    <STAThread>
    Public Shared Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim app = Start()
        Dim form As New HostForm(app, ExcelAddIn1.Globals.Ribbons.Ribbon1)
        AddHandler form.Shown, Sub()
                                   For Each arg In args
                                       app.Workbooks.Open(Path.GetFullPath(arg))
                                   Next
                                   form.RefreshView()
                               End Sub
        Application.Run(form)
        _addIn.OnShutdown()
    End Sub

End Class
