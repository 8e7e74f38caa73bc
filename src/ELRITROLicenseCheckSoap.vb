' Declares the client-side WCF service contract for a license service with five SOAP operations,
' each sending three strings and returning one string. A channel or client built on this interface
' finds its endpoint through the ConfigurationName. Every call is serialized with XmlSerializer,
' and callers must interpret the returned string themselves.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Net.Http
Imports System.ServiceModel
Imports System.Web

''' <summary>
''' ConfigurationName must match the contract attribute of an endpoint element in the application's
''' configuration, or the channel factory cannot locate an endpoint for this contract.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="https://service.example/", ConfigurationName:="ELRITROLicenseService.ELRITROLicenseCheckSoap")>  _
Friend Interface ELRITROLicenseCheckSoap
    
    ''' <summary>
    ''' A ReplyAction of asterisk makes the client accept a reply carrying any action header, and
    ''' SupportFaults lets SOAP fault details be read through XmlSerializer as well; the other four
    ''' operations repeat this setup with their own Action URIs.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/GetLatestLicense", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function GetLatestLicense(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/UpdateRegistration", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function UpdateRegistration(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/LicenseTick", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function LicenseTick(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/Coupon", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function Coupon(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/Subscription", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function Subscription(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
End Interface
