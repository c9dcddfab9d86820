' Lets the user pick a configured SAP connection, enter user name, client, language and password,
' and test the login before the form closes. Load fills the list from the add-in's shared
' destination configuration and preselects the connection flagged as default; choosing another
' entry copies its stored fields into the text boxes. OK writes the entered values into the
' configuration's current login and into the selected connection, saves the setup, then builds an
' RFC destination and pings it, closing only after a successful ping. The _loading flag keeps the
' selection, checkbox and password handlers idle while code fills controls. Callers read
' LoginAborted and DestinationName once the form has closed.
Imports SAP.Middleware.Connector
Public Class LoginFormNETCon
    Private Property _checkSave As Boolean = False
    Public Property CheckSave() As Boolean
        Get
            Return Me._checkSave
        End Get
        Set(ByVal Value As Boolean)
            Me._checkSave = Value
        End Set
    End Property
    ''' <summary>
    ''' Set on Cancel or when no connections exist, so the caller can tell an abandoned form from a
    ''' completed login.
    ''' </summary>
    Public Property LoginAborted() As Boolean = False
    ''' <summary>
    ''' Taken from the selected connection on OK before the ping, so it stays set even when the ping
    ''' fails.
    ''' </summary>
    Public Property DestinationName As String
    ''' <summary>
    ''' Starts True so that events raised while Load binds and fills the controls do nothing.
    ''' </summary>
    Dim _loading As Boolean = True
    Private Sub LoginForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Globals.ThisAddIn.SAPDestinationConfigurationNETCon.Connections.Count = 0 Then
            MessageBox.Show("No connections set up. Go to setup menu")
            LoginAborted = True
            Close()
        End If
        ConnectionList.DataSource = Nothing
        ConnectionList.DataSource = Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ConnectionList
        ConnectionList.DisplayMember = "Name"
        ' The first connection with UseAsDefault set is selected and loaded; any later default is
        ' ignored because the sub exits here.
        For Each con As Connection In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ConnectionList
            If con.UseAsDefault = True Then
                ConnectionList.SelectedValue = con
                UpdateControls(con)
                ' This runs after UpdateControls, which clears the password box, so a password
                ' kept from an earlier login survives; focus goes to the password only if it is
                ' still blank.
                If Not String.IsNullOrEmpty(Globals.ThisAddIn.Password) Then
                    TextBoxPassword.Text = Globals.ThisAddIn.Password
                End If
                If String.IsNullOrWhiteSpace(TextBoxPassword.Text) Then
                    TextBoxPassword.Select()
                End If
                _loading = False
                Exit Sub
            End If
        Next
        ' With no default, nothing is selected and the password box stays disabled until choosing
        ' a connection enables it in UpdateControls.
        ConnectionList.SelectedItem = Nothing
        TextBoxPassword.Enabled = False
        ConnectionList.Select()
        ' Excel's pointer is reset only on this path, not when a default connection made Load
        ' return early.
        Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
        _loading = False
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' Stored on the add-in before the ping, so it is offered again next time even if this
        ' login fails.
        Globals.ThisAddIn.Password = TextBoxPassword.Text
        Dim con As Connection = ConnectionList.SelectedValue
        DestinationName = con.Name
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.CurrentUserLogin.Client = TextBoxClient.Text
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.CurrentUserLogin.Language = TextBoxLanguage.Text
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.CurrentUserLogin.Password = TextBoxPassword.Text
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.CurrentUserLogin.UserName = TextBoxUserName.Text
        ' A user name already stored on the connection is kept; only a blank one is filled,
        ' upper-cased, so "user1" is saved as "USER1".
        If con IsNot Nothing AndAlso String.IsNullOrWhiteSpace(con.UserName) Then
            con.UserName = TextBoxUserName.Text.ToUpper
        End If
        con.Client = TextBoxClient.Text
        con.Language = TextBoxLanguage.Text
        ' Saved before the connection test, so edited client and language persist even when the
        ' ping fails.
        Globals.ThisAddIn.SAPDestinationConfigurationNETCon.SaveSetup()
        Try
            ' Parameters are built for the chosen name in normal batch mode; any exception from
            ' building or pinging shows its message and leaves the form open for another try.
            Dim sapdest As RfcDestination = RfcDestinationManager.GetDestination(Globals.ThisAddIn.SAPDestinationConfigurationNETCon.GetParameters(DestinationName, ISAPCallTransaction.BatchMode.Normal))
            sapdest.Ping()
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Login failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        LoginAborted = True
        Close()
    End Sub

    ''' <summary>
    ''' Ignored while code is filling controls; otherwise the newly selected connection's fields are
    ''' loaded.
    ''' </summary>
    Private Sub ConnectionList_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles ConnectionList.SelectedIndexChanged
        If Not _loading Then
            Dim con As Connection = ConnectionList.SelectedValue
            UpdateControls(con)
        End If
    End Sub

    Private Sub UpdateControls(ByVal Con As Connection)
        ' Raising the flag keeps the cleared password and the checkbox update from triggering
        ' their handlers; it is reset to False on exit whatever its earlier value.
        _loading = True
        If Con IsNot Nothing Then
            TextBoxUserName.Text = Con.UserName
            TextBoxClient.Text = Con.Client
            TextBoxLanguage.Text = Con.Language
            TextBoxPassword.Enabled = True
            ' Switching connections always clears the password, so one typed for another
            ' connection is not carried over.
            TextBoxPassword.Text = String.Empty
            If TextBoxUserName.Text.Length > 0 Then
                TextBoxPassword.Select()
            Else
                TextBoxUserName.Select()
            End If
            UseAsDefault.Value = Con.UseAsDefault
        End If
        _loading = False
    End Sub

    ''' <summary>
    ''' Keeps at most one default: ticking it for the selected connection clears the flag on all
    ''' others, unticking leaves none default, and the change is saved at once.
    ''' </summary>
    Private Sub CheckBoxDefault_ValueChanged(sender As Object, e As EventArgs) Handles UseAsDefault.ValueChanged
        If Not _loading Then
            _loading = True
            Dim con As Connection = ConnectionList.SelectedValue
            If con IsNot Nothing Then
                For Each c As Connection In Globals.ThisAddIn.SAPDestinationConfigurationNETCon.ConnectionList
                    If Not c.Equals(con) Then
                        c.UseAsDefault = False
                    Else
                        c.UseAsDefault = UseAsDefault.Value
                    End If
                Next
                Globals.ThisAddIn.SAPDestinationConfigurationNETCon.SaveSetup()
            End If
            _loading = False
        End If
    End Sub

    Private Sub LoginFormNETCon1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Private Sub TextBoxPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxPassword.KeyPress
    End Sub
    ''' <summary>
    ''' Puts each error icon at the right middle of a field with 2 pixels of padding, blinking every
    ''' 1000 ms when the error text changes.
    ''' </summary>
    Private Sub SetUpErrorProviders()
        clientErrorProvider.SetIconAlignment(TextBoxClient, ErrorIconAlignment.MiddleRight)
        clientErrorProvider.SetIconPadding(TextBoxClient, 2)
        clientErrorProvider.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        clientErrorProvider.BlinkRate = 1000
        languageErrorProvider.SetIconAlignment(TextBoxLanguage, ErrorIconAlignment.MiddleRight)
        languageErrorProvider.SetIconPadding(TextBoxLanguage, 2)
        languageErrorProvider.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        languageErrorProvider.BlinkRate = 1000
        userErrorProvider.SetIconAlignment(TextBoxUserName, ErrorIconAlignment.MiddleRight)
        userErrorProvider.SetIconPadding(TextBoxLanguage, 2)
        userErrorProvider.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        userErrorProvider.BlinkRate = 1000
        passwordErrorProvider.SetIconAlignment(TextBoxPassword, ErrorIconAlignment.MiddleRight)
        passwordErrorProvider.SetIconPadding(TextBoxLanguage, 2)
        passwordErrorProvider.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        passwordErrorProvider.BlinkRate = 1000
    End Sub
    ''' <summary>
    ''' User name and password checks only show an icon and do not cancel, so focus can leave these
    ''' fields empty, unlike client and language.
    ''' </summary>
    Private Sub TextBoxUserName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxUserName.Validating
        If String.IsNullOrWhiteSpace(TextBoxUserName.Text) Then
            userErrorProvider.SetError(TextBoxUserName, "User Name name cannot be empty!")
        Else
            userErrorProvider.SetError(TextBoxUserName, String.Empty)
        End If
    End Sub

    Private Sub TextBoxPassword_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxPassword.Validating
        If String.IsNullOrWhiteSpace(TextBoxPassword.Text) Then
            passwordErrorProvider.SetError(TextBoxPassword, "Password cannot be empty!")
        Else
            passwordErrorProvider.SetError(TextBoxPassword, String.Empty)
        End If
    End Sub

    Private Sub TextBoxClient_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxClient.Validating
        If String.IsNullOrWhiteSpace(TextBoxClient.Text) Then
            clientErrorProvider.SetError(TextBoxClient, "Client name cannot be empty!")
            ' Cancelling validation keeps focus in the empty client box until a value is entered.
            e.Cancel = True
        Else
            clientErrorProvider.SetError(TextBoxClient, String.Empty)
            ' Left-pads to three digits: "1" becomes "0001" then "001", "42" becomes "042", and
            ' longer input keeps its last three, so "1234" becomes "234".
            TextBoxClient.Text = Microsoft.VisualBasic.Right("000" & TextBoxClient.Text, 3)
        End If
    End Sub

    Private Sub TextBoxLanguage_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxLanguage.Validating
        If String.IsNullOrWhiteSpace(TextBoxLanguage.Text) Then
            languageErrorProvider.SetError(TextBoxLanguage, "Language cannot be empty!")
            e.Cancel = True
        Else
            languageErrorProvider.SetError(TextBoxLanguage, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Enter submits like OK; passing Nothing is harmless because OK_Click does not use its
    ''' arguments.
    ''' </summary>
    Private Sub TextBoxPassword_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxPassword.KeyDown
        If e.KeyCode = Keys.Enter Then
            OK_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBoxPassword_TextChanged(sender As Object, e As EventArgs) Handles TextBoxPassword.TextChanged
        ' Password edits made outside guarded filling enable OK; the clearing done inside
        ' UpdateControls does not.
        If Not _loading Then
            OK.Enabled = True
        End If
    End Sub

    Private Sub TextBoxClient_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxClient.KeyPress
        ' Only digits and backspace (code 8) reach the client box; any other key is swallowed by
        ' marking it handled.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9") Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBoxLanguage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxLanguage.KeyPress
        ' Only letters reach the field; code 8 is backspace and is allowed so letters can be deleted.
        If Not Char.IsLetter(e.KeyChar) AndAlso Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub
End Class
