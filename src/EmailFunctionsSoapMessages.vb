Option Strict Off
Option Explicit On

''' <summary>
''' Message wrappers of the EmailFunctionsSoap contract. Each Body is one element
''' named after the operation, in the service namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class TestEmailRequest
    
    ''' <summary>
    ''' The TestEmail request is unwrapped, so Body alone forms the TestEmail element under the SOAP
    ''' body, in service.example. Order 0 makes it the first and only body part.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="TestEmail", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As TestEmailRequestBody
    
    ''' <summary>
    ''' Body starts as Nothing; set it before sending.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Builds the request from a ready body in one step.
    ''' </summary>
    Public Sub New(ByVal Body As TestEmailRequestBody)
        MyBase.New
        ' Without Me, the same-named parameter would be assigned to itself and the field would
        ' stay Nothing.
        Me.Body = Body
    End Sub
End Class

''' <summary>
''' Request contents for TestEmail are two strings, written as children of the TestEmail element in
''' service.example.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class TestEmailRequestBody
    
    ''' <summary>
    ''' CCode goes first (Order 0). With EmitDefaultValue false, a Nothing value is left out of the
    ''' XML entirely instead of being sent as an empty or nil element.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CCode As String
    
    ''' <summary>
    ''' tEncMessage follows CCode (Order 1); swapping the Order values swaps the element sequence on
    ''' the wire. This class passes the text through unchanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public tEncMessage As String
    
    ''' <summary>
    ''' Both fields start as Nothing, so both would be omitted if sent unset.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The argument order matches the element order: CCode, then tEncMessage.
    ''' </summary>
    Public Sub New(ByVal CCode As String, ByVal tEncMessage As String)
        MyBase.New
        Me.CCode = CCode
        Me.tEncMessage = tEncMessage
    End Sub
End Class

''' <summary>
''' Wraps the TestEmail reply, read unwrapped from the SOAP body.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class TestEmailResponse
    
    ''' <summary>
    ''' The reply must use exactly this element name and namespace for Body to be filled.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="TestEmailResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As TestEmailResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As TestEmailResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class TestEmailResponseBody
    
    ''' <summary>
    ''' Not marked required, so a reply without this element leaves TestEmailResult Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public TestEmailResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal TestEmailResult As String)
        MyBase.New
        Me.TestEmailResult = TestEmailResult
    End Sub
End Class

''' <summary>
''' EmailCode has the same two-string shape as TestEmail, so on the wire only the element names tell
''' the two operations apart.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class EmailCodeRequest
    
    ''' <summary>
    ''' Serialized as the EmailCode element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="EmailCode", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As EmailCodeRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As EmailCodeRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class EmailCodeRequestBody
    
    ''' <summary>
    ''' Same position and omission rule as CCode in the TestEmail body.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CCode As String
    
    ''' <summary>
    ''' Order 1 keeps tEncMessage after CCode.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public tEncMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Parameters follow the element order.
    ''' </summary>
    Public Sub New(ByVal CCode As String, ByVal tEncMessage As String)
        MyBase.New
        Me.CCode = CCode
        Me.tEncMessage = tEncMessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class EmailCodeResponse
    
    ''' <summary>
    ''' Read from the EmailCodeResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="EmailCodeResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As EmailCodeResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As EmailCodeResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class EmailCodeResponseBody
    
    ''' <summary>
    ''' EmailCodeResult is one string; it is Nothing when absent from the reply.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public EmailCodeResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal EmailCodeResult As String)
        MyBase.New
        Me.EmailCodeResult = EmailCodeResult
    End Sub
End Class

''' <summary>
''' SaveFeedback reuses the two-string request shape under its own element name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class SaveFeedbackRequest
    
    ''' <summary>
    ''' Written as the SaveFeedback element in service.example.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="SaveFeedback", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As SaveFeedbackRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As SaveFeedbackRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class SaveFeedbackRequestBody
    
    ''' <summary>
    ''' First element of the SaveFeedback body.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CCode As String
    
    ''' <summary>
    ''' Second element; it is dropped from the message when Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public tEncMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Sets both members in element order.
    ''' </summary>
    Public Sub New(ByVal CCode As String, ByVal tEncMessage As String)
        MyBase.New
        Me.CCode = CCode
        Me.tEncMessage = tEncMessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class SaveFeedbackResponse
    
    ''' <summary>
    ''' Read from the SaveFeedbackResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="SaveFeedbackResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As SaveFeedbackResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As SaveFeedbackResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class SaveFeedbackResponseBody
    
    ''' <summary>
    ''' Only one string returns for feedback, and it may be Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public SaveFeedbackResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal SaveFeedbackResult As String)
        MyBase.New
        Me.SaveFeedbackResult = SaveFeedbackResult
    End Sub
End Class

''' <summary>
''' The DebugInfo request uses the same unwrapped, single-body layout.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class DebugInfoRequest
    
    ''' <summary>
    ''' Written as the DebugInfo element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="DebugInfo", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As DebugInfoRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As DebugInfoRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class DebugInfoRequestBody
    
    ''' <summary>
    ''' CCode leads the DebugInfo body, as in the other two-field requests.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public CCode As String
    
    ''' <summary>
    ''' Follows CCode; omitted when Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
    Public tEncMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Same argument order as the element order.
    ''' </summary>
    Public Sub New(ByVal CCode As String, ByVal tEncMessage As String)
        MyBase.New
        Me.CCode = CCode
        Me.tEncMessage = tEncMessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class DebugInfoResponse
    
    ''' <summary>
    ''' Read from the DebugInfoResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="DebugInfoResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As DebugInfoResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As DebugInfoResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class DebugInfoResponseBody
    
    ''' <summary>
    ''' Nothing if the reply carries no DebugInfoResult element.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public DebugInfoResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal DebugInfoResult As String)
        MyBase.New
        Me.DebugInfoResult = DebugInfoResult
    End Sub
End Class

''' <summary>
''' SubsTest is the only request in this set without a CCode member.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class SubsTestRequest
    
    ''' <summary>
    ''' Written as the SubsTest element in service.example.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="SubsTest", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As SubsTestRequestBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As SubsTestRequestBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class SubsTestRequestBody
    
    ''' <summary>
    ''' tEncMessage is the sole member here, so it takes Order 0, unlike the other request bodies,
    ''' where it comes second.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public tEncMessage As String
    
    ''' <summary>
    ''' Starts with tEncMessage as Nothing, which would send an empty SubsTest element.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Takes only tEncMessage, matching the single member.
    ''' </summary>
    Public Sub New(ByVal tEncMessage As String)
        MyBase.New
        Me.tEncMessage = tEncMessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class SubsTestResponse
    
    ''' <summary>
    ''' Read from the SubsTestResponse element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="SubsTestResponse", [Namespace]:="https://service.example/", Order:=0)>  _
    Public Body As SubsTestResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As SubsTestResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://service.example/")>  _
Public Class SubsTestResponseBody
    
    ''' <summary>
    ''' The last result field; like the others, it is a plain string that stays Nothing when the
    ''' reply omits it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
    Public SubsTestResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the result text in the same-named field.
    ''' </summary>
    Public Sub New(ByVal SubsTestResult As String)
        MyBase.New
        Me.SubsTestResult = SubsTestResult
    End Sub
End Class
