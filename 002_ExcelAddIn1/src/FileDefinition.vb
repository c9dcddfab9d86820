' Holds a file's actions, data fields and parameters, marked for both DataContract and
' XmlSerializer serialization so WCF can carry it.
Imports System.Runtime.Serialization
Imports System.ServiceModel

<Serializable()> _
<DataContract()> _
<XmlSerializerFormat()> _
Public Class FileDefinition

    <DataMember()> _
    <System.Xml.Serialization.XmlElement(ElementName:="Actions")> _
    Public Property Actions As List(Of Action)

    <DataMember()> _
    <System.Xml.Serialization.XmlElement(ElementName:="DataFieldList")> _
    Public Property DataFieldList As List(Of DataField)

    <DataMember()> _
    <System.Xml.Serialization.XmlElement(ElementName:="ParameterList")> _
    Public Property ParameterList As List(Of Parameter)

    ''' <summary>
    ''' Id has no DataMember attribute, so DataContractSerializer omits it.
    ''' </summary>
    Public Property Id As Integer
End Class
