Option Strict Off
Option Explicit On

''' <summary>
''' Contract of CreateSubscriptionSoapClient. Each operation's Action and message
''' namespace are those of its request body: service.example for the first four, the other
''' namespace for the last four.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="https://service.example/", ConfigurationName:="CreateSubscriptionSoap")>  _
Friend Interface CreateSubscriptionSoap
    
    ''' <summary>
    ''' ReplyAction "*" lets the reply carry any action value, so only its body element decides how
    ''' the response is read. The request Action, by contrast, is written into every outgoing
    ''' GetCustomer message.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/GetCustomer", ReplyAction:="*")>  _
    Function GetCustomer(ByVal request As GetCustomerRequest) As GetCustomerResponse
    
    ''' <summary>
    ''' WCF pairs this Task-returning method with GetCustomer because the name without Async
    ''' matches, and treats the two as one operation. The pair must keep identical Action values, or
    ''' building the contract throws an InvalidOperationException.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/GetCustomer", ReplyAction:="*")>  _
    Function GetCustomerAsync(ByVal request As GetCustomerRequest) As System.Threading.Tasks.Task(Of GetCustomerResponse)
    
    ''' <summary>
    ''' CreateSubscription and its Async twin share one Action string, so edit both together.
    ''' Request and reply are unwrapped message contracts, so the element names on the wire come
    ''' from their Body members, not from this method name.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/CreateSubscription", ReplyAction:="*")>  _
    Function CreateSubscription(ByVal request As CreateSubscriptionRequest) As CreateSubscriptionResponse
    
    ''' <summary>
    ''' The Task completes with a CreateSubscriptionResponse whose Body carries the service's
    ''' string. A SOAP fault or transport failure faults the Task, so awaiting it throws instead of
    ''' returning an empty result.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/CreateSubscription", ReplyAction:="*")>  _
    Function CreateSubscriptionAsync(ByVal request As CreateSubscriptionRequest) As System.Threading.Tasks.Task(Of CreateSubscriptionResponse)
    
    ''' <summary>
    ''' The answer is a single string, GetSubscriptionsResult, not a typed list. This contract gives
    ''' the string no structure, so whatever it holds is not interpreted here.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/GetSubscriptions", ReplyAction:="*")>  _
    Function GetSubscriptions(ByVal request As GetSubscriptionsRequest) As GetSubscriptionsResponse
    
    ''' <summary>
    ''' The blocking and Task forms of GetSubscriptions are one operation on the wire and produce
    ''' the same request message, so callers may use either.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/GetSubscriptions", ReplyAction:="*")>  _
    Function GetSubscriptionsAsync(ByVal request As GetSubscriptionsRequest) As System.Threading.Tasks.Task(Of GetSubscriptionsResponse)
    
    ''' <summary>
    ''' UpdateSubscription is the last operation whose Action, body elements and reply data contract
    ''' all use the service.example namespace.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/UpdateSubscription", ReplyAction:="*")>  _
    Function UpdateSubscription(ByVal request As UpdateSubscriptionRequest) As UpdateSubscriptionResponse
    
    ''' <summary>
    ''' No separate message types exist for the Task form; it reuses UpdateSubscriptionRequest and
    ''' UpdateSubscriptionResponse.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/UpdateSubscription", ReplyAction:="*")>  _
    Function UpdateSubscriptionAsync(ByVal request As UpdateSubscriptionRequest) As System.Threading.Tasks.Task(Of UpdateSubscriptionResponse)
    
    ''' <summary>
    ''' From here on, the Action and the body elements use the second namespace, while the
    ''' ServiceContract attribute still names service.example. Every Action and body namespace is
    ''' set explicitly, so the contract namespace does not change what these operations send.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/CancelSubscription", ReplyAction:="*")>  _
    Function CancelSubscription(ByVal request As CancelSubscriptionRequest) As CancelSubscriptionResponse
    
    ''' <summary>
    ''' This Action must stay equal to CancelSubscription's, second namespace included. Moving only
    ''' one of the two to service.example breaks the sync/async pairing.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/CancelSubscription", ReplyAction:="*")>  _
    Function CancelSubscriptionAsync(ByVal request As CancelSubscriptionRequest) As System.Threading.Tasks.Task(Of CancelSubscriptionResponse)
    
    ''' <summary>
    ''' CreateHostedPage, like every operation in this contract, returns one string, inside
    ''' CreateHostedPageResponseBody.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/CreateHostedPage", ReplyAction:="*")>  _
    Function CreateHostedPage(ByVal request As CreateHostedPageRequest) As CreateHostedPageResponse
    
    ''' <summary>
    ''' This is the Task form of CreateHostedPage, with the same Action and message types.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/CreateHostedPage", ReplyAction:="*")>  _
    Function CreateHostedPageAsync(ByVal request As CreateHostedPageRequest) As System.Threading.Tasks.Task(Of CreateHostedPageResponse)
    
    ''' <summary>
    ''' GetPlans' reply element GetPlansResponse and its GetPlansResult member are declared in the
    ''' second namespace too, so a reply element in service.example would not match these
    ''' declarations.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/GetPlans", ReplyAction:="*")>  _
    Function GetPlans(ByVal request As GetPlansRequest) As GetPlansResponse
    
    ''' <summary>
    ''' This is the Task form of GetPlans, with the same Action and message types.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/GetPlans", ReplyAction:="*")>  _
    Function GetPlansAsync(ByVal request As GetPlansRequest) As System.Threading.Tasks.Task(Of GetPlansResponse)
    
    ''' <summary>
    ''' CreateCustomer is declared in the second namespace, while CreateSubscription sits in
    ''' service.example. The two requests therefore carry different Action prefixes.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/CreateCustomer", ReplyAction:="*")>  _
    Function CreateCustomer(ByVal request As CreateCustomerRequest) As CreateCustomerResponse
    
    ''' <summary>
    ''' This is the last operation of the contract; its sync and Task forms keep matching Action
    ''' values like all the others.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://lanvitix.net/CreateCustomer", ReplyAction:="*")>  _
    Function CreateCustomerAsync(ByVal request As CreateCustomerRequest) As System.Threading.Tasks.Task(Of CreateCustomerResponse)
End Interface

''' <summary>
''' IsWrapped false means this class writes no element of its own, so Body becomes the direct child
''' of the SOAP body. DebuggerStepThrough makes the debugger step over its members, and
''' EditorBrowsable Advanced can hide the type from IntelliSense lists.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class GetCustomerRequest
    
    ''' <summary>
    ''' Name and Namespace here, not the field name, set the element the service receives:
    ''' GetCustomer in service.example. Order 0 is the position among body members, and this is the
    ''' only one.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCustomer", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As GetCustomerRequestBody
    
    ''' <summary>
    ''' This constructor leaves Body as Nothing, so assign Body before passing the object to
    ''' GetCustomer.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Builds the message in one step from a ready body.
    ''' </summary>
    Public Sub New(ByVal Body As GetCustomerRequestBody)
        MyBase.New
        ' Me is needed because the parameter shares the field's name. A bare Body = Body would
        ' assign the parameter to itself and leave the field Nothing.
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' The reply for GetCustomer is also unwrapped, so the GetCustomerResponse element is read straight
''' from the SOAP body into Body.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class GetCustomerResponse
    
    ''' <summary>
    ''' The reply must use exactly this element name and namespace for Body to be filled.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCustomerResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As GetCustomerResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As GetCustomerResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' The reply contents are read as child elements in the service.example namespace, in the sequence
''' their Order values give.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class GetCustomerResponseBody
    
    ''' <summary>
    ''' EmitDefaultValue false omits the element when the value is Nothing. When reading, IsRequired
    ''' is left at its default of False, so a missing element is accepted and leaves
    ''' GetCustomerResult as Nothing, not an empty string.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public GetCustomerResult As String
    
    ''' <summary>
    ''' This constructor starts GetCustomerResult as Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the result text; Me separates the field from the same-named parameter.
    ''' </summary>
    Public Sub New(ByVal GetCustomerResult As String)
        MyBase.New
        Me.GetCustomerResult = GetCustomerResult
    End Sub
End Class

''' <summary>
''' The CreateSubscription request uses the same unwrapped layout as the GetCustomer messages.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CreateSubscriptionRequest
    
    ''' <summary>
    ''' Body becomes the CreateSubscription element in service.example; renaming it here changes the
    ''' XML the service receives.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CreateSubscription", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As CreateSubscriptionRequestBody
    
    ''' <summary>
    ''' Body stays Nothing until assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CreateSubscriptionRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' Holds the CreateSubscription reply, read from the CreateSubscriptionResponse element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CreateSubscriptionResponse
    
    ''' <summary>
    ''' The element name and namespace must match the reply for this member to be read.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CreateSubscriptionResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As CreateSubscriptionResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CreateSubscriptionResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' The reply body has one string member in service.example.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class CreateSubscriptionResponseBody
    
    ''' <summary>
    ''' This member stays Nothing when the reply lacks a CreateSubscriptionResult element, because
    ''' the member is not marked required.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CreateSubscriptionResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CreateSubscriptionResult As String)
        MyBase.New
        Me.CreateSubscriptionResult = CreateSubscriptionResult
    End Sub
End Class

''' <summary>
''' The GetSubscriptions request has the same single-member unwrapped layout.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class GetSubscriptionsRequest
    
    ''' <summary>
    ''' Serialized as the GetSubscriptions element in service.example.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetSubscriptions", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As GetSubscriptionsRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As GetSubscriptionsRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' Wraps the reply of GetSubscriptions.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class GetSubscriptionsResponse
    
    ''' <summary>
    ''' Read from the GetSubscriptionsResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetSubscriptionsResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As GetSubscriptionsResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As GetSubscriptionsResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' Holds the one string that GetSubscriptions returns.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class GetSubscriptionsResponseBody
    
    ''' <summary>
    ''' A missing element or Nothing both come out as Nothing here; callers get no empty-string
    ''' default.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public GetSubscriptionsResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetSubscriptionsResult As String)
        MyBase.New
        Me.GetSubscriptionsResult = GetSubscriptionsResult
    End Sub
End Class

''' <summary>
''' The UpdateSubscription request is the last wrapper in service.example.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class UpdateSubscriptionRequest
    
    ''' <summary>
    ''' Written as the UpdateSubscription element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="UpdateSubscription", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As UpdateSubscriptionRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As UpdateSubscriptionRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' Wraps the UpdateSubscription reply.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class UpdateSubscriptionResponse
    
    ''' <summary>
    ''' Read from the UpdateSubscriptionResponse element in service.example.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="UpdateSubscriptionResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As UpdateSubscriptionResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As UpdateSubscriptionResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class UpdateSubscriptionResponseBody
    
    ''' <summary>
    ''' Order 0 is the only position; another member would need a distinct Order to keep the element
    ''' sequence defined.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public UpdateSubscriptionResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UpdateSubscriptionResult As String)
        MyBase.New
        Me.UpdateSubscriptionResult = UpdateSubscriptionResult
    End Sub
End Class

''' <summary>
''' This is the first request wrapper whose Body element uses the second namespace, matching the
''' Action of CancelSubscription.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CancelSubscriptionRequest
    
    ''' <summary>
    ''' The namespace here must agree with the Action's namespace in the contract.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelSubscription", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As CancelSubscriptionRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CancelSubscriptionRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CancelSubscriptionResponse
    
    ''' <summary>
    ''' The reply element is expected in the second namespace as well.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelSubscriptionResponse", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As CancelSubscriptionResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CancelSubscriptionResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' Both this DataContract namespace and the Body element namespace are the second one. Changing
''' only one would look for the result element in the wrong namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class CancelSubscriptionResponseBody
    
    ''' <summary>
    ''' Nothing when the reply omits the element.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CancelSubscriptionResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CancelSubscriptionResult As String)
        MyBase.New
        Me.CancelSubscriptionResult = CancelSubscriptionResult
    End Sub
End Class

''' <summary>
''' The CreateHostedPage request uses the second namespace like the other later operations.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CreateHostedPageRequest
    
    ''' <summary>
    ''' Sent as the CreateHostedPage element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CreateHostedPage", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As CreateHostedPageRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CreateHostedPageRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CreateHostedPageResponse
    
    ''' <summary>
    ''' Read from CreateHostedPageResponse in the second namespace.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CreateHostedPageResponse", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As CreateHostedPageResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CreateHostedPageResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class CreateHostedPageResponseBody
    
    ''' <summary>
    ''' The operation's only output is one string.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CreateHostedPageResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CreateHostedPageResult As String)
        MyBase.New
        Me.CreateHostedPageResult = CreateHostedPageResult
    End Sub
End Class

''' <summary>
''' The GetPlans request follows the same unwrapped layout.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class GetPlansRequest
    
    ''' <summary>
    ''' Sent as the GetPlans element in the second namespace.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetPlans", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As GetPlansRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As GetPlansRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class GetPlansResponse
    
    ''' <summary>
    ''' Read from the GetPlansResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetPlansResponse", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As GetPlansResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As GetPlansResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class GetPlansResponseBody
    
    ''' <summary>
    ''' Plans arrive as one string, not as typed objects.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public GetPlansResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetPlansResult As String)
        MyBase.New
        Me.GetPlansResult = GetPlansResult
    End Sub
End Class

''' <summary>
''' The CreateCustomer request is the last message pair of this contract.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CreateCustomerRequest
    
    ''' <summary>
    ''' Sent as the CreateCustomer element in the second namespace.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CreateCustomer", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As CreateCustomerRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CreateCustomerRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class CreateCustomerResponse
    
    ''' <summary>
    ''' Read from the CreateCustomerResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="CreateCustomerResponse", [Namespace]:="https://lanvitix.net/", Order:=0)>  _
    Public Body As CreateCustomerResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As CreateCustomerResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' The CreateCustomer reply body uses the second namespace, like its wrapper element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://lanvitix.net/")>  _
Public Class CreateCustomerResponseBody
    
    ''' <summary>
    ''' Left Nothing when the element is missing from the reply.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CreateCustomerResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Fills the result directly; Me keeps the field distinct from the parameter.
    ''' </summary>
    Public Sub New(ByVal CreateCustomerResult As String)
        MyBase.New
        Me.CreateCustomerResult = CreateCustomerResult
    End Sub
End Class
