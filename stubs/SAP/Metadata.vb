' Stand-in for the SAP .NET Connector (sapnco): the metadata that an SAP system hands out for its function modules
' (parameters, structures, fields, ABAP exceptions). Here it is built from SapSystem.xml by SapSystem.
Namespace SAP.Middleware.Connector

    ' Member names are those of the connector: definitions stored in workbooks hold them as text.
    Public Enum RfcDataType
        ''' <summary>
        ''' Only part of the connector's enum is declared here. The connector also has data types
        ''' such as DECF16, DECF34 and ABAPOBJECT, which have no member in this stub.
        ''' </summary>
        [CHAR]
        [DATE]
        BCD
        TIME
        [BYTE]
        TABLE
        NUM
        FLOAT
        INT
        INT2
        INT1
        [STRUCTURE]
        [STRING]
        XSTRING
    End Enum

    Public Enum RfcDirection
        IMPORT
        EXPORT
        CHANGING
        TABLES
    End Enum

    Public MustInherit Class RfcElementMetadata
        Public ReadOnly Property Name As String
        Public ReadOnly Property DataType As RfcDataType
        Public ReadOnly Property NucLength As Integer
        Public ReadOnly Property UcLength As Integer
        Public ReadOnly Property Decimals As Integer
        Public ReadOnly Property Documentation As String
        ' Line type of a STRUCTURE or TABLE element.
        Friend ReadOnly LineType As RfcStructureMetadata

        Friend Sub New(Name As String, DataType As RfcDataType, Length As Integer, Decimals As Integer, Documentation As String, LineType As RfcStructureMetadata)
            Me.Name = Name
            Me.DataType = DataType
            Me.NucLength = Length
            ' Character-like types take two bytes per character in a Unicode system.
            Select Case DataType
                Case RfcDataType.CHAR, RfcDataType.NUM, RfcDataType.DATE, RfcDataType.TIME
                    Me.UcLength = 2 * Length
                Case Else
                    Me.UcLength = Length
            End Select
            Me.Decimals = Decimals
            Me.Documentation = Documentation
            Me.LineType = LineType
        End Sub
    End Class

    Public Class RfcFieldMetadata
        Inherits RfcElementMetadata
        Friend Sub New(Name As String, DataType As RfcDataType, Length As Integer, Decimals As Integer, Documentation As String, LineType As RfcStructureMetadata)
            MyBase.New(Name, DataType, Length, Decimals, Documentation, LineType)
        End Sub
    End Class

    Public Class RfcParameterMetadata
        Inherits RfcElementMetadata
        Public ReadOnly Property Direction As RfcDirection
        Public ReadOnly Property [Optional] As Boolean
        Public ReadOnly Property DefaultValue As String
        ' The parameter's element in SapSystem.xml (value expressions for outputs).
        Friend ReadOnly Definition As XElement

        Friend Sub New(Name As String, DataType As RfcDataType, Length As Integer, Decimals As Integer, Documentation As String, LineType As RfcStructureMetadata,
                       Direction As RfcDirection, IsOptional As Boolean, DefaultValue As String, Definition As XElement)
            MyBase.New(Name, DataType, Length, Decimals, Documentation, LineType)
            Me.Direction = Direction
            Me.Optional = IsOptional
            Me.DefaultValue = DefaultValue
            Me.Definition = Definition
        End Sub

        Public ReadOnly Property ValueMetadataAsStructureMetadata As RfcStructureMetadata
            Get
                If DataType <> RfcDataType.STRUCTURE Then Throw New RfcInvalidParameterException("Parameter " & Name & " is not a structure")
                Return LineType
            End Get
        End Property
    End Class

    Public Class RfcStructureMetadata
        Public ReadOnly Property Name As String
        Friend ReadOnly Fields As New List(Of RfcFieldMetadata)

        Friend Sub New(Name As String)
            Me.Name = Name
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Fields.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As RfcFieldMetadata
            Get
                Return Fields(index)
            End Get
        End Property
    End Class

    Public Class RfcAbapExceptionMetadata
        Public ReadOnly Property Key As String
        Public ReadOnly Property Message As String

        Friend Sub New(Key As String, Message As String)
            Me.Key = Key
            Me.Message = Message
        End Sub
    End Class

    Public Class RfcFunctionMetadata
        Public ReadOnly Property Name As String
        Friend ReadOnly Parameters As New List(Of RfcParameterMetadata)
        Friend ReadOnly Exceptions As New List(Of RfcAbapExceptionMetadata)
        Friend Description As String
        Friend Group As String
        ' Built-in behaviour (CallTransaction, Record, ReadTable, FunctionSearch) or empty for one driven by the data file.
        Friend Handler As String
        Friend NumberRange As String

        Friend Sub New(Name As String)
            Me.Name = Name
        End Sub

        Public ReadOnly Property ParameterCount As Integer
            Get
                Return Parameters.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As RfcParameterMetadata
            Get
                Return Parameters(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As RfcParameterMetadata
            Get
                Dim p = Parameters.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Throw New RfcInvalidParameterException("Element " & name & " of container metadata " & Me.Name & " unknown")
                Return p
            End Get
        End Property

        Public ReadOnly Property ExceptionCount As Integer
            Get
                Return Exceptions.Count
            End Get
        End Property

        Public Function GetAbapException(index As Integer) As RfcAbapExceptionMetadata
            Return Exceptions(index)
        End Function

        Public Function GetDescription() As String
            Return Description
        End Function
    End Class

End Namespace
