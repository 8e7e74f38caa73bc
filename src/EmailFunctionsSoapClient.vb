' Wraps the five operations of a SOAP email service contract (TestEmail, EmailCode, SaveFeedback,
' DebugInfo, SubsTest) behind a WCF client whose channel comes from ClientBase. Each operation has
' a request/response pair of overloads that implement the contract and forward to the shared
' channel. A matching pair takes plain strings, builds the request and its Body, and routes the
' call back through the contract interface. Synchronous string overloads also unwrap the single
' result string from the response Body. The async string overloads hand back the whole response
' task.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Threading.Tasks



''' <summary>
''' Every call, sync or async, goes through the one channel that ClientBase builds from the endpoint
''' chosen by the constructor. DebuggerStepThrough on the class makes the debugger step over all of
''' its members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Friend Class EmailFunctionsSoapClient
    Inherits System.ServiceModel.ClientBase(Of EmailFunctionsSoap)
    Implements EmailFunctionsSoap
    
    ''' <summary>
    ''' Needs exactly one client endpoint for the EmailFunctionsSoap contract in the application
    ''' configuration, because no name is given to choose between several.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects the client endpoint element whose name matches endpointConfigurationName, taking its
    ''' binding and address from configuration.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Uses the binding of the named configured endpoint but replaces its address with
    ''' remoteAddress.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration at all, since both the binding and the address are supplied in code.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' EditorBrowsable Advanced hides this request/response form from default IntelliSense, which
    ''' points callers to the string overload below.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function TestEmail(ByVal request As TestEmailRequest) As TestEmailResponse Implements EmailFunctionsSoap.TestEmail
        ' ClientBase creates the channel on the first access to Channel and reuses it for all
        ' later calls on this client.
        Return MyBase.Channel.TestEmail(request)
    End Function
    
    ''' <summary>
    ''' Returns only Body.TestEmailResult, so a response whose Body is Nothing raises
    ''' NullReferenceException on the return line.
    ''' </summary>
    Public Function TestEmail(ByVal CCode As String, ByVal tEncMessage As String) As String
        Dim inValue As TestEmailRequest = New TestEmailRequest
        inValue.Body = New TestEmailRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        ' The cast sends the call through the interface, so it reaches whichever member implements
        ' TestEmail and not this string overload.
        Dim retVal As TestEmailResponse = CType(Me,EmailFunctionsSoap).TestEmail(inValue)
        Return retVal.Body.TestEmailResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function TestEmailAsync(ByVal request As TestEmailRequest) As System.Threading.Tasks.Task(Of TestEmailResponse) Implements EmailFunctionsSoap.TestEmailAsync
        Return MyBase.Channel.TestEmailAsync(request)
    End Function
    
    ''' <summary>
    ''' Unlike the synchronous string overload, this returns the full response task, so the caller
    ''' reads Body.TestEmailResult after awaiting it.
    ''' </summary>
    Public Function TestEmailAsync(ByVal CCode As String, ByVal tEncMessage As String) As System.Threading.Tasks.Task(Of TestEmailResponse)
        Dim inValue As TestEmailRequest = New TestEmailRequest
        inValue.Body = New TestEmailRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        ' Not awaited here, so a channel fault surfaces only when the caller awaits or inspects
        ' the returned task.
        Return CType(Me,EmailFunctionsSoap).TestEmailAsync(inValue)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EmailCode(ByVal request As EmailCodeRequest) As EmailCodeResponse Implements EmailFunctionsSoap.EmailCode
        Return MyBase.Channel.EmailCode(request)
    End Function
    
    ''' <summary>
    ''' Same wrap, call and unwrap steps as TestEmail, built on the EmailCode message types.
    ''' </summary>
    Public Function EmailCode(ByVal CCode As String, ByVal tEncMessage As String) As String
        Dim inValue As EmailCodeRequest = New EmailCodeRequest
        inValue.Body = New EmailCodeRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        Dim retVal As EmailCodeResponse = CType(Me,EmailFunctionsSoap).EmailCode(inValue)
        Return retVal.Body.EmailCodeResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EmailCodeAsync(ByVal request As EmailCodeRequest) As System.Threading.Tasks.Task(Of EmailCodeResponse) Implements EmailFunctionsSoap.EmailCodeAsync
        Return MyBase.Channel.EmailCodeAsync(request)
    End Function
    
    Public Function EmailCodeAsync(ByVal CCode As String, ByVal tEncMessage As String) As System.Threading.Tasks.Task(Of EmailCodeResponse)
        Dim inValue As EmailCodeRequest = New EmailCodeRequest
        inValue.Body = New EmailCodeRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        Return CType(Me,EmailFunctionsSoap).EmailCodeAsync(inValue)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function SaveFeedback(ByVal request As SaveFeedbackRequest) As SaveFeedbackResponse Implements EmailFunctionsSoap.SaveFeedback
        Return MyBase.Channel.SaveFeedback(request)
    End Function
    
    ''' <summary>
    ''' Same wrap, call and unwrap steps as TestEmail, built on the SaveFeedback message types.
    ''' </summary>
    Public Function SaveFeedback(ByVal CCode As String, ByVal tEncMessage As String) As String
        Dim inValue As SaveFeedbackRequest = New SaveFeedbackRequest
        inValue.Body = New SaveFeedbackRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        Dim retVal As SaveFeedbackResponse = CType(Me,EmailFunctionsSoap).SaveFeedback(inValue)
        Return retVal.Body.SaveFeedbackResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function SaveFeedbackAsync(ByVal request As SaveFeedbackRequest) As System.Threading.Tasks.Task(Of SaveFeedbackResponse) Implements EmailFunctionsSoap.SaveFeedbackAsync
        Return MyBase.Channel.SaveFeedbackAsync(request)
    End Function
    
    Public Function SaveFeedbackAsync(ByVal CCode As String, ByVal tEncMessage As String) As System.Threading.Tasks.Task(Of SaveFeedbackResponse)
        Dim inValue As SaveFeedbackRequest = New SaveFeedbackRequest
        inValue.Body = New SaveFeedbackRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        Return CType(Me,EmailFunctionsSoap).SaveFeedbackAsync(inValue)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function DebugInfo(ByVal request As DebugInfoRequest) As DebugInfoResponse Implements EmailFunctionsSoap.DebugInfo
        Return MyBase.Channel.DebugInfo(request)
    End Function
    
    ''' <summary>
    ''' Same wrap, call and unwrap steps as TestEmail, built on the DebugInfo message types.
    ''' </summary>
    Public Function DebugInfo(ByVal CCode As String, ByVal tEncMessage As String) As String
        Dim inValue As DebugInfoRequest = New DebugInfoRequest
        inValue.Body = New DebugInfoRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        Dim retVal As DebugInfoResponse = CType(Me,EmailFunctionsSoap).DebugInfo(inValue)
        Return retVal.Body.DebugInfoResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function DebugInfoAsync(ByVal request As DebugInfoRequest) As System.Threading.Tasks.Task(Of DebugInfoResponse) Implements EmailFunctionsSoap.DebugInfoAsync
        Return MyBase.Channel.DebugInfoAsync(request)
    End Function
    
    Public Function DebugInfoAsync(ByVal CCode As String, ByVal tEncMessage As String) As System.Threading.Tasks.Task(Of DebugInfoResponse)
        Dim inValue As DebugInfoRequest = New DebugInfoRequest
        inValue.Body = New DebugInfoRequestBody
        inValue.Body.CCode = CCode
        inValue.Body.tEncMessage = tEncMessage
        Return CType(Me,EmailFunctionsSoap).DebugInfoAsync(inValue)
    End Function
    
    ''' <summary>
    ''' The contract member SubsTest is implemented under a prefixed name, because the public name
    ''' SubsTest belongs to the string overload. Callers reach this method through the interface.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function advEmailFunctions_EmailFunctionsSoap_SubsTest(ByVal request As SubsTestRequest) As SubsTestResponse Implements EmailFunctionsSoap.SubsTest
        Return MyBase.Channel.SubsTest(request)
    End Function
    
    ''' <summary>
    ''' Unlike the other operations, SubsTest sends only tEncMessage. Its request Body has no CCode
    ''' to set.
    ''' </summary>
    Public Function SubsTest(ByVal tEncMessage As String) As String
        Dim inValue As SubsTestRequest = New SubsTestRequest
        inValue.Body = New SubsTestRequestBody
        inValue.Body.tEncMessage = tEncMessage
        ' A direct Me.SubsTest(inValue) would pick the String overload and fail to compile, so the
        ' cast to the interface is what reaches the prefixed implementation.
        Dim retVal As SubsTestResponse = CType(Me,EmailFunctionsSoap).SubsTest(inValue)
        Return retVal.Body.SubsTestResult
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function advEmailFunctions_EmailFunctionsSoap_SubsTestAsync(ByVal request As SubsTestRequest) As System.Threading.Tasks.Task(Of SubsTestResponse) Implements EmailFunctionsSoap.SubsTestAsync
        Return MyBase.Channel.SubsTestAsync(request)
    End Function
    
    ''' <summary>
    ''' Returns the full response task. The awaited result's Body.SubsTestResult carries the string.
    ''' </summary>
    Public Function SubsTestAsync(ByVal tEncMessage As String) As System.Threading.Tasks.Task(Of SubsTestResponse)
        Dim inValue As SubsTestRequest = New SubsTestRequest
        inValue.Body = New SubsTestRequestBody
        inValue.Body.tEncMessage = tEncMessage
        Return CType(Me,EmailFunctionsSoap).SubsTestAsync(inValue)
    End Function
End Class
