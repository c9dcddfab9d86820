Imports Microsoft.Office.Interop
Imports System.IO

Public Class ThisAddIn

    Const SETTINGS_FOLDER As String = "ExcelAddIn1"
    Const FILENAME_USERSETTINGS As String = "UserSettings.xml"
    Const FILENAME_CONNECTIONS As String = "Connections.xml"
    Const FILENAME_ERRORLOG As String = "ExcelAddIn1.log"
    ''' <summary>
    ''' The custom document property FullFunctionWorkbookHandler.OpenNew sets True on its workbooks.
    ''' </summary>
    Const DOCPROPERTY_FULLFUNCTION As String = "RoboTransact"

    Public Property UserSettings As UserSettings
    Public Property ErrorLog As ErrorLog
    Public Property ConnectionFileName As String
    Public Property SAPDestinationConfigurationNETCon As SAPDestinationConfigNETCon
    Public Property RoboLicenseManager As RoboLicenseManager

    ''' <summary>
    ''' The SAP password of this session only; it is never written anywhere.
    ''' </summary>
    Public Property Password As String

    ''' <summary>
    ''' The handlers of the open workbooks, one map per kind of workbook. Last is the newest.
    ''' </summary>
    Public ReadOnly Property WorkbooksCallTransaction As New WorkbookMap(Of CallTransactionWorkbookHandler)
    Public ReadOnly Property WorkbooksRFC As New WorkbookMap(Of FunctionCallWorkbookHandler)
    Public ReadOnly Property WorkbooksFullFunction As New WorkbookMap(Of FullFunctionWorkbookHandler)
    Public ReadOnly Property WorkbooksOld As New WorkbookMap(Of OldWorkbookHandler)

    Public ReadOnly Property Workbooks As Excel.Workbooks
        Get
            Return Application.Workbooks
        End Get
    End Property

    Private Sub ThisAddIn_Startup() Handles Me.Startup

        Dim SettingsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), SETTINGS_FOLDER)
        Directory.CreateDirectory(SettingsFolder)
        UserSettings = New UserSettings(Path.Combine(SettingsFolder, FILENAME_USERSETTINGS))

        ' The .NET connector is the only SAP path the code holds, and no dialog sets it any more.
        If Not UserSettings(UserSettings.Key.UseNETCon) Then UserSettings.SetParameter(UserSettings.Key.UseNETCon, "True")

        Dim LogDir As String = UserSettings.GetParameter(UserSettings.Key.LogDir)
        If Not Directory.Exists(LogDir) Then LogDir = SettingsFolder
        ErrorLog = New ErrorLog(Path.Combine(LogDir, FILENAME_ERRORLOG))

        ' A bad connections file is logged and leaves the configuration empty (Nothing).
        ConnectionFileName = Path.Combine(SettingsFolder, FILENAME_CONNECTIONS)
        Try
            SAPDestinationConfigurationNETCon = New SAPDestinationConfigNETCon(ConnectionFileName)
        Catch ex As Exception
            ErrorLog.WriteException(ex, "Reading " & ConnectionFileName & " failed")
        End Try

        ' InitAsync runs on the thread pool, so waiting here cannot block its continuations.
        RoboLicenseManager = New RoboLicenseManager()
        Try
            Task.Run(Function() RoboLicenseManager.InitAsync()).Wait()
        Catch ex As Exception
            ErrorLog.WriteException(If(ex.InnerException, ex), "License client start failed")
        End Try

        AddHandler Application.WorkbookOpen, AddressOf Application_WorkbookOpen
        AddHandler Application.WorkbookActivate, AddressOf Application_WorkbookActivate
        AddHandler Application.WorkbookBeforeClose, AddressOf Application_WorkbookBeforeClose
        For Each Wb As Excel.Workbook In Application.Workbooks
            RegisterWorkbook(Wb)
        Next

    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        For Each Wb As Excel.Workbook In Application.Workbooks
            UnregisterWorkbook(Wb)
        Next
    End Sub

    ''' <summary>
    ''' Runs inside Workbooks.Open, so callers find the new handler at .Last as soon as Open returns.
    ''' </summary>
    Private Sub Application_WorkbookOpen(ByVal Wb As Excel.Workbook)
        RegisterWorkbook(Wb)
    End Sub

    ''' <summary>
    ''' Picks up a workbook whose close was cancelled after its handler had been removed.
    ''' </summary>
    Private Sub Application_WorkbookActivate(ByVal Wb As Excel.Workbook)
        RegisterWorkbook(Wb)
    End Sub

    Private Sub Application_WorkbookBeforeClose(ByVal Wb As Excel.Workbook, ByRef Cancel As Boolean)
        UnregisterWorkbook(Wb)
    End Sub

    ''' <summary>
    ''' Makes the handler for the kind of workbook its sheets (and the full-function property) show.
    ''' A workbook already registered (FullFunctionWorkbookHandler.OpenNew adds its own) or of no
    ''' known kind is left alone. A handler that fails has shown and logged its error already.
    ''' </summary>
    Private Sub RegisterWorkbook(ByVal Wb As Excel.Workbook)

        If WorkbooksCallTransaction.ContainsKey(Wb) OrElse WorkbooksRFC.ContainsKey(Wb) OrElse
           WorkbooksFullFunction.ContainsKey(Wb) OrElse WorkbooksOld.ContainsKey(Wb) Then Return

        Dim SheetNames As New List(Of String)
        For Each Wks As Excel.Worksheet In Wb.Worksheets
            SheetNames.Add(Wks.Name)
        Next

        Try
            If HasSheets(SheetNames, "Data", "Parameters") AndAlso Utility.DocPropertyIsTrue(DOCPROPERTY_FULLFUNCTION, Wb) Then
                WorkbooksFullFunction.Add(Wb, New FullFunctionWorkbookHandler(Wb))
            ElseIf HasSheets(SheetNames, "Data", "BDC", "Info", "Messages") Then
                WorkbooksCallTransaction.Add(Wb, New CallTransactionWorkbookHandler(Wb))
            ElseIf HasSheets(SheetNames, "Data", "FunctionStepList", "Parameters") Then
                WorkbooksRFC.Add(Wb, New FunctionCallWorkbookHandler(Wb))
            ElseIf HasSheets(SheetNames, "Data", "BDC") AndAlso Not SheetNames.Contains("Info") AndAlso Not SheetNames.Contains("Messages") Then
                WorkbooksOld.Add(Wb, New OldWorkbookHandler(Wb))
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Shared Function HasSheets(ByVal SheetNames As List(Of String), ByVal ParamArray Names() As String) As Boolean
        Return Names.All(Function(Name) SheetNames.Contains(Name))
    End Function

    Private Sub UnregisterWorkbook(ByVal Wb As Excel.Workbook)
        Unregister(WorkbooksCallTransaction, Wb)
        Unregister(WorkbooksRFC, Wb)
        Unregister(WorkbooksFullFunction, Wb)
        Unregister(WorkbooksOld, Wb)
    End Sub

    Private Shared Sub Unregister(Of T As IDisposable)(ByVal Map As WorkbookMap(Of T), ByVal Wb As Excel.Workbook)
        If Map.ContainsKey(Wb) Then
            Dim Handler As T = Map(Wb)
            Map.Remove(Wb)
            Handler.Dispose()
        End If
    End Sub

End Class

''' <summary>
''' Workbook handlers keyed by their workbook (the same object for the same book), kept in the order
''' they were added: Last is the newest entry also after removals, which a Dictionary does not
''' promise.
''' </summary>
Public Class WorkbookMap(Of T)
    Inherits List(Of KeyValuePair(Of Excel.Workbook, T))

    Default Public Overloads ReadOnly Property Item(ByVal Wb As Excel.Workbook) As T
        Get
            For Each Pair In Me
                If Pair.Key Is Wb Then Return Pair.Value
            Next
            Throw New KeyNotFoundException("The workbook has no handler.")
        End Get
    End Property

    Public Overloads Sub Add(ByVal Wb As Excel.Workbook, ByVal Handler As T)
        Add(New KeyValuePair(Of Excel.Workbook, T)(Wb, Handler))
    End Sub

    Public Function ContainsKey(ByVal Wb As Excel.Workbook) As Boolean
        Return Exists(Function(Pair) Pair.Key Is Wb)
    End Function

    Public Overloads Sub Remove(ByVal Wb As Excel.Workbook)
        RemoveAll(Function(Pair) Pair.Key Is Wb)
    End Sub

End Class
