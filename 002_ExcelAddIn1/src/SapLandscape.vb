Imports System.Xml.Serialization

''' <summary>
''' The SAP GUI landscape file (SAPUILandscape.xml and the files it includes) as SapServices reads
''' it through XmlSerializer. Only the elements and attributes SapServices uses are mapped; the
''' serializer skips the rest.
''' </summary>
<XmlRoot("Landscape")>
Public Class Landscape

    <XmlArray("Services"), XmlArrayItem("Service")>
    Public Property Services As LandscapeService()

    <XmlArray("Messageservers"), XmlArrayItem("Messageserver")>
    Public Property Messageservers As LandscapeMessageserver()

    <XmlArray("Includes"), XmlArrayItem("Include")>
    Public Property Includes As LandscapeInclude()

End Class

''' <summary>
''' A system entry. The mode attribute is absent or 0 for a load-balanced logon (server is then the
''' logon group and msid points to a message server), otherwise server is host:port.
''' </summary>
Public Class LandscapeService

    <XmlAttribute> Public Property type As String
    <XmlAttribute> Public Property name As String
    <XmlAttribute> Public Property server As String
    <XmlAttribute> Public Property msid As String
    <XmlAttribute> Public Property language As String
    <XmlAttribute> Public Property user As String

    <XmlAttribute> Public Property mode As Byte
    <XmlIgnore> Public Property modeSpecified As Boolean

    <XmlAttribute> Public Property client As UShort
    <XmlIgnore> Public Property clientSpecified As Boolean

End Class

Public Class LandscapeMessageserver

    <XmlAttribute> Public Property uuid As String
    <XmlAttribute> Public Property name As String
    <XmlAttribute> Public Property host As String

End Class

''' <summary>
''' Another landscape file; url is a file path or, when it contains "://", read over the web.
''' </summary>
Public Class LandscapeInclude

    <XmlAttribute> Public Property url As String

End Class
