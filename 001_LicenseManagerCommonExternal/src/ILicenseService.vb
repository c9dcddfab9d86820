' Declares the service contract for activating, deactivating and updating licenses and for looking
' up a product by code. It also declares the result codes and a product attribute record exchanged
' with it, both marked with data-contract attributes so they can cross the service boundary.
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports LicenseManager.Common
<ServiceContract()>
Public Interface ILicenseService

    <OperationContract()>
    Function Activate(ActivationData As LicenceActivationData) As LicenseResponse

    <OperationContract()>
    Function Deactivate(LicenseData As LicenseData) As LicenseResponse

    <OperationContract()>
    Function Update(LicenseData As LicenseData) As LicenseResponse

    <OperationContract()>
    Function GetProduct(ProductCode As String) As ProductInformation

End Interface
''' <summary>
''' Values are implicit and start at zero, so OK is 0; inserting or reordering members changes the
''' numbers the other side receives. Each member needs EnumMember to be serialized.
''' </summary>
<DataContract()>
Public Enum ExceptionCode
    <EnumMember()> OK                               '-Operation successful
    <EnumMember()> LicenseKeyNotFound               '-License key not found
    <EnumMember()> LicenseKeyAlreadyActivated       '-License key already activated
    <EnumMember()> InstallationIdAlreadyActivated   '-Installation Id already activated
    <EnumMember()> MaxInstallationsReached          '-Maximum installations reached
    <EnumMember()> LicenseExpired                   '-License expired
    <EnumMember()> MaintennanceExpired
    <EnumMember()> InstallationIdNotRegistered      '-Installation Id not registered to this license key
    <EnumMember()> UnexpectedException
    <EnumMember()> ServiceException
    <EnumMember()> FileException
    <EnumMember()> InitializtionException

End Enum

<Serializable()>
<DataContract()>
<XmlSerializerFormat()>
Public Class ProductAttributeExt

    ''' <summary>
    ''' Backing fields for the three string properties; nothing validates them, so any of them may
    ''' be Nothing.
    ''' </summary>
    Private _AttributeCode As String
    Private _AttributeName As String
    Private _AttributeValue As String

    ''' <summary>
    ''' DataMember and XmlElement both use the property name, so the element reads the same under
    ''' either serializer.
    ''' </summary>
    <DataMember()>
    <XmlElement(ElementName:="AttributeCode")>
    Public Property AttributeCode As String
        Get
            Return _AttributeCode
        End Get
        Set(value As String)
            _AttributeCode = value
        End Set
    End Property

    <DataMember()>
    <XmlElement(ElementName:="AttributeName")>
    Public Property AttributeName As String
        Get
            Return _AttributeName
        End Get
        Set(value As String)
            _AttributeName = value
        End Set
    End Property

    <DataMember()>
    <XmlElement(ElementName:="AttributeValue")>
    Public Property AttributeValue As String
        Get
            Return _AttributeValue
        End Get
        Set(value As String)
            _AttributeValue = value
        End Set
    End Property
End Class
