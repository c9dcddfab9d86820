Imports System.IO
Imports System.Net
Imports System.Xml.Serialization
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

Public Class SapServices
    Private _landScapeImport As Landscape = Nothing

    Friend Property SAPServicesCollection() As List(Of Connection) = New List(Of Connection)

    Sub New(targetSAPLandscapeFile As String)
        Try
            Dim serializer As XmlSerializer = New XmlSerializer(GetType(Landscape))

            ' Include entries carry URLs, so any path containing "://" is read through WebClient;
            ' anything else is opened as a local file.
            If targetSAPLandscapeFile.Contains("://") Then
                Using webClient As New WebClient ' used to open url file
                    Using stream = webClient.OpenRead(targetSAPLandscapeFile)
                        Using reader As New StreamReader(stream)
                            _landScapeImport = serializer.Deserialize(reader)
                        End Using
                    End Using
                End Using

            Else
                Using reader As New StreamReader(targetSAPLandscapeFile)
                    _landScapeImport = serializer.Deserialize(reader)
                End Using

            End If

            If Not _landScapeImport Is Nothing Then Load() ' go to load after data retrieved

        Catch ex As Exception

            Throw ex 'Display error through excel
        End Try

    End Sub

    Sub New()


    End Sub

    Private Sub Load()
        Try
            'Convert the object Linked XML to a list of connections
            If Not (_landScapeImport.Services Is Nothing) Then
                ' The type match ignores case, so only SAPGUI entries of any casing are kept.
                Dim landscapeConnections = From data In _landScapeImport.Services
                                           Where data.type.ToUpper = "SAPGUI"

                For Each service As LandscapeService In landscapeConnections
                    Dim serviceConnection As New Connection
                    serviceConnection.Name = service.name
                    serviceConnection.MessageServer = String.Empty
                    ' A service with no mode, or mode "0", is treated as load balanced, and its
                    ' server value is used as the logon group.
                    If Not service.modeSpecified Or service.mode = "0" Then
                        serviceConnection.UsesLoadBalancing = True
                        serviceConnection.LogonGroup = service.server
                        If Not _landScapeImport.Messageservers Is Nothing AndAlso _landScapeImport.Messageservers.Count >= 1 Then
                            ' The service's msid is matched against the message server uuid. If
                            ' nothing matches, MessageServer stays empty and SID is not set.
                            Dim landscapeMessageServer = _landScapeImport.Messageservers.Where(Function(m) m.uuid = service.msid)
                            If Not landscapeMessageServer Is Nothing And landscapeMessageServer.Count >= 1 Then
                                serviceConnection.MessageServer = landscapeMessageServer.FirstOrDefault.host
                                serviceConnection.SID = landscapeMessageServer.FirstOrDefault.name
                            End If
                        End If

                    Else
                        serviceConnection.UsesLoadBalancing = False
                        serviceConnection.LogonGroup = String.Empty
                        serviceConnection.MessageServer = String.Empty
                        ' The server is read as host, colon, port. For example "host:3200" gives
                        ' host "host" and system number "00", the last two characters. A server
                        ' without a port is taken as the host alone.
                        If service.server.Contains(":") Then
                            serviceConnection.Host = service.server.Substring(0, service.server.IndexOf(":"))
                            serviceConnection.SystemNumber = Right(service.server, 2)
                        Else
                            serviceConnection.Host = service.server
                        End If
                    End If
                    If service.clientSpecified Then
                        ' The client is padded to three digits, so 1 becomes "001".
                        serviceConnection.Client = service.client.ToString.PadLeft(3, "0"c)
                    End If
                    serviceConnection.Language = service.language
                    serviceConnection.UserName = String.Empty
                    If Not service.user Is Nothing Then
                        serviceConnection.UserName = service.user
                    End If
                    SAPServicesCollection.Add(serviceConnection)
                Next
            End If
            ' Retreive list of includes from provided file and recurse
            Try
                ' Includes are loaded recursively, and each child's connections are appended after
                ' this file's own. Any error while reading includes is swallowed, so only the
                ' connections gathered so far are returned.
                Dim landScapeIncChildren = From data In _landScapeImport.Includes
                                           Select data
                If Not landScapeIncChildren Is Nothing Then
                    For Each child In landScapeIncChildren

                        Dim includeConnections = New SapServices(child.url).SAPServicesCollection
                        For Each connect As Connection In includeConnections
                            SAPServicesCollection.Add(connect)
                        Next
                    Next
                End If

            Catch ex As Exception
                ' no includes to process
            End Try

        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class

Public Class SapServicesPicker
    Private _serviceSelected As Connection = Nothing
    Private _SapServicePickerFormState As SapServicePickerState
    Private _services As List(Of Connection) = Nothing
    ''' <summary>
    ''' Binding the drop-down raises SelectedIndexChanged, and this flag stops that from enabling OK
    ''' before the user picks an item.
    ''' </summary>
    Private _loading As Boolean = True ' Flag if the form is loaded
    Public Property SelectedService As Connection
        Get
            Return _serviceSelected
        End Get
        Set(value As Connection)
            _serviceSelected = value
        End Set
    End Property
    Public Property SapServicePickerFormState() As SapServicePickerState
        Get
            Return _SapServicePickerFormState
        End Get
        Set(ByVal value As SapServicePickerState)
            _SapServicePickerFormState = value
        End Set
    End Property
    Private Sub SapServicesPicker1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'we need to load service/connections data
        'Check first if sap landscape file is available
        Dim fileLocation = $"{Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)}\SAP\Common\SAPUILandscape.xml"
        Try
            OK.Enabled = False ' disable ok button until an item is selected
            _services = New SapServices(fileLocation).SAPServicesCollection ' load SAP landscape containing connections names.

            ' An empty result shows the warning label in place of the drop-down.
            If _services IsNot Nothing And _services.Count >= 1 Then
                SetUpServices() ' Display server choices with the drop down control
            Else
                ConfigFileStatus.Visible = True
                Connections.Visible = False
            End If

            ' This is only reached on success, so after a load error OK stays disabled.
            _loading = False  ' Initialization complete
        Catch ex As FileNotFoundException
            ConfigFileStatus.Visible = True
            Connections.Visible = False
            MsgBox($"Error cannot find SAPUILandscape in : {Environment.NewLine}{fileLocation}")
        Catch ex As Exception
            ConfigFileStatus.Visible = True
            Connections.Visible = False
            MsgBox($"Cannot display Services because of the follow error : {Environment.NewLine}{fileLocation}")
        End Try
    End Sub
    Private Sub SetUpServices()
        Dim serviceDropDown As RadDropDownList = Me.Connections
        serviceDropDown.DisplayMember = "Name"
        serviceDropDown.ValueMember = "Name"
        serviceDropDown.Text = "Select SAP Service....."
        serviceDropDown.DataSource = _services
        ' Binding selects the first item by default, so the selection is cleared to force a real
        ' choice.
        serviceDropDown.SelectedIndex = -1 ' nothing initially
        serviceDropDown.ShowDropDown()
    End Sub
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        'Read the chosen value and assign it to a connection parent variable
        Dim index = Connections.SelectedIndex()
        ' The drop-down is bound to _services, so its index is also the index into the list.
        _serviceSelected = _services.Item(index)
        Me.SapServicePickerFormState = SapServicePickerState.Apply
        ' Setting DialogResult ends ShowDialog and hides the form, so the caller can still read
        ' SelectedService and the state. (Hide alone leaves the owner disabled under Mono.)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.SapServicePickerFormState = SapServicePickerState.Blank
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Connections_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles Connections.SelectedIndexChanged
        Try
            If Not _loading Then
                OK.Enabled = Connections.SelectedIndex >= 0 ' enable ok button when an item is selected and not loading
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
