' Wraps one SAP field's metadata, exposing its name, documentation, type, length and decimals
' straight from it. It adds two settable choices: which FieldAction applies and a fixed value.
Imports SAP.Middleware.Connector

Public Class RfcFieldMetadataExtended
    ''' <summary>
    ''' Every read-only property reads this object when called, so it must be set before they are
    ''' used.
    ''' </summary>
    Public Property RfcFieldMetadata As RfcFieldMetadata
    Public ReadOnly Property FieldName As String
        Get
            Return RfcFieldMetadata.Name
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return RfcFieldMetadata.Documentation
        End Get
    End Property
    Public ReadOnly Property DataType As RfcDataType
        Get
            Return RfcFieldMetadata.DataType
        End Get
    End Property
    Public ReadOnly Property Length As Integer
        Get
            Return RfcFieldMetadata.NucLength
        End Get
    End Property
    Public ReadOnly Property Decimals As Integer
        Get
            Return RfcFieldMetadata.Decimals
        End Get
    End Property
    Public Enum FieldAction
        NotUsed
        FixedValue
        DataField
        Parameter
    End Enum

    ''' <summary>
    ''' New fields start unused with an empty fixed value.
    ''' </summary>
    Public Property Action As FieldAction = FieldAction.NotUsed

    Public Property FixedValue As String = String.Empty


    Public Sub New(RfcFieldMetadata As RfcFieldMetadata)
        Me.RfcFieldMetadata = RfcFieldMetadata
    End Sub
End Class
