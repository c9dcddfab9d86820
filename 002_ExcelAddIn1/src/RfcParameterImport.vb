Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports SAP.Middleware.Connector

''' <summary>
''' Import parameter that keeps the default value from its metadata, marked for binary,
''' data-contract and XML serialization.
''' </summary>
<Serializable()> _
<DataContract()> _
<XmlSerializerFormat()> _
Public Class RfcParameterImport
    Inherits RfcParameter

    ''' <summary>
    ''' Serialized under the fixed element name "_DefaultValue", so renaming the field keeps stored
    ''' XML readable.
    ''' </summary>
    <DataMember()> _
    <System.Xml.Serialization.XmlElement(ElementName:="_DefaultValue")> _
    Private _DefaultValue As String

    Public ReadOnly Property DefaultValue As String
        Get
            Return _DefaultValue
        End Get
    End Property

    Sub New(Metadata As RfcParameterMetadata)
        Initialize(Metadata)
        ' Set after Initialize so it overrides anything Initialize sets.
        Me._Type = RfcParameterType.Import
        _DefaultValue = Metadata.DefaultValue
    End Sub

    Public Sub Refresh(Metadata As RfcParameterMetadata)
        Initialize(Metadata)
        ' Refresh replaces any stored default with the metadata's.
        _DefaultValue = Metadata.DefaultValue
    End Sub

    Public ReadOnly Property HasActiveField As Boolean
        Get
            ' True when at least one field is Included; with no fields, or none included,
            ' FirstOrDefault yields the Boolean default False.
            Return Me.Fields.Where(Function(f) f.Included).Select(Function(f) f.Included).FirstOrDefault
        End Get
    End Property
End Class
