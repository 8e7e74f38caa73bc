' Declares the client-side WCF contract for an email service, where each of five operations
' appears twice, once blocking and once returning a Task, and both forms take and return wrapper
' request and response types. Because each pair shares one Action, WCF treats the two methods as a
' single operation, so callers may use either form on the same channel. A delegate for
' upload-completion events is declared alongside the contract.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Net.Http
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports System.Web


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.0.30319.17929")>  _
Friend Delegate Sub UploadCompletedEventHandler(ByVal sender As Object, ByVal e As UploadCompletedEventArgs)

''' <summary>
''' Unlike the license contract, this ConfigurationName has no namespace prefix, so the endpoint's
''' contract attribute in configuration must name it exactly as written here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="https://service.example/", ConfigurationName:="EmailFunctionsSoap")>  _
Friend Interface EmailFunctionsSoap
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/TestEmail", ReplyAction:="*")>  _
    Function TestEmail(ByVal request As TestEmailRequest) As TestEmailResponse
    
    ''' <summary>
    ''' This method shares the TestEmail action with the method above. Changing either Action would
    ''' split them into two separate operations, and the request type and result type must stay
    ''' matched for the pair to remain valid.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/TestEmail", ReplyAction:="*")>  _
    Function TestEmailAsync(ByVal request As TestEmailRequest) As System.Threading.Tasks.Task(Of TestEmailResponse)
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/EmailCode", ReplyAction:="*")>  _
    Function EmailCode(ByVal request As EmailCodeRequest) As EmailCodeResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/EmailCode", ReplyAction:="*")>  _
    Function EmailCodeAsync(ByVal request As EmailCodeRequest) As System.Threading.Tasks.Task(Of EmailCodeResponse)
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/SaveFeedback", ReplyAction:="*")>  _
    Function SaveFeedback(ByVal request As SaveFeedbackRequest) As SaveFeedbackResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/SaveFeedback", ReplyAction:="*")>  _
    Function SaveFeedbackAsync(ByVal request As SaveFeedbackRequest) As System.Threading.Tasks.Task(Of SaveFeedbackResponse)
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/DebugInfo", ReplyAction:="*")>  _
    Function DebugInfo(ByVal request As DebugInfoRequest) As DebugInfoResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/DebugInfo", ReplyAction:="*")>  _
    Function DebugInfoAsync(ByVal request As DebugInfoRequest) As System.Threading.Tasks.Task(Of DebugInfoResponse)
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/SubsTest", ReplyAction:="*")>  _
    Function SubsTest(ByVal request As SubsTestRequest) As SubsTestResponse
    
    ''' <summary>
    ''' As with the other pairs, a ReplyAction of asterisk means the response is accepted whatever
    ''' action header it carries.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://service.example/SubsTest", ReplyAction:="*")>  _
    Function SubsTestAsync(ByVal request As SubsTestRequest) As System.Threading.Tasks.Task(Of SubsTestResponse)
End Interface
