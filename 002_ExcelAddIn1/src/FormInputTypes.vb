' A Windows Forms dialog in an Excel add-in that takes a transaction code and records that
' transaction in SAP through the .NET connector. It then shows the recorded BDC table for review,
' and on acceptance writes the table, messages and headers into a new call-transaction workbook.
' OK starts disabled and is enabled by typing into the code box or by validation through
' CheckSave. Pressing Enter in the code box runs the same path as clicking OK. Once the recording
' step is reached, the form closes itself whether recording succeeds, is declined or fails.
Imports System.ComponentModel

Public Class FormInputTypes
    Private Property _checkSave As Boolean = False
    Public Property CheckSave As Boolean
        Get
            Return _checkSave
        End Get
        Set(ByVal value As Boolean)
            _checkSave = value
            ' The setter ties the OK button to the flag, so validation alone decides whether OK
            ' can be pressed.
            OK.Enabled = value

        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Focus goes to the code box at construction so the user can type at once.
        TextBoxTransactionCode.Select()
    End Sub

#Region "Form events"

    Private Sub FormInputTypes1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' OK stays disabled until text is typed or validation passes, so an empty dialog cannot be
        ' submitted.
        OK.Enabled = False
        ' Puts Excel's pointer back to the default arrow while the dialog is open.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault

    End Sub

#End Region

#Region "Radio Buttons"
    Private Sub RadioButtonCallTransaction_CheckStateChanged(sender As Object, e As EventArgs) Handles RadioButtonCallTransaction.CheckStateChanged
        If RadioButtonCallTransaction.IsChecked Then
            TextBoxTransactionCode.Enabled = True
            TextBoxFunctionName_Validating(Nothing, Nothing)
            TextBoxTransactionCode.Select()
        Else
            TextBoxTransactionCode.Enabled = False
        End If
    End Sub
#End Region


#Region "Validation"
    Private Sub SetUpValidation()
        'Set up TextBoxTransactionCode errorprovider
        transactionCodeErrorProvider.SetIconAlignment(TextBoxTransactionCode, ErrorIconAlignment.MiddleRight)
        transactionCodeErrorProvider.SetIconPadding(TextBoxTransactionCode, 2)
        transactionCodeErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        transactionCodeErrorProvider.BlinkRate = 1000
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' Only call-transaction mode acts; in any other mode the click does nothing.
        If RadioButtonCallTransaction.IsChecked = True Then
            ' An empty code returns silently and leaves the form open.
            If TextBoxTransactionCode.Text.Length = 0 Then
                Return
            Else
                Dim sapRecording As ISAPRecording = Nothing
                ' The setting is compared case-insensitively to "TRUE". Otherwise sapRecording
                ' stays Nothing and the check below raises an error that gets logged.
                If Globals.ThisAddIn.UserSettings.GetParameter(UserSettings.Key.UseNETCon).ToUpper = "TRUE" Then
                    Try
                        Dim loginForm As New LoginFormNETCon
                        loginForm.ShowDialog()

                        ' An aborted login returns before the closing Finally, so the dialog stays
                        ' open for another try or Cancel.
                        If loginForm.LoginAborted Then
                            loginForm.Dispose()
                            Return
                        End If

                        ' The destination comes from the name chosen in the login form, in
                        ' ShowAllScreens batch mode, so the login form is disposed only after that
                        ' name is read.
                        Dim SAPDestination As SAP.Middleware.Connector.RfcDestination = SAP.Middleware.Connector.RfcDestinationManager.GetDestination(Globals.ThisAddIn.SAPDestinationConfigurationNETCon.GetParameters(loginForm.DestinationName, ISAPCallTransaction.BatchMode.ShowAllScreens))
                        loginForm.Dispose()
                        sapRecording = New SAPRecordingNETCon(SAPDestination)
                    Catch ex As Exception
                        ' This is rethrown outside the logging Try, so connection failures reach
                        ' the caller and the form does not close.
                        Throw New Exception("Error in SAP connection", ex)
                    End Try
                End If

                Try
                    ' The .NET connector is the only one that records.
                    If sapRecording Is Nothing Then Throw New Exception("Recording needs the SAP .NET connector: the setting UseNETCon is not TRUE")

                    Dim recRes As SAPRecordingResult = sapRecording.RunRecording(TextBoxTransactionCode.Text)

                    ' A null result or a result without BDC data skips the review, and the form
                    ' still closes.
                    If recRes IsNot Nothing AndAlso recRes.BDC IsNot Nothing Then
                        Dim fb As New FormBDCTable(recRes.BDC, True)
                        fb.ShowDialog()

                        ' OpenNew appends a workbook, so Last refers to it. BDC data is written
                        ' first, then messages, then headers.
                        If fb.ChangesAccepted Then
                            'Handle new workbook
                            CallTransactionWorkbookHandler.OpenNew()
                            'write BDC data
                            Globals.ThisAddIn.WorkbooksCallTransaction.Last.Value.WriteBDC(recRes.BDC)
                            'write messages
                            Globals.ThisAddIn.WorkbooksCallTransaction.Last.Value.WriteMessages(recRes.Messages)
                            'fix data headers
                            Globals.ThisAddIn.WorkbooksCallTransaction.Last.Value.WriteDataHeaders(False, Nothing, Nothing)
                            'activate sheet before it is hidden since we dont know if user wants it or not.
                            Globals.ThisAddIn.WorkbooksCallTransaction.Last.Key.Activate()
                        End If
                        fb.Dispose()

                    End If

                Catch ex As Exception
                    If Globals.ThisAddIn.ErrorLog IsNot Nothing Then
                        Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteToLog("Ribbon1.ButtonRecord_Click", ErrorLog.MessageClass.ApplicationError, ex)
                    End If
                Finally
                    ' Runs on success, on a declined review and after a logged error alike.
                    Me.Close()
                End Try
            End If
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub TextBoxTransactionCode_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxTransactionCode.Validating
        If RadioButtonCallTransaction.IsChecked Then

            ' In call-transaction mode, empty text shows the error and disables OK through
            ' CheckSave. In other modes the error is cleared and OK is allowed.
            If String.IsNullOrEmpty(TextBoxTransactionCode.Text) Then
                functionNameServerErrorProvider.SetError(TextBoxTransactionCode, "The Transaction Code cannot be empty!")
                CheckSave = False
            Else
                functionNameServerErrorProvider.SetError(TextBoxTransactionCode, String.Empty)
                CheckSave = True
            End If
        Else
            functionNameServerErrorProvider.SetError(TextBoxTransactionCode, String.Empty)
            CheckSave = True
        End If
    End Sub

    Private Sub TextBoxFunctionName_Validating(sender As Object, e As CancelEventArgs)

    End Sub

    Private Sub TextBoxTransactionCode_TextChanged(sender As Object, e As EventArgs) Handles TextBoxTransactionCode.TextChanged
        ' This only ever enables OK. Clearing the text leaves OK enabled until validation runs
        ' again.
        If Not String.IsNullOrWhiteSpace(TextBoxTransactionCode.Text) Then
            OK.Enabled = True
        End If

    End Sub

    Private Sub FormInputTypes1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter submits only while focus is in the code box; elsewhere it does nothing here.
            If Not Me.ActiveControl Is Nothing AndAlso Me.ActiveControl Is TextBoxTransactionCode Then
                OK_Click(Nothing, Nothing)
            End If
        End If
    End Sub
#End Region

End Class
