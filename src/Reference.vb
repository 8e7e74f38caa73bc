' Provides three client-side pieces for remote registration and licensing. A WCF client forwards
' three-string license calls (GetLatestLicense, UpdateRegistration, LicenseTick, Coupon,
' Subscription) to its channel. An ASMX-style SoapHttpClientProtocol proxy sends one Upload call
' of fourteen strings synchronously, through Begin/End, or through an event raised on completion
' with UploadCompletedEventArgs. Four data-contract body classes each carry the same ordered Code,
' Document and KeyCode members.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols


''' <summary>
''' Unlike the email client, these operations take and return plain strings with no request or
''' response wrappers. Each member forwards its arguments unchanged to the channel that ClientBase
''' creates from the chosen endpoint.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Friend Class ELRITROLicenseCheckSoapClient
    Inherits System.ServiceModel.ClientBase(Of ELRITROLicenseCheckSoap)
    Implements ELRITROLicenseCheckSoap
    
    ''' <summary>
    ''' The constructors choose the endpoint just as in the email client: from configuration, by
    ''' configuration name, by name with an overriding address, or from a binding and address given
    ''' in code.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Code, Document and KeyCode are passed in this order. The channel's string reply is returned
    ''' unchanged, and any fault propagates to the caller as an exception.
    ''' </summary>
    Public Function GetLatestLicense(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String Implements ELRITROLicenseCheckSoap.GetLatestLicense
        Return MyBase.Channel.GetLatestLicense(Code, Document, KeyCode)
    End Function
    
    Public Function UpdateRegistration(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String Implements ELRITROLicenseCheckSoap.UpdateRegistration
        Return MyBase.Channel.UpdateRegistration(Code, Document, KeyCode)
    End Function
    
    Public Function LicenseTick(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String Implements ELRITROLicenseCheckSoap.LicenseTick
        Return MyBase.Channel.LicenseTick(Code, Document, KeyCode)
    End Function
    
    Public Function Coupon(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String Implements ELRITROLicenseCheckSoap.Coupon
        Return MyBase.Channel.Coupon(Code, Document, KeyCode)
    End Function
    
    Public Function Subscription(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String Implements ELRITROLicenseCheckSoap.Subscription
        Return MyBase.Channel.Subscription(Code, Document, KeyCode)
    End Function
End Class

''' <summary>
''' The WebServiceBinding attribute names the SOAP binding and namespace that the base class uses
''' when it serializes calls from this proxy.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.0.30319.17929"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="ELRITROServiceSoap", [Namespace]:="https://service.example/")>  _
Friend Class ELRITROService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Created on the first UploadAsync and reused for all later ones, so every completion posts
    ''' back through the same delegate.
    ''' </summary>
    Private UploadOperationCompleted As System.Threading.SendOrPostCallback
    
    Public Sub New()
        MyBase.New
        ' Every instance starts with this endpoint. Callers may assign Url before a call to target
        ' another one.
        Me.Url = "https://registration.service.example/ELRITROService.asmx"
    End Sub
    
    ''' <summary>
    ''' Raised only by OnUploadOperationCompleted, after an UploadAsync call finishes, fails or is
    ''' cancelled.
    ''' </summary>
    Public Event UploadCompleted As UploadCompletedEventHandler
    
    ''' <summary>
    ''' Invoke reads this method's SoapDocumentMethod attribute to form the Upload action and
    ''' wrapped literal body. The object array must therefore follow the parameter order of this
    ''' signature, since values are matched to parameters by position.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/Upload", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function Upload(ByVal CCode As String, ByVal tFirstName As String, ByVal tLastName As String, ByVal teMail As String, ByVal tELRITROSite As String, ByVal tComments As String, ByVal tCompany As String, ByVal tAddress1 As String, ByVal tAddress2 As String, ByVal tCity As String, ByVal tState As String, ByVal tZipCode As String, ByVal tCountry As String, ByVal tPhone1 As String) As String
        Dim results() As Object = Me.Invoke("Upload", New Object() {CCode, tFirstName, tLastName, teMail, tELRITROSite, tComments, tCompany, tAddress1, tAddress2, tCity, tState, tZipCode, tCountry, tPhone1})
        ' The first element of results holds the return value. A SOAP fault throws from Invoke
        ' before this line is reached.
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Starts the same Upload request without blocking. The returned IAsyncResult must later be
    ''' passed to EndUpload.
    ''' </summary>
    Public Function BeginUpload(ByVal CCode As String, ByVal tFirstName As String, ByVal tLastName As String, ByVal teMail As String, ByVal tELRITROSite As String, ByVal tComments As String, ByVal tCompany As String, ByVal tAddress1 As String, ByVal tAddress2 As String, ByVal tCity As String, ByVal tState As String, ByVal tZipCode As String, ByVal tCountry As String, ByVal tPhone1 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("Upload", New Object() {CCode, tFirstName, tLastName, teMail, tELRITROSite, tComments, tCompany, tAddress1, tAddress2, tCity, tState, tZipCode, tCountry, tPhone1}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the call begun by BeginUpload completes, then rethrows any fault that call
    ''' produced before reading the first result.
    ''' </summary>
    Public Function EndUpload(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Forwards with userState Nothing, so the completion event carries no caller token for telling
    ''' calls apart.
    ''' </summary>
    Public Overloads Sub UploadAsync(ByVal CCode As String, ByVal tFirstName As String, ByVal tLastName As String, ByVal teMail As String, ByVal tELRITROSite As String, ByVal tComments As String, ByVal tCompany As String, ByVal tAddress1 As String, ByVal tAddress2 As String, ByVal tCity As String, ByVal tState As String, ByVal tZipCode As String, ByVal tCountry As String, ByVal tPhone1 As String)
        Me.UploadAsync(CCode, tFirstName, tLastName, teMail, tELRITROSite, tComments, tCompany, tAddress1, tAddress2, tCity, tState, tZipCode, tCountry, tPhone1, Nothing)
    End Sub
    
    Public Overloads Sub UploadAsync(ByVal CCode As String, ByVal tFirstName As String, ByVal tLastName As String, ByVal teMail As String, ByVal tELRITROSite As String, ByVal tComments As String, ByVal tCompany As String, ByVal tAddress1 As String, ByVal tAddress2 As String, ByVal tCity As String, ByVal tState As String, ByVal tZipCode As String, ByVal tCountry As String, ByVal tPhone1 As String, ByVal userState As Object)
        If (Me.UploadOperationCompleted Is Nothing) Then
            Me.UploadOperationCompleted = AddressOf Me.OnUploadOperationCompleted
        End If
        ' InvokeAsync captures the current synchronization context, so OnUploadOperationCompleted
        ' runs on that context (for example, a UI thread) when the call ends.
        Me.InvokeAsync("Upload", New Object() {CCode, tFirstName, tLastName, teMail, tELRITROSite, tComments, tCompany, tAddress1, tAddress2, tCity, tState, tZipCode, tCountry, tPhone1}, Me.UploadOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Receives an InvokeCompletedEventArgs from InvokeAsync and repackages its results, error,
    ''' cancellation flag and userState for subscribers.
    ''' </summary>
    Private Sub OnUploadOperationCompleted(ByVal arg As Object)
        ' UploadCompletedEvent is the backing delegate that Visual Basic creates for the event.
        ' With no handler attached, the completion is dropped silently.
        If (Not (Me.UploadCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UploadCompleted(Me, New UploadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Re-exposes the base CancelAsync publicly. The userState passed must be the one given to
    ''' UploadAsync.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub
End Class

''' <summary>
''' Holds the raw result array from the completed Upload call. The base class keeps the error,
''' cancellation flag and userState.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.0.30319.17929"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Friend Class UploadCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Reading Result on a failed or cancelled call throws rather than returning a value.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            ' Throws InvalidOperationException if the call was cancelled, or a
            ' TargetInvocationException wrapping Error if it failed. Either way it throws before
            ' results is indexed.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class


''' <summary>
''' DataContract serialization writes the three members in the Order given. EmitDefaultValue False
''' omits any member left Nothing rather than sending it as a nil element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class GetCustomerRequestBody
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Fills all three members in one step, with arguments in the same order as the serialized
    ''' element order.
    ''' </summary>
    Public Sub New(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.Document = Document
        Me.KeyCode = KeyCode
    End Sub
End Class

''' <summary>
''' Same member layout and serialization rules as GetCustomerRequestBody, under its own contract
''' type name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class CreateSubscriptionRequestBody
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.Document = Document
        Me.KeyCode = KeyCode
    End Sub
End Class

''' <summary>
''' Same member layout and serialization rules as GetCustomerRequestBody, under its own contract
''' type name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class GetSubscriptionsRequestBody
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.Document = Document
        Me.KeyCode = KeyCode
    End Sub
End Class

''' <summary>
''' Same member layout and serialization rules as GetCustomerRequestBody, under its own contract
''' type name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class UpdateSubscriptionRequestBody
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.Document = Document
        Me.KeyCode = KeyCode
    End Sub
End Class
