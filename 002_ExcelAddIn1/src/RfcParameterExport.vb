' Treats SAP connector parameter metadata as an export parameter; the constructor and Refresh both
' call the inherited Initialize, and only the constructor sets the Export type.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports SAP.Middleware.Connector

<Serializable()> _
<DataContract()> _
<XmlSerializerFormat()> _
Public Class RfcParameterExport
    Inherits RfcParameter
    Sub New(Metadata As RfcParameterMetadata)
        Initialize(Metadata)
        Me._Type = RfcParameterType.Export
    End Sub

    Public Sub Refresh(Metadata As RfcParameterMetadata)
        Initialize(Metadata)
    End Sub

    Public ReadOnly Property HasActiveField As Boolean
        Get
            ' This is True when at least one field is included; with no match, FirstOrDefault
            ' returns the Boolean default False.
            Return Me.Fields.Where(Function(f) f.Included).Select(Function(f) f.Included).FirstOrDefault
        End Get
    End Property
End Class
