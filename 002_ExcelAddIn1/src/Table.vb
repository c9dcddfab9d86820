' Holds a named, described table with its export and import parameter lists. It is marked for
' binary, WCF data-contract and XML serialization, with its XML element names fixed by attribute.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Xml.Serialization

<Serializable()>
<DataContract()>
<XmlSerializerFormat()>
Public Class Table
    <DataMember()>
    <XmlElement("Name")>
    Public Property Name() As String
    <DataMember()>
    <XmlElement("Description")>
    Public Property Description() As String
    <DataMember()>
    <XmlElement("ExportRowList")>
    Public Property ExportRowList() As List(Of RfcParameterExport)
    <DataMember()>
    <XmlElement("ImportRowList")>
    Public Property ImportRowList() As List(Of RfcParameterImport)
End Class
