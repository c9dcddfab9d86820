' Keeps named SAP connection definitions in an XML file and turns one of them, together with the
' current user's logon details, into RfcConfigParameters for the SAP .NET Connector. The
' constructor and ReloadSetup fill the Connections dictionary from the file when it exists, keyed
' by each Connection's Name. SaveSetup writes that dictionary back in the same element layout
' LoadSetup reads. GetParameters looks a destination up by name and combines server fields from
' the stored Connection with client, user, password and language from CurrentUserLogin, which
' SaveSetup never writes to the file.
Imports SAP.Middleware.Connector
''' <summary>
''' One saved connection definition; its Name is the dictionary key, and the load-balancing flag
''' decides which of the server fields GetParameters uses.
''' </summary>
Public Class Connection

    Public Property Name As String
    Public Property UsesLoadBalancing As Boolean
    Public Property UseAsDefault As Boolean
    Public Property Client As String
    Public Property UserName As String
    Public Property Language As String
    Public Property Host As String
    Public Property SystemNumber As String
    Public Property MessageServer As String
    Public Property SID As String
    Public Property LogonGroup As String
End Class
Public Class SAPDestinationConfigNETCon
    Private _connection As Connection
    ''' <summary>
    ''' Logon details held only in memory; GetParameters takes user, password, client and language
    ''' from here rather than from the Connection.
    ''' </summary>
    Public Class CurrentUserDetails
        Public Property Client As String
        Public Property UserName As String
        Public Property Language As String
        Public Property Password As String

    End Class
    Public Property CurrentUserLogin As CurrentUserDetails = New CurrentUserDetails

    ''' <summary>
    ''' Keyed by Connection.Name, so two connections can't share a name.
    ''' </summary>
    Public Property Connections As Dictionary(Of String, Connection)
    ''' <summary>
    ''' Builds a new list on every read, so changes to the returned list don't reach the dictionary.
    ''' </summary>
    Public ReadOnly Property ConnectionList As List(Of Connection)
        Get
            Return Connections.Values.ToList
        End Get
    End Property

    Private FileName As String

    ''' <summary>
    ''' Overwrites the file with one Connection element per dictionary entry; Boolean flags are
    ''' written as "true" or "false" so LoadSetup can convert them back.
    ''' </summary>
    Public Sub SaveSetup()
        Dim xdoc As XDocument = New XDocument()
        xdoc.Declaration = New XDeclaration("1.0", "UTF-8", Nothing)
        Dim ConnectionsElement As New XElement("Connections")
        For Each conx In Connections

            Dim ConnectionElement As New XElement("Connection",
                                New XElement("Client", conx.Value.Client),
                                New XElement("Host", conx.Value.Host),
                                New XElement("Language", conx.Value.Language),
                                New XElement("LogonGroup", conx.Value.LogonGroup),
                                New XElement("MessageServer", conx.Value.MessageServer),
                                New XElement("Name", conx.Value.Name),
                                New XElement("SID", conx.Value.SID),
                                New XElement("SystemNumber", conx.Value.SystemNumber),
                                New XElement("UseAsDefault", conx.Value.UseAsDefault),
                                New XElement("UserName", conx.Value.UserName),
                                New XElement("UsesLoadBalancing", conx.Value.UsesLoadBalancing))
            ConnectionsElement.Add(ConnectionElement)
        Next
        xdoc.Add(ConnectionsElement)
        xdoc.Save(FileName)
    End Sub
    ''' <summary>
    ''' Replaces the dictionary before loading, so a missing file leaves it empty instead of keeping
    ''' the old entries.
    ''' </summary>
    Public Sub ReloadSetup()
        Connections = New Dictionary(Of String, Connection)()
        If IO.File.Exists(FileName) Then LoadSetup()
    End Sub

    Private Sub LoadSetup()
        ' Only the first Connections element is read; Connection elements outside it are ignored.
        Dim xt = From xml In XDocument.Load(FileName).Descendants("Connections") Take 1

        Connections = New Dictionary(Of String, Connection)()

        ' A missing child element yields Nothing for that string property rather than an error.
        For Each ct In xt.Descendants("Connection")
            Dim oConx As Connection = New Connection() With {
                .Client = ct.Descendants("Client").Value,
                .Host = ct.Descendants("Host").Value,
                .Language = ct.Descendants("Language").Value,
                .LogonGroup = ct.Descendants("LogonGroup").Value,
                .MessageServer = ct.Descendants("MessageServer").Value,
                .Name = ct.Descendants("Name").Value,
                .SID = ct.Descendants("SID").Value,
                .SystemNumber = ct.Descendants("SystemNumber").Value,
                .UserName = ct.Descendants("UserName").Value
            }
            ' A flag text that doesn't convert to Boolean falls back to False instead of stopping
            ' the load.
            Try
                oConx.UseAsDefault = ct.Descendants("UseAsDefault").Value
            Catch ex As Exception
                oConx.UseAsDefault = False
            End Try
            Try
                oConx.UsesLoadBalancing = ct.Descendants("UsesLoadBalancing").Value
            Catch ex As Exception
                oConx.UsesLoadBalancing = False
            End Try
            ' A second Connection with the same Name makes Add throw, which ends the load part way
            ' through.
            Connections.Add(oConx.Name, oConx)
        Next

    End Sub
    ''' <summary>
    ''' Same load path as ReloadSetup, but also remembers the file path that SaveSetup and LoadSetup
    ''' use.
    ''' </summary>
    Public Sub New(FileName As String)
        Me.FileName = FileName
        Connections = New Dictionary(Of String, Connection)()
        If IO.File.Exists(FileName) Then LoadSetup()
    End Sub
    Public Event ConfigurationChanged As RfcDestinationManager.ConfigurationChangeHandler

    ''' <summary>
    ''' Shorthand that asks for Normal batch mode.
    ''' </summary>
    Public Function GetParameters(ByVal destinationName As String) As RfcConfigParameters
        Return GetParameters(destinationName, ISAPCallTransaction.BatchMode.Normal)
    End Function


    Public Function GetParameters(ByVal destinationName As String, BatchMode As ISAPCallTransaction.BatchMode) As RfcConfigParameters
        Dim parms As New RfcConfigParameters()

        ' An unknown destination name throws KeyNotFoundException here, before any parameter is
        ' added.
        Dim oConx = Connections(destinationName)
        ' Load-balanced logon uses message server, system id and logon group; otherwise the direct
        ' application server host and system number are used.
        If oConx.UsesLoadBalancing Then
            parms.Add("MSHOST", oConx.MessageServer)
            parms.Add(RfcConfigParameters.SystemID, oConx.SID)
            parms.Add(RfcConfigParameters.LogonGroup, oConx.LogonGroup)
        Else
            parms.Add(RfcConfigParameters.AppServerHost, oConx.Host)
            parms.Add(RfcConfigParameters.SystemNumber, oConx.SystemNumber)
        End If

        parms.Add(RfcConfigParameters.User, CurrentUserLogin.UserName)
        parms.Add(RfcConfigParameters.Password, CurrentUserLogin.Password)
        parms.Add(RfcConfigParameters.Client, CurrentUserLogin.Client)
        parms.Add(RfcConfigParameters.Language, CurrentUserLogin.Language)

        ' ShowAllScreens and StoppOnErrors both set USE_SAPGUI to "2", Normal sets "0", and any
        ' other mode adds no USE_SAPGUI entry.
        Select Case BatchMode
            Case ISAPCallTransaction.BatchMode.Normal
                parms.Add("USE_SAPGUI", "0")
            Case ISAPCallTransaction.BatchMode.ShowAllScreens
                parms.Add("USE_SAPGUI", "2")
            Case ISAPCallTransaction.BatchMode.StoppOnErrors
                parms.Add("USE_SAPGUI", "2")
        End Select

        ' Joins the two objects' hash codes with the mode name, so the same Connection and
        ' CurrentUserLogin instances in Normal mode always give the same name ending in "Normal",
        ' while a different mode gives a different one.
        parms.Add("NAME", oConx.GetHashCode.ToString + CurrentUserLogin.GetHashCode.ToString + BatchMode.ToString)

        Return parms
    End Function
End Class
