' Data classes that describe actions, their execution steps, authorization checks and data fields.
' They are marked for both DataContractSerializer and XmlSerializer, with XmlElement names that
' match the property names. An Action holds a list of IExecutionStep entries and a list of
' Authorization entries. ExecutionStep supplies the shared name, description and field id, and
' subclasses such as ExecutionStepBAPI fix the step Type in their constructor. DataField describes
' one field by RFC data type and nesting level and derives a range name from its Name.
Imports System.Xml.Serialization
Imports SAP.Middleware.Connector
Imports System.Runtime.Serialization
Imports System.ServiceModel

<DataContract, Serializable, XmlSerializerFormat>
 Public Class Authorization
    ''' <summary>
    ''' Starts the object and its three field/value pairs as empty strings so serialization writes
    ''' empty elements instead of skipping them; Name and Description stay Nothing.
    ''' </summary>
    Public Sub New()
        AuthObject = String.Empty
        Field1 = String.Empty
        Field2 = String.Empty
        Field3 = String.Empty
        Value1 = String.Empty
        Value2 = String.Empty
        Value3 = String.Empty
    End Sub

    <DataMember>
    <XmlElement(ElementName:="Name")>
    Public Property Name As String
    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description As String
    <DataMember>
    <XmlElement(ElementName:="AuthObject")>
    Public Property AuthObject As String
    <DataMember>
    <XmlElement(ElementName:="Field1")>
    Public Property Field1 As String
    <DataMember>
    <XmlElement(ElementName:="Field2")>
    Public Property Field2 As String
    <DataMember>
    <XmlElement(ElementName:="Field3")>
    Public Property Field3 As String
    <DataMember>
    <XmlElement(ElementName:="Value1")>
    Public Property Value1 As String
    <DataMember>
    <XmlElement(ElementName:="Value2")>
    Public Property Value2 As String
    <DataMember>
    <XmlElement(ElementName:="Value3")>
    Public Property Value3 As String
End Class

''' <summary>
''' Step that names a BAPI and carries the parameter lists exported to and imported from it.
''' </summary>
<DataContract, Serializable, XmlSerializerFormat>
Public Class ExecutionStepBAPI
    Inherits ExecutionStep

    <DataMember>
    <XmlElement(ElementName:="BAPIName")>
    Public Property BAPIName As String
    <DataMember>
    <XmlElement(ElementName:="ExportList")>
    Public Property ExportList As List(Of RfcParameterExport)

    <DataMember>
    <XmlElement(ElementName:="ImportList")>
    Public Property ImportList As List(Of RfcParameterImport)

    ''' <summary>
    ''' Type has no DataMember attribute, so the constructor is what restores it after data-contract
    ''' deserialization.
    ''' </summary>
    Public Sub New()
        MyBase.Type = IExecutionStep.ExecutionStepType.BAPI
    End Sub
End Class

<DataContract, Serializable, XmlSerializerFormat>
Public MustInherit Class ExecutionStep
    Implements IExecutionStep
    ''' <summary>
    ''' Protected so only subclasses such as ExecutionStepBAPI, which set Type, can be built.
    ''' </summary>
    Protected Sub New()
    End Sub

    <DataMember>
    <XmlElement(ElementName:="Name")>
    Public Property Name As String Implements IExecutionStep.Name
    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description As String Implements IExecutionStep.Description
    ''' <summary>
    ''' Not marked as a DataMember, so the data-contract serializer leaves it out; each subclass
    ''' sets it in its constructor.
    ''' </summary>
    Public Property Type As IExecutionStep.ExecutionStepType

    Private Property _actionFieldId As Integer
    ''' <summary>
    ''' Wraps a private property and, like Type, carries no DataMember attribute.
    ''' </summary>
    Public Property ActionFieldId As Integer Implements IExecutionStep.ActionFieldId
        Get
            Return _actionFieldId
        End Get
        Set(value As Integer)
            _actionFieldId = value
        End Set
    End Property

End Class

''' <summary>
''' Brackets let the class be named Action; it bundles menu text, an active flag, ordered execution
''' steps and the authorizations tied to them.
''' </summary>
<DataContract, Serializable, XmlSerializerFormat>
Public Class [Action]
    <DataMember>
    <XmlElement(ElementName:="Name")>
    Public Property Name As String
    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description As String
    <DataMember>
    <XmlElement(ElementName:="MenuText")>
    Public Property MenuText As String

    <DataMember>
    <XmlElement(ElementName:="Active")>
    Public Property Active As Boolean

    <DataMember>
    <XmlElement(ElementName:="ExecutionSteps")>
    Public Property ExecutionSteps As List(Of IExecutionStep)

    <DataMember>
    <XmlElement(ElementName:="Authorizations")>
    Public Property Authorizations As List(Of Authorization)
    ''' <summary>
    ''' Not marked as a DataMember, so data-contract serialization leaves it out.
    ''' </summary>
    Public Property Id As Integer
End Class

<DataContract, Serializable, XmlSerializerFormat>
Public Class DataField

    ''' <summary>
    ''' How deeply a field sits in the data it belongs to, from a standalone value through header to
    ''' two levels of lines.
    ''' </summary>
    Public Enum DataTypeNestingLevel
        Individual
        Header
        LineLevel1
        LineLevel2
    End Enum

    <DataMember>
    <XmlElement(ElementName:="Name")>
    Public Property Name As String
    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description As String
    <DataMember>
    <XmlElement(ElementName:="HeaderText")>
    Public Property HeaderText As String
    <DataMember>
    <XmlElement(ElementName:="Type")>
    Public Property [Type] As RfcDataType
    <DataMember>
    <XmlElement(ElementName:="Level")>
    Public Property Level As DataTypeNestingLevel
    ''' <summary>
    ''' Prefixes the field name, so a field named Material gives "DataFieldMaterial"; an empty Name
    ''' gives just "DataField".
    ''' </summary>
    Public ReadOnly Property NamedRange As String
        Get
            Return "DataField" + Name
        End Get
    End Property
End Class
