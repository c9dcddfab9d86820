' Stand-in for the SAP .NET Connector (sapnco): logon parameters, destinations, the repository and the exceptions.
' There is no network: a destination talks to the in-process SAP system stand-in (SapSystem, data in SapSystem.xml).
Namespace SAP.Middleware.Connector

    Public Class RfcConfigParameters
        Inherits Dictionary(Of String, String)

        Public Const AppServerHost As String = "ASHOST"
        Public Const SystemNumber As String = "SYSNR"
        Public Const SystemID As String = "SYSID"
        Public Const LogonGroup As String = "GROUP"
        Public Const User As String = "USER"
        Public Const Password As String = "PASSWD"
        Public Const Client As String = "CLIENT"
        Public Const Language As String = "LANG"

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
    End Class

    Public Class RfcDestinationManager
        Public Delegate Sub ConfigurationChangeHandler(destinationName As String, args As EventArgs)

        ''' <summary>A destination for the given parameters; the logon happens at the first call (Ping, Repository use, Invoke).</summary>
        Public Shared Function GetDestination(parameters As RfcConfigParameters) As RfcDestination
            Return New RfcDestination(parameters)
        End Function
    End Class

    Public Class RfcDestination
        Private ReadOnly Parameters As New RfcConfigParameters
        Private _Repository As RfcRepository

        Friend Sub New(Parameters As RfcConfigParameters)
            For Each p In Parameters
                Me.Parameters(p.Key) = p.Value
            Next
        End Sub

        Public ReadOnly Property Repository As RfcRepository
            Get
                If _Repository Is Nothing Then _Repository = New RfcRepository(Me)
                Return _Repository
            End Get
        End Property

        ''' <summary>Logs on and off again; throws RfcLogonException with the reason when the logon fails.</summary>
        Public Sub Ping()
            Logon()
        End Sub

        Friend Function Parameter(key As String) As String
            Dim v As String = Nothing
            Return If(Parameters.TryGetValue(key, v) AndAlso v IsNot Nothing, v, "")
        End Function

        Friend Function Logon() As SapSession
            Return SapSystem.Current.Logon(Me)
        End Function
    End Class

    Public Class RfcRepository
        Private ReadOnly Destination As RfcDestination

        Friend Sub New(Destination As RfcDestination)
            Me.Destination = Destination
        End Sub

        Public Function GetFunctionMetadata(name As String) As RfcFunctionMetadata
            Destination.Logon()
            Return SapSystem.Current.GetFunctionMetadata(name)
        End Function

        Public Function CreateFunction(name As String) As IRfcFunction
            Return New RfcFunction(GetFunctionMetadata(name))
        End Function
    End Class

    Public Class RfcBaseException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class RfcLogonException
        Inherits RfcBaseException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class RfcInvalidParameterException
        Inherits RfcBaseException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class RfcTypeConversionException
        Inherits RfcBaseException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>A runtime error in the called function module (e.g. a mandatory parameter missing).</summary>
    Public Class RfcAbapRuntimeException
        Inherits RfcBaseException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>An exception the function module raised; Key is its name.</summary>
    Public Class RfcAbapException
        Inherits RfcBaseException
        Public ReadOnly Property Key As String
        Public Sub New(key As String, message As String)
            MyBase.New(If(String.IsNullOrEmpty(message), key, key & ": " & message))
            Me.Key = key
        End Sub
    End Class

End Namespace
