' Client code for a subscription SOAP service. It has four data-contract request bodies that carry
' the same three strings, and a client class that offers every service operation twice: once
' taking a ready request message and once taking three loose strings. Each string overload builds
' a request and its body, copies Code, Document and KeyCode into the body, and then calls the
' message overload through the CreateSubscriptionSoap interface, which forwards to the channel
' that ClientBase owns. The synchronous string overloads unwrap the single result string from the
' response body, while the asynchronous ones return the whole response task. The only shared state
' is the ClientBase channel.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel


''' <summary>
''' Body of a cancel-subscription request. Its three string members go on the wire as child elements
''' in the order Code, Document, KeyCode, under the namespace given in the DataContract attribute.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class CancelSubscriptionRequestBody
    
    ''' <summary>
    ''' Order 0 puts this element first. With EmitDefaultValue false, a Nothing value is left out of
    ''' the message entirely, and no empty element is written in its place.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    ''' <summary>
    ''' Order 1, so it is written after Code. It is also omitted from the message when Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    ''' <summary>
    ''' Order 2, so it is written last. It is omitted when Nothing, the same as the other two
    ''' members.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    ''' <summary>
    ''' Leaves all three members Nothing. Serializing such a body as-is therefore produces an
    ''' element with no children, because of EmitDefaultValue false.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The arguments are taken in the same order as the wire Order values. For example, New
    ''' CancelSubscriptionRequestBody("a", "b", "c") yields Code "a", Document "b" and KeyCode "c".
    ''' </summary>
    Public Sub New(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.Document = Document
        Me.KeyCode = KeyCode
    End Sub
End Class

''' <summary>
''' Body of a hosted-page request. It has the same three strings as the other bodies, but its second
''' member is spelled in lower case, and that spelling becomes its XML element name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class CreateHostedPageRequestBody
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    ''' <summary>
    ''' The data member takes its element name from the field name, so the message carries
    ''' "document" rather than "Document". XML names are case-sensitive, so renaming this field
    ''' changes what the service receives.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public document As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The positional constructor copies its arguments in wire order. Here the second parameter
    ''' fills the lower-case document member.
    ''' </summary>
    Public Sub New(ByVal Code As String, ByVal document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.document = document
        Me.KeyCode = KeyCode
    End Sub
End Class

''' <summary>
''' Body of a get-plans request. It has the same shape and ordering rules as the cancel-subscription
''' body.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class GetPlansRequestBody
    
    ''' <summary>
    ''' The first element. It is omitted when Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    ''' <summary>
    ''' Leaves every member Nothing, so the fields must be set before sending if the service needs
    ''' them.
    ''' </summary>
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
''' Body of a create-customer request. It has the same three ordered, omittable string members as
''' the other bodies.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class CreateCustomerRequestBody
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public Code As String
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public Document As String
    
    ''' <summary>
    ''' The last element (Order 2). It is omitted when Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
    Public KeyCode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Fills Code, Document and KeyCode in that order, matching their serialization order.
    ''' </summary>
    Public Sub New(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String)
        MyBase.New
        Me.Code = Code
        Me.Document = Document
        Me.KeyCode = KeyCode
    End Sub
End Class

''' <summary>
''' The client is Friend, so only its own assembly can use it. DebuggerStepThrough makes the
''' debugger step over its methods instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Friend Class CreateSubscriptionSoapClient
    Inherits System.ServiceModel.ClientBase(Of MibeLor.CreateSubscriptionSoap)
    Implements MibeLor.CreateSubscriptionSoap
    
    ''' <summary>
    ''' Uses the default endpoint for the contract from the application configuration. ClientBase
    ''' throws if there is none, or if more than one could match.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects a named endpoint element from configuration. Its binding and address are used as
    ''' configured.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Takes the binding and behaviour from the named endpoint but replaces its address with this
    ''' URI string.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Same as the string-address overload, except the address comes as an EndpointAddress, which
    ''' can also carry identity and headers.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Builds the client without reading configuration. The caller supplies both the binding and
    ''' the address in code.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' The message-level operation. It is the interface implementation that every GetCustomer
    ''' string overload ends up calling.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetCustomer(ByVal request As MibeLor.GetCustomerRequest) As MibeLor.GetCustomerResponse Implements MibeLor.CreateSubscriptionSoap.GetCustomer
        ' ClientBase creates the channel on first access and opens it on the first call. Transport
        ' errors, timeouts and SOAP faults reach the caller unchanged.
        Return MyBase.Channel.GetCustomer(request)
    End Function
    
    ''' <summary>
    ''' Convenience overload. For example, GetCustomer("x", "y", "z") sends a body with Code "x",
    ''' Document "y" and KeyCode "z", and returns GetCustomerResult from the reply.
    ''' </summary>
    Public Function GetCustomer(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.GetCustomerRequest = New MibeLor.GetCustomerRequest
        inValue.Body = New MibeLor.GetCustomerRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        ' Casting to the interface routes the call through the Implements method above instead of
        ' this same-named overload. Both entry points therefore share one path to the channel.
        Dim retVal As MibeLor.GetCustomerResponse = CType(Me,MibeLor.CreateSubscriptionSoap).GetCustomer(inValue)
        ' Reads the result straight off the response body. A reply whose Body is Nothing raises
        ' NullReferenceException here.
        Return retVal.Body.GetCustomerResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetCustomerAsync(ByVal request As MibeLor.GetCustomerRequest) As System.Threading.Tasks.Task(Of MibeLor.GetCustomerResponse) Implements MibeLor.CreateSubscriptionSoap.GetCustomerAsync
        ' Returns the channel's task directly, without awaiting it. Any fault surfaces when the
        ' caller awaits or reads the task.
        Return MyBase.Channel.GetCustomerAsync(request)
    End Function
    
    ''' <summary>
    ''' Unlike the synchronous overload, this returns the whole response task. The caller must read
    ''' Body.GetCustomerResult after the task completes.
    ''' </summary>
    Public Function GetCustomerAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.GetCustomerResponse)
        Dim inValue As MibeLor.GetCustomerRequest = New MibeLor.GetCustomerRequest
        inValue.Body = New MibeLor.GetCustomerRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).GetCustomerAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level create-subscription operation, forwarded to the channel unchanged.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreateSubscription(ByVal request As MibeLor.CreateSubscriptionRequest) As MibeLor.CreateSubscriptionResponse Implements MibeLor.CreateSubscriptionSoap.CreateSubscription
        Return MyBase.Channel.CreateSubscription(request)
    End Function
    
    ''' <summary>
    ''' Wraps the three strings in a CreateSubscriptionRequest and returns only
    ''' CreateSubscriptionResult from the reply.
    ''' </summary>
    Public Function CreateSubscription(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.CreateSubscriptionRequest = New MibeLor.CreateSubscriptionRequest
        inValue.Body = New MibeLor.CreateSubscriptionRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        ' Goes through the interface implementation, so behaviour added to the message overload
        ' also applies to this one.
        Dim retVal As MibeLor.CreateSubscriptionResponse = CType(Me,MibeLor.CreateSubscriptionSoap).CreateSubscription(inValue)
        Return retVal.Body.CreateSubscriptionResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreateSubscriptionAsync(ByVal request As MibeLor.CreateSubscriptionRequest) As System.Threading.Tasks.Task(Of MibeLor.CreateSubscriptionResponse) Implements MibeLor.CreateSubscriptionSoap.CreateSubscriptionAsync
        Return MyBase.Channel.CreateSubscriptionAsync(request)
    End Function
    
    ''' <summary>
    ''' Builds the same request as the synchronous overload but returns the pending response task
    ''' rather than the result string.
    ''' </summary>
    Public Function CreateSubscriptionAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.CreateSubscriptionResponse)
        Dim inValue As MibeLor.CreateSubscriptionRequest = New MibeLor.CreateSubscriptionRequest
        inValue.Body = New MibeLor.CreateSubscriptionRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).CreateSubscriptionAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level get-subscriptions operation. The caller owns the request and its body.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetSubscriptions(ByVal request As MibeLor.GetSubscriptionsRequest) As MibeLor.GetSubscriptionsResponse Implements MibeLor.CreateSubscriptionSoap.GetSubscriptions
        Return MyBase.Channel.GetSubscriptions(request)
    End Function
    
    ''' <summary>
    ''' Packs the three strings into a GetSubscriptionsRequestBody and returns the
    ''' GetSubscriptionsResult string. Any structure inside that string is left for the caller to
    ''' interpret.
    ''' </summary>
    Public Function GetSubscriptions(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.GetSubscriptionsRequest = New MibeLor.GetSubscriptionsRequest
        inValue.Body = New MibeLor.GetSubscriptionsRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Dim retVal As MibeLor.GetSubscriptionsResponse = CType(Me,MibeLor.CreateSubscriptionSoap).GetSubscriptions(inValue)
        Return retVal.Body.GetSubscriptionsResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetSubscriptionsAsync(ByVal request As MibeLor.GetSubscriptionsRequest) As System.Threading.Tasks.Task(Of MibeLor.GetSubscriptionsResponse) Implements MibeLor.CreateSubscriptionSoap.GetSubscriptionsAsync
        Return MyBase.Channel.GetSubscriptionsAsync(request)
    End Function
    
    ''' <summary>
    ''' The task resolves to the full GetSubscriptionsResponse. Nothing is unwrapped here.
    ''' </summary>
    Public Function GetSubscriptionsAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.GetSubscriptionsResponse)
        Dim inValue As MibeLor.GetSubscriptionsRequest = New MibeLor.GetSubscriptionsRequest
        inValue.Body = New MibeLor.GetSubscriptionsRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).GetSubscriptionsAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level update-subscription operation, forwarded to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function UpdateSubscription(ByVal request As MibeLor.UpdateSubscriptionRequest) As MibeLor.UpdateSubscriptionResponse Implements MibeLor.CreateSubscriptionSoap.UpdateSubscription
        Return MyBase.Channel.UpdateSubscription(request)
    End Function
    
    ''' <summary>
    ''' It takes the same three strings as every other operation. Nothing is validated here, so
    ''' Nothing values are simply omitted from the body.
    ''' </summary>
    Public Function UpdateSubscription(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.UpdateSubscriptionRequest = New MibeLor.UpdateSubscriptionRequest
        inValue.Body = New MibeLor.UpdateSubscriptionRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Dim retVal As MibeLor.UpdateSubscriptionResponse = CType(Me,MibeLor.CreateSubscriptionSoap).UpdateSubscription(inValue)
        Return retVal.Body.UpdateSubscriptionResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function UpdateSubscriptionAsync(ByVal request As MibeLor.UpdateSubscriptionRequest) As System.Threading.Tasks.Task(Of MibeLor.UpdateSubscriptionResponse) Implements MibeLor.CreateSubscriptionSoap.UpdateSubscriptionAsync
        Return MyBase.Channel.UpdateSubscriptionAsync(request)
    End Function
    
    ''' <summary>
    ''' Returns the channel task for the update call. Exceptions are deferred until the task is
    ''' observed.
    ''' </summary>
    Public Function UpdateSubscriptionAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.UpdateSubscriptionResponse)
        Dim inValue As MibeLor.UpdateSubscriptionRequest = New MibeLor.UpdateSubscriptionRequest
        inValue.Body = New MibeLor.UpdateSubscriptionRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).UpdateSubscriptionAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level cancel-subscription operation, forwarded to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CancelSubscription(ByVal request As MibeLor.CancelSubscriptionRequest) As MibeLor.CancelSubscriptionResponse Implements MibeLor.CreateSubscriptionSoap.CancelSubscription
        Return MyBase.Channel.CancelSubscription(request)
    End Function
    
    ''' <summary>
    ''' Sends the three strings as a cancel request and returns the CancelSubscriptionResult string.
    ''' </summary>
    Public Function CancelSubscription(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.CancelSubscriptionRequest = New MibeLor.CancelSubscriptionRequest
        inValue.Body = New MibeLor.CancelSubscriptionRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Dim retVal As MibeLor.CancelSubscriptionResponse = CType(Me,MibeLor.CreateSubscriptionSoap).CancelSubscription(inValue)
        Return retVal.Body.CancelSubscriptionResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CancelSubscriptionAsync(ByVal request As MibeLor.CancelSubscriptionRequest) As System.Threading.Tasks.Task(Of MibeLor.CancelSubscriptionResponse) Implements MibeLor.CreateSubscriptionSoap.CancelSubscriptionAsync
        Return MyBase.Channel.CancelSubscriptionAsync(request)
    End Function
    
    ''' <summary>
    ''' The asynchronous cancel overload returns the whole response task.
    ''' </summary>
    Public Function CancelSubscriptionAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.CancelSubscriptionResponse)
        Dim inValue As MibeLor.CancelSubscriptionRequest = New MibeLor.CancelSubscriptionRequest
        inValue.Body = New MibeLor.CancelSubscriptionRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).CancelSubscriptionAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level hosted-page operation. Its body differs from the others only in the lower-case
    ''' document member.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreateHostedPage(ByVal request As MibeLor.CreateHostedPageRequest) As MibeLor.CreateHostedPageResponse Implements MibeLor.CreateSubscriptionSoap.CreateHostedPage
        Return MyBase.Channel.CreateHostedPage(request)
    End Function
    
    ''' <summary>
    ''' The second parameter is written to the lower-case document member. On the wire it appears as
    ''' a "document" element, unlike the "Document" element the other operations send.
    ''' </summary>
    Public Function CreateHostedPage(ByVal Code As String, ByVal document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.CreateHostedPageRequest = New MibeLor.CreateHostedPageRequest
        inValue.Body = New MibeLor.CreateHostedPageRequestBody
        inValue.Body.Code = Code
        inValue.Body.document = document
        inValue.Body.KeyCode = KeyCode
        Dim retVal As MibeLor.CreateHostedPageResponse = CType(Me,MibeLor.CreateSubscriptionSoap).CreateHostedPage(inValue)
        Return retVal.Body.CreateHostedPageResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreateHostedPageAsync(ByVal request As MibeLor.CreateHostedPageRequest) As System.Threading.Tasks.Task(Of MibeLor.CreateHostedPageResponse) Implements MibeLor.CreateSubscriptionSoap.CreateHostedPageAsync
        Return MyBase.Channel.CreateHostedPageAsync(request)
    End Function
    
    ''' <summary>
    ''' Same request construction as the synchronous hosted-page overload. It returns the pending
    ''' CreateHostedPageResponse task.
    ''' </summary>
    Public Function CreateHostedPageAsync(ByVal Code As String, ByVal document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.CreateHostedPageResponse)
        Dim inValue As MibeLor.CreateHostedPageRequest = New MibeLor.CreateHostedPageRequest
        inValue.Body = New MibeLor.CreateHostedPageRequestBody
        inValue.Body.Code = Code
        inValue.Body.document = document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).CreateHostedPageAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level get-plans operation, forwarded to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetPlans(ByVal request As MibeLor.GetPlansRequest) As MibeLor.GetPlansResponse Implements MibeLor.CreateSubscriptionSoap.GetPlans
        Return MyBase.Channel.GetPlans(request)
    End Function
    
    ''' <summary>
    ''' Returns GetPlansResult from the reply body. It is a NullReferenceException if the body is
    ''' missing.
    ''' </summary>
    Public Function GetPlans(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.GetPlansRequest = New MibeLor.GetPlansRequest
        inValue.Body = New MibeLor.GetPlansRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Dim retVal As MibeLor.GetPlansResponse = CType(Me,MibeLor.CreateSubscriptionSoap).GetPlans(inValue)
        Return retVal.Body.GetPlansResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function GetPlansAsync(ByVal request As MibeLor.GetPlansRequest) As System.Threading.Tasks.Task(Of MibeLor.GetPlansResponse) Implements MibeLor.CreateSubscriptionSoap.GetPlansAsync
        Return MyBase.Channel.GetPlansAsync(request)
    End Function
    
    ''' <summary>
    ''' Returns the GetPlansResponse task. The caller unwraps Body.GetPlansResult.
    ''' </summary>
    Public Function GetPlansAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.GetPlansResponse)
        Dim inValue As MibeLor.GetPlansRequest = New MibeLor.GetPlansRequest
        inValue.Body = New MibeLor.GetPlansRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).GetPlansAsync(inValue)
    End Function
    
    ''' <summary>
    ''' Message-level create-customer operation, the last one the contract exposes here.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreateCustomer(ByVal request As MibeLor.CreateCustomerRequest) As MibeLor.CreateCustomerResponse Implements MibeLor.CreateSubscriptionSoap.CreateCustomer
        Return MyBase.Channel.CreateCustomer(request)
    End Function
    
    ''' <summary>
    ''' Builds a CreateCustomerRequest from the three strings and returns CreateCustomerResult.
    ''' </summary>
    Public Function CreateCustomer(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As String
        Dim inValue As MibeLor.CreateCustomerRequest = New MibeLor.CreateCustomerRequest
        inValue.Body = New MibeLor.CreateCustomerRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Dim retVal As MibeLor.CreateCustomerResponse = CType(Me,MibeLor.CreateSubscriptionSoap).CreateCustomer(inValue)
        Return retVal.Body.CreateCustomerResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function CreateCustomerAsync(ByVal request As MibeLor.CreateCustomerRequest) As System.Threading.Tasks.Task(Of MibeLor.CreateCustomerResponse) Implements MibeLor.CreateSubscriptionSoap.CreateCustomerAsync
        Return MyBase.Channel.CreateCustomerAsync(request)
    End Function
    
    ''' <summary>
    ''' Asynchronous create-customer call. As with every Async string overload, the full response
    ''' task is returned rather than the result string.
    ''' </summary>
    Public Function CreateCustomerAsync(ByVal Code As String, ByVal Document As String, ByVal KeyCode As String) As System.Threading.Tasks.Task(Of MibeLor.CreateCustomerResponse)
        Dim inValue As MibeLor.CreateCustomerRequest = New MibeLor.CreateCustomerRequest
        inValue.Body = New MibeLor.CreateCustomerRequestBody
        inValue.Body.Code = Code
        inValue.Body.Document = Document
        inValue.Body.KeyCode = KeyCode
        Return CType(Me,MibeLor.CreateSubscriptionSoap).CreateCustomerAsync(inValue)
    End Function
End Class
