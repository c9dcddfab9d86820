' A dialog that lets the user pick one connection from the SAPUILandscape.xml file under the
' user's application data folder. On load the file is parsed into a list of Connection objects,
' and that list is bound to a grid. The Apply, Blank and Cancel buttons each record an outcome in
' SapServicePickerFormState and then hide the form. The caller reads that state, and
' SelectedService after Apply, once the dialog is hidden.
Imports System.IO

Public Class SapServicesPicker_old

#Region " Properties "

    ''' <summary>
    ''' Inside this form, only Apply_Click assigns the backing field, so after Blank or Cancel it
    ''' keeps whatever value it held before.
    ''' </summary>
    Public Property SelectedService As Connection
        Get
            Return _serviceSelected
        End Get
        Set(value As Connection)
            _serviceSelected = value
        End Set
    End Property

    ''' <summary>
    ''' This is the outcome of the last button pressed, and it tells the caller whether
    ''' SelectedService was just chosen.
    ''' </summary>
    Public Property SapServicePickerFormState As SapServicePickerState

#End Region

#Region " Menber Variables "

    Dim _serviceSelected As Connection = Nothing
    ''' <summary>
    ''' This is the same list the grid is bound to, so a grid row index is also an index into it.
    ''' </summary>
    Dim _services As List(Of Connection) = Nothing
    ''' <summary>
    ''' This stays True until the list has loaded without an exception, and while it is True the
    ''' resize and selection handlers do nothing.
    ''' </summary>
    Dim _loading As Boolean = True

#End Region

#Region " Form Events "

    Private Sub SapServicesPicker_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim serviceConfigFile As String = String.Format("{0}\SAP\Common\{1}", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SAPUILandscape.xml")
        Try
            ' Apply starts disabled so that no connection can be returned before the user picks a
            ' row.
            Apply.Enabled = False
            _services = (New SapServices(serviceConfigFile)).SAPServicesCollection
            ' A null or empty list shows the status label instead of the grid, and _loading is
            ' still cleared on this path.
            If _services IsNot Nothing AndAlso _services.Count >= 1 Then
                SetupConnectionsGrid()
                ' The columns must already exist because AutoGenerateColumns is off. Binding
                ' raises SelectionChanged while _loading is still True, so Apply stays disabled.
                SapConnections.DataSource = _services
            Else
                ConfigFileStatus.Visible = True
                SapConnections.Visible = False
            End If
            _loading = False
        Catch ex As FileNotFoundException
            ConfigFileStatus.Visible = True
            SapConnections.Visible = False
            MsgBox(String.Format("Error cannot find SAPUILandscape in : {0}{1}", Environment.NewLine, serviceConfigFile))
        Catch ex As Exception
            ConfigFileStatus.Visible = True
            SapConnections.Visible = False
            MsgBox(String.Format("Cannot display Services because of the follow error : {0}{1}", Environment.NewLine, serviceConfigFile))
        End Try
    End Sub

    Private Sub SetupConnectionsGrid()
        With SapConnections
            .BorderStyle = BorderStyle.None
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = True
            ' Only the columns added below appear, and each DataPropertyName has to match a
            ' property name on Connection for its cells to fill.
            .AutoGenerateColumns = False
            .ColumnHeadersVisible = True
            .ShowEditingIcon = False
            .RowHeadersVisible = True
            .Visible = True

            Dim dgvtxcoluName As New DataGridViewTextBoxColumn
            dgvtxcoluName.DataPropertyName = "Name"
            dgvtxcoluName.HeaderText = "Name"
            dgvtxcoluName.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluName.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            SapConnections.Columns.Add(dgvtxcoluName)

            ' The Boolean UsesLoadBalancing value is shown as a checkbox rather than as text.
            Dim dgvtxcoluLoadBalancing As New DataGridViewCheckBoxColumn
            dgvtxcoluLoadBalancing.DataPropertyName = "UsesLoadBalancing"
            dgvtxcoluLoadBalancing.HeaderText = "Load Balancing"
            dgvtxcoluLoadBalancing.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluLoadBalancing.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            SapConnections.Columns.Add(dgvtxcoluLoadBalancing)

            Dim dgvtxcoluApplicationServer As New DataGridViewTextBoxColumn
            dgvtxcoluApplicationServer.DataPropertyName = "Host"
            dgvtxcoluApplicationServer.HeaderText = "Application Server"
            dgvtxcoluApplicationServer.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluApplicationServer.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            SapConnections.Columns.Add(dgvtxcoluApplicationServer)

            Dim dgvtxcoluInstanceNumber As New DataGridViewTextBoxColumn
            dgvtxcoluInstanceNumber.DataPropertyName = "SystemNumber"
            dgvtxcoluInstanceNumber.HeaderText = "Instance Number"
            dgvtxcoluInstanceNumber.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluInstanceNumber.DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dgvtxcoluInstanceNumber.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            SapConnections.Columns.Add(dgvtxcoluInstanceNumber)

            Dim dgvtxcoluLogonGroup As New DataGridViewTextBoxColumn
            dgvtxcoluLogonGroup.DataPropertyName = "LogonGroup"
            dgvtxcoluLogonGroup.HeaderText = "Logon Group"
            dgvtxcoluLogonGroup.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluLogonGroup.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            SapConnections.Columns.Add(dgvtxcoluLogonGroup)

            Dim dgvtxcoluMessageServer As New DataGridViewTextBoxColumn
            dgvtxcoluMessageServer.DataPropertyName = "MessageServer"
            dgvtxcoluMessageServer.HeaderText = "Message Server"
            dgvtxcoluMessageServer.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluMessageServer.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            SapConnections.Columns.Add(dgvtxcoluMessageServer)

            Dim dgvtxcoluLanguage As New DataGridViewTextBoxColumn
            dgvtxcoluLanguage.DataPropertyName = "Language"
            dgvtxcoluLanguage.HeaderText = "Language"
            dgvtxcoluLanguage.DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomCenter
            dgvtxcoluLanguage.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluLanguage.DefaultCellStyle.WrapMode = DataGridViewTriState.NotSet
            SapConnections.Columns.Add(dgvtxcoluLanguage)

            Dim dgvtxcoluClient As New DataGridViewTextBoxColumn
            dgvtxcoluClient.DataPropertyName = "Client"
            dgvtxcoluClient.HeaderText = "Client"
            dgvtxcoluClient.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dgvtxcoluClient.DefaultCellStyle.WrapMode = DataGridViewTriState.NotSet
            SapConnections.Columns.Add(dgvtxcoluClient)
        End With
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        SapServicePickerFormState = SapServicePickerState.Closed
        ' Hide is used instead of Close, so the instance and its properties stay readable by the
        ' code that showed the form.
        Me.Hide()
    End Sub

    Private Sub Apply_Click(sender As Object, e As EventArgs) Handles Apply.Click
        ' The current row's index maps straight onto _services because the grid is bound directly
        ' to that list in its order.
        Dim connectionIndex As Integer = SapConnections.CurrentRow.Index
        _serviceSelected = _services.Item(connectionIndex)
        SapServicePickerFormState = SapServicePickerState.Apply
        Me.Hide()
    End Sub

    Private Sub Blank_Click(sender As Object, e As EventArgs) Handles Blank.Click
        SapServicePickerFormState = SapServicePickerState.Blank
        Me.Hide()
    End Sub

    Private Sub SapServicesPicker_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' This is skipped during load so that the grid is not resized before it is set up, or
        ' after loading has failed.
        If Not _loading Then
            SapConnections.Width = Me.Width - 16
        End If
    End Sub

#End Region

    Private Sub SapConnections_SelectionChanged(sender As Object, e As EventArgs) Handles SapConnections.SelectionChanged
        ' This waits for loading to end so that the selection raised by data binding does not
        ' enable Apply.
        If Not _loading Then
            Apply.Enabled = True
        End If
    End Sub

    Private Sub SapConnections_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles SapConnections.CellClick
        ' RowIndex is -1 for a header click, which must neither select a row nor enable Apply.
        If e.RowIndex >= 0 Then
            SapConnections.Rows(e.RowIndex).Selected = True
            Apply.Enabled = True
        End If
    End Sub

End Class
