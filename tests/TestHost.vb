' Shared test harness: starts the add-in once through the host example (which stands in for Excel's part), clicks
' ribbon controls, and answers the modal dialogs an action opens (ShowDialog, MsgBox, MessageBox, InputBox).
' Under Mono a MessageBox is a Form in Application.OpenForms (type MessageBox+MessageBoxForm, caption in Text, message in
' its private field msgbox_text, unnamed Buttons "OK"/"Yes"/"No"/"Cancel"); an InputBox is a plain Form with a Label,
' an unnamed TextBox and OK/Cancel buttons; Open/Save/Folder dialogs are CommonDialog+DialogForm (see ChooseFile).
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

Public Module TestHost

    ''' <summary>The Excel stand-in's Application with the add-in started (once per test run).</summary>
    Public ReadOnly Property App As Excel.Application
        Get
            Return OnUiThread(Function() Host.Program.Start())
        End Get
    End Property

    Friend ReadOnly Property Ribbon As ExcelAddIn1.Ribbon1
        Get
            Return OnUiThread(Function()
                                  Host.Program.Start()
                                  Return ExcelAddIn1.Globals.Ribbons.Ribbon1
                              End Function)
        End Get
    End Property

    ''' <summary>Closes a workbook a test made and deletes its file.</summary>
    Public Sub Close(Wb As Excel.Workbook)
        Dim File = Wb.FullName
        Wb.Close()
        IO.File.Delete(File)
    End Sub

    Private UiThread As Control

    ''' <summary>The licence server stand-in, started before the add-in, which finds it through ROBO_LICENSE_SERVER.</summary>
    Private ReadOnly LicenseServer As New LicenseServer.LicenseServerHost()

    ''' <summary>Runs work on one thread with a message loop, as the host's UI thread runs the add-in (xunit moves tests
    ''' between pool threads, and WinForms dialogs, timers and background-work completions belong to one thread).</summary>
    Public Function OnUiThread(Of T)(work As Func(Of T)) As T
        If UiThread Is Nothing Then
            LicenseServer.Start()
            Environment.SetEnvironmentVariable("ROBO_LICENSE_SERVER", LicenseServer.Url)
            Dim Ready As New Threading.ManualResetEvent(False)
            Dim Thread As New Threading.Thread(Sub()
                                                   UiThread = New Control()
                                                   UiThread.CreateControl()
                                                   Ready.Set()
                                                   Application.Run()
                                               End Sub) With {.IsBackground = True}
            Thread.SetApartmentState(Threading.ApartmentState.STA)
            Thread.Start()
            Ready.WaitOne()
        End If
        If Not UiThread.InvokeRequired Then Return work()
        Dim Result As T, Failure As Exception = Nothing
        UiThread.Invoke(New Action(Sub()
                                       Try
                                           Result = work()
                                       Catch ex As Exception
                                           Failure = ex
                                       End Try
                                   End Sub))
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
        Return Result
    End Function

    ''' <summary>Clicks the ribbon control of that Name, answering its dialogs; returns the message box texts shown.</summary>
    Public Function ClickRibbon(controlName As String, Optional handler As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim control = Ribbon.Tabs.SelectMany(Function(t) t.Groups).SelectMany(Function(g) g.Items).Single(Function(c) c.Name = controlName)
        Return Answer(AddressOf control.PerformClick, handler)
    End Function

    ''' <summary>Runs the action on this thread while a timer hands each dialog it opens to handler (True = dealt with
    ''' it; it must close the dialog). Message boxes are recorded first and, unless handler deals with them, closed with
    ''' their default button (OK, or Yes). Returns the message box texts. A dialog left open for 30 s is closed and fails the call.</summary>
    Public Function Answer(action As Action, Optional handler As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Return OnUiThread(Function() AnswerHere(action, handler))
    End Function

    Private Function AnswerHere(action As Action, handler As Func(Of Form, Boolean)) As List(Of String)
        Dim messages As New List(Of String)
        Dim taken As New HashSet(Of Form)
        Dim failure As Exception = Nothing
        Dim clock = Stopwatch.StartNew()
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                        If clock.Elapsed.TotalSeconds > 30 Then
                            If failure Is Nothing Then failure = New TimeoutException("Dialog not answered: " & form.Text)
                            form.AutoValidate = AutoValidate.Disable
                            form.Close()
                        ElseIf taken.Add(form) Then
                            ' Handled from the message loop, not inside Tick, so a dialog it opens gets ticks too.
                            form.BeginInvoke(New Action(
                                Sub()
                                    Try
                                        Dim text = MessageText(form)
                                        If text IsNot Nothing Then messages.Add(text)
                                        If handler IsNot Nothing AndAlso handler(form) Then Return
                                        If text Is Nothing Then
                                            taken.Remove(form)
                                        Else
                                            form.AcceptButton.PerformClick()
                                        End If
                                    Catch ex As Exception
                                        If failure Is Nothing Then failure = ex
                                        form.Close()
                                    End Try
                                End Sub))
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        If failure IsNot Nothing Then Throw New Exception("Dialog handling failed: " & failure.Message, failure)
        Return messages
    End Function

    Public Const SapConnection = "Tests"

    ''' <summary>Starts the add-in and gives it a connection to the SAP stand-in (in the test run's settings folder).</summary>
    Public Sub UseSapConnection()
        OnUiThread(AddressOf Host.Program.Start)
        Dim Connections = ExcelAddIn1.Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections
        If Not Connections.ContainsKey(SapConnection) Then
            Connections.Add(SapConnection, New ExcelAddIn1.Connection With {.Name = SapConnection, .Host = "sapdev", .SystemNumber = "00"})
        End If
    End Sub

    ''' <summary>Answers LoginFormNETCon with a valid logon on the test connection.</summary>
    Public Function LogOn(Form As Form) As Boolean
        Dim Login = TryCast(Form, ExcelAddIn1.LoginFormNETCon)
        If Login Is Nothing Then Return False
        Login.ConnectionList.SelectedValue = ExcelAddIn1.Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections(SapConnection)
        Login.TextBoxUserName.Text = "ALICE"
        Login.TextBoxClient.Text = "100"
        Login.TextBoxLanguage.Text = "EN"
        Login.TextBoxPassword.Text = "Welcome1"
        Login.OK.PerformClick()
        Return True
    End Function

    ''' <summary>As a user types into a box and tabs on: focus, text, focus leaves (validation, binding).</summary>
    Public Sub Type(Box As Control, Text As String)
        Box.Select()
        Box.Text = Text
        Box.FindForm().SelectNextControl(Box, True, True, True, True)
    End Sub

    ''' <summary>The message of a MessageBox/MsgBox form, Nothing for any other form.</summary>
    Public Function MessageText(form As Form) As String
        Dim field = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, Nothing, CStr(field.GetValue(form)))
    End Function

    ''' <summary>Clicks the visible button of the form whose Name or Text is given; True when found.</summary>
    Public Function Press(form As Form, nameOrText As String) As Boolean
        Dim found = AllControls(form).FirstOrDefault(Function(c) c.Visible AndAlso (c.Name = nameOrText OrElse c.Text = nameOrText))
        If found Is Nothing Then Return False
        CType(found, IButtonControl).PerformClick()
        Return True
    End Function

    ''' <summary>Answers an Open/Save file dialog or a folder dialog with path and presses its OK button; False for other forms.</summary>
    Public Function ChooseFile(form As Form, path As String) As Boolean
        Dim owner = form.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(form)
        If TypeOf owner Is FolderBrowserDialog Then
            CType(owner, FolderBrowserDialog).SelectedPath = path
        ElseIf TypeOf owner Is FileDialog Then
            CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), Control).Text = path
        Else
            Return False
        End If
        form.AcceptButton.PerformClick()
        Return True
    End Function

    ''' <summary>The form's controls at every depth, in order (e.g. to fill an InputBox's TextBox: OfType(Of TextBox)).</summary>
    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

End Module
