Namespace renmeVex
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientIPRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientIP", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getClientIPRequestBody
        
        ''' <summary>
        ''' Same wire shape as garreriaWebService.getClientIPRequest, but a separate .NET type.
        ''' Instances from one namespace cannot be passed to the other namespace's types.
        ''' </summary>
        Public Sub New()
            ' Leaves Body as Nothing. The whole message body comes from that one field, so assign
            ' it before the object is used for a call.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Keeps the reference it is given without copying it, so later changes to that body object
        ''' show up in whatever is built from this request.
        ''' </summary>
        Public Sub New(ByVal Body As getClientIPRequestBody)
            ' Runs the Object constructor first, the same way as every other constructor in this
            ' namespace.
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute()>  _
    Public Class getClientIPRequestBody
        
        ''' <summary>
        ''' Has no data members. The element name and namespace come from the MessageBodyMember on
        ''' getClientIPRequest.Body.
        ''' </summary>
        Public Sub New()
            ' No Namespace is set on this DataContract, unlike the bodies that have members. With
            ' no members there is no child element for that namespace to govern, so the element is
            ' always written empty.
            MyBase.New
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientIPResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientIPResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getClientIPResponseBody
        
        ''' <summary>
        ''' Body starts as Nothing. When a reply is read, Body is filled from the
        ''' getClientIPResponse element, matched by the Name and namespace on the MessageBodyMember.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The field name Body does not reach the wire because MessageBodyMember sets Name
        ''' explicitly. Renaming the field keeps the XML the same, but changing Name does not.
        ''' </summary>
        Public Sub New(ByVal Body As getClientIPResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getClientIPResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public getClientIPResult As String
        
        ''' <summary>
        ''' DataContractSerializer does not run this constructor when it reads a reply. A default
        ''' set here would not appear in deserialized instances.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' A Nothing result is not written, and a missing result element leaves getClientIPResult
        ''' as Nothing.
        ''' </summary>
        Public Sub New(ByVal getClientIPResult As String)
            ' Stores the string as given with no checks. An empty string is still written as an
            ' empty element, because EmitDefaultValue false only drops Nothing.
            MyBase.New
            ' The DataMember has no Name, so the XML element name is the field name. Renaming
            ' getClientIPResult changes the expected element and leaves replies unread.
            Me.getClientIPResult = getClientIPResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientHostNameRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientHostName", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getClientHostNameRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing. Pair it with a getClientHostNameRequestBody before use.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The body type has no fields, so the only thing this argument adds is the
        ''' getClientHostName element itself.
        ''' </summary>
        Public Sub New(ByVal Body As getClientHostNameRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute()>  _
    Public Class getClientHostNameRequestBody
        
        ''' <summary>
        ''' Empty body, so the request element carries no children.
        ''' </summary>
        Public Sub New()
            ' The parameterless constructor is the only one, and instances carry no state. Any
            ' instance produces the same XML as any other.
            MyBase.New
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientHostNameResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientHostNameResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getClientHostNameResponseBody
        
        ''' <summary>
        ''' Body is Nothing until it is assigned or filled from a getClientHostNameResponse element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the reference as is. Reading getClientHostNameResult means going through Body,
        ''' which must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal Body As getClientHostNameResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getClientHostNameResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public getClientHostNameResult As String
        
        ''' <summary>
        ''' Like the other result bodies, this constructor is skipped when DataContractSerializer
        ''' builds an instance from XML.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Nothing when the service omits getClientHostNameResult.
        ''' </summary>
        Public Sub New(ByVal getClientHostNameResult As String)
            ' Order 0 has no effect on sequence here because there is only one member. It only
            ' matters if more members are added.
            MyBase.New
            Me.getClientHostNameResult = getClientHostNameResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="login", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As loginRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing. A loginRequestBody with emailAdd and pwd set has to be assigned
        ''' before use.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The body is not copied. If the same loginRequestBody is reused with new credentials,
        ''' every request holding it sees the change.
        ''' </summary>
        Public Sub New(ByVal Body As loginRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class loginRequestBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public emailAdd As String
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pwd As String
        
        ''' <summary>
        ''' The parameterless form leaves emailAdd and pwd as Nothing. With EmitDefaultValue false,
        ''' they are then left out of the message rather than sent empty.
        ''' </summary>
        Public Sub New()
            ' DataContractSerializer bypasses this constructor when it deserializes. Field
            ' defaults placed here affect only objects created in code.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Order 0 and 1 put emailAdd before pwd in the XML. Swapping the Order values changes the
        ''' message the service receives.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String, ByVal pwd As String)
            ' For example, New loginRequestBody("a", Nothing) writes only the emailAdd element.
            ' pwd is absent rather than empty, whereas passing "" would send an empty pwd element.
            MyBase.New
            ' Field names double as element names, since no DataMember sets Name. Renaming
            ' emailAdd or pwd changes the XML the service reads.
            Me.emailAdd = emailAdd
            Me.pwd = pwd
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="loginResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As loginResponseBody
        
        ''' <summary>
        ''' Body is Nothing until set by hand or read from the loginResponse element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the reference unchanged. The result string is reached through Body.loginResult.
        ''' </summary>
        Public Sub New(ByVal Body As loginResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class loginResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public loginResult As String
        
        ''' <summary>
        ''' Skipped during deserialization. A reply with no loginResult element still yields
        ''' Nothing, not a value set here.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' loginResult is a plain string whose values are set by the service. It is Nothing when
        ''' the element is absent.
        ''' </summary>
        Public Sub New(ByVal loginResult As String)
            ' No parsing or validation happens here. Any meaning in loginResult has to be
            ' interpreted by the caller.
            MyBase.New
            Me.loginResult = loginResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class newPwdRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="newPwd", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As newPwdRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing, so the newPwd element has no source until a body is assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Body is written as the newPwd element because IsWrapped is false.
        ''' </summary>
        Public Sub New(ByVal Body As newPwdRequestBody)
            ' The reference is kept, not copied, so changes to the body after construction are
            ' part of what is sent.
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class newPwdRequestBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public emailAdd As String
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public pwd As String
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public nPwd As String
        
        ''' <summary>
        ''' All three fields start as Nothing, and any still Nothing are omitted from the message.
        ''' </summary>
        Public Sub New()
            ' Deserialization does not pass through this constructor, so it cannot be used to set
            ' defaults for received instances.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Written in the order emailAdd, pwd, nPwd (Order 0 to 2), and the arguments follow the
        ''' same order.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String, ByVal pwd As String, ByVal nPwd As String)
            ' For example, New newPwdRequestBody("x", "", Nothing) writes emailAdd, an empty pwd
            ' element and no nPwd element at all.
            MyBase.New
            ' Assignments follow the member Order, but the XML sequence depends only on the Order
            ' values, not on the order of these statements.
            Me.emailAdd = emailAdd
            Me.pwd = pwd
            ' nPwd is stored the same way as pwd. Nothing here requires the two to differ or be
            ' non-empty.
            Me.nPwd = nPwd
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class newPwdResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="newPwdResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As newPwdResponseBody
        
        ''' <summary>
        ''' Body is Nothing until assigned or filled from a newPwdResponse element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the reference. Callers read newPwdResult through Body.
        ''' </summary>
        Public Sub New(ByVal Body As newPwdResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class newPwdResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public newPwdResult As String
        
        ''' <summary>
        ''' Not called by DataContractSerializer, so deserialized instances get their field only
        ''' from the XML.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Nothing when the service leaves out newPwdResult.
        ''' </summary>
        Public Sub New(ByVal newPwdResult As String)
            ' The value is kept exactly as passed. Nothing is written for it only when it is
            ' Nothing.
            MyBase.New
            Me.newPwdResult = newPwdResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginStatusRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="loginStatus", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As loginStatusRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing until a loginStatusRequestBody is supplied.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The single-field body is held by reference, and its emailAdd is read when the message is
        ''' written.
        ''' </summary>
        Public Sub New(ByVal Body As loginStatusRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class loginStatusRequestBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public emailAdd As String
        
        ''' <summary>
        ''' An instance made this way sends a loginStatus element with no emailAdd child, because
        ''' the field stays Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' emailAdd is the only field. The forgotPassword request has the same shape under a
        ''' different element name.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String)
            ' An empty string is still written as an emailAdd element. Only Nothing is left out.
            MyBase.New
            Me.emailAdd = emailAdd
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginStatusResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="loginStatusResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As loginStatusResponseBody
        
        ''' <summary>
        ''' Body is Nothing until set or read from the loginStatusResponse element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the reference. loginStatusResult is reached through Body.
        ''' </summary>
        Public Sub New(ByVal Body As loginStatusResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class loginStatusResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public loginStatusResult As String
        
        ''' <summary>
        ''' Skipped when DataContractSerializer creates an instance from a reply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Nothing when the service leaves out loginStatusResult.
        ''' </summary>
        Public Sub New(ByVal loginStatusResult As String)
            ' Stored without checks or conversion. Any interpretation of the string is up to the
            ' caller.
            MyBase.New
            Me.loginStatusResult = loginStatusResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class forgotPasswordRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="forgotPassword", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As forgotPasswordRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing. A forgotPasswordRequestBody is needed before use.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Keeps the reference, so the emailAdd value is taken from the body object as it stands
        ''' when the message is written.
        ''' </summary>
        Public Sub New(ByVal Body As forgotPasswordRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class forgotPasswordRequestBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public emailAdd As String
        
        ''' <summary>
        ''' Without an argument, emailAdd stays Nothing and no emailAdd element is written inside
        ''' forgotPassword.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Same one-field body as loginStatusRequestBody. Only the enclosing element name differs.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String)
            ' Stored as given. "" produces an empty emailAdd element, while Nothing produces none.
            MyBase.New
            Me.emailAdd = emailAdd
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class forgotPasswordResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="forgotPasswordResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As forgotPasswordResponseBody
        
        ''' <summary>
        ''' Body is Nothing until set or filled from the forgotPasswordResponse element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the reference. forgotPasswordResult is read through Body.
        ''' </summary>
        Public Sub New(ByVal Body As forgotPasswordResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class forgotPasswordResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public forgotPasswordResult As String
        
        ''' <summary>
        ''' Like every result body here, this constructor is not run when an instance is
        ''' deserialized.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Nothing when the service leaves out forgotPasswordResult.
        ''' </summary>
        Public Sub New(ByVal forgotPasswordResult As String)
            ' Order 0 is the only position, so adding members later needs higher Order values to
            ' keep forgotPasswordResult first.
            MyBase.New
            Me.forgotPasswordResult = forgotPasswordResult
        End Sub
    End Class
End Namespace
