' Defines the SOAP messages and a client proxy for a remote service with four operations: a
' greeting, the caller's IP address, the caller's host name, and recording a sender's PC name.
' Each operation has a request and response message whose single Body field holds a data-contract
' body, and each response body carries one string result. The client class, built on WCF's
' ClientBase, offers two overloads per operation: a typed one that passes the message straight to
' the channel, and a simple one that builds the request, calls through the contract interface and
' unwraps the string. Binding and address come from whichever client constructor is used.
Namespace garreriaWebService
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class HelloWorldRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="HelloWorld", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As HelloWorldRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing. The simple client overloads use this form and then assign a new
        ''' body before sending, so any other caller must do the same.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Wraps an existing body so a caller of the typed HelloWorld overload can build the whole
        ''' message in one step.
        ''' </summary>
        Public Sub New(ByVal Body As HelloWorldRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute()>  _
    Public Class HelloWorldRequestBody
        
        ''' <summary>
        ''' Has no data members, so the request carries only an empty operation element. Unlike the
        ''' response bodies, it sets no namespace of its own and takes the serializer's default; the
        ''' other parameterless request bodies below follow the same rule.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class HelloWorldResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="HelloWorldResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As HelloWorldResponseBody
        
        ''' <summary>
        ''' With IsWrapped false, the body element named after the operation response is the
        ''' message's only body content, and on receipt it is deserialized into Body.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As HelloWorldResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class HelloWorldResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public HelloWorldResult As String
        
        ''' <summary>
        ''' HelloWorldResult is marked EmitDefaultValue false, so a Nothing value is left out of the
        ''' XML rather than written as an empty element. When reading a reply that lacks the
        ''' element, the field stays Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal HelloWorldResult As String)
            MyBase.New
            Me.HelloWorldResult = HelloWorldResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientIPRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientIP", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getClientIPRequestBody
        
        ''' <summary>
        ''' Same shape as the greeting request: Body stays Nothing until getClientIP() assigns a
        ''' new, empty request body.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As getClientIPRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute()>  _
    Public Class getClientIPRequestBody
        
        Public Sub New()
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
        
        Public Sub New()
            MyBase.New
        End Sub
        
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
        ''' Holds the address text the service sends back. The client returns it unchanged, so its
        ''' format is whatever the service writes.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getClientIPResult As String)
            MyBase.New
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
        
        Public Sub New()
            MyBase.New
        End Sub
        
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
        
        Public Sub New()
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
        
        Public Sub New()
            MyBase.New
        End Sub
        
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
        ''' Carries the host name text from the reply. As with the other result fields, a missing
        ''' element leaves it Nothing because of EmitDefaultValue false.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getClientHostNameResult As String)
            MyBase.New
            Me.getClientHostNameResult = getClientHostNameResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class writeSenderInformationRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="writeSenderInformation", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As writeSenderInformationRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As writeSenderInformationRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class writeSenderInformationRequestBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public pcName As String
        
        ''' <summary>
        ''' This is the only request body with a data member, and it sets an explicit namespace like
        ''' the response bodies. Because EmitDefaultValue is false, passing Nothing as pcName sends
        ''' the request with no pcName element at all.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal pcName As String)
            MyBase.New
            Me.pcName = pcName
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class writeSenderInformationResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="writeSenderInformationResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As writeSenderInformationResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As writeSenderInformationResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class writeSenderInformationResponseBody
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public writeSenderInformationResult As String
        
        ''' <summary>
        ''' Result of the sender-information call. Its meaning is defined by the service; the client
        ''' only passes it through.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal writeSenderInformationResult As String)
            MyBase.New
            Me.writeSenderInformationResult = writeSenderInformationResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class garreriaWebServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of solbeRio.garreriaWebService.garreriaWebServiceSoap)
        Implements solbeRio.garreriaWebService.garreriaWebServiceSoap
        
        ''' <summary>
        ''' Uses the endpoint configured for the contract in the application config. ClientBase
        ''' raises an error when it cannot pick exactly one such endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from config, so several endpoints for the same contract
        ''' can coexist.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding from the named config endpoint but sends to remoteAddress instead of
        ''' the configured address. The string is turned into an EndpointAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no config entry, because both binding and address are supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Typed form of the operation, hidden from IntelliSense by EditorBrowsable Advanced. It
        ''' hands the message to the channel, which serializes it, sends it and blocks until the
        ''' reply is deserialized or a fault or communication error is raised.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function HelloWorld(ByVal request As HelloWorldRequest) As HelloWorldResponse Implements garreriaWebServiceSoap.HelloWorld
            Return MyBase.Channel.HelloWorld(request)
        End Function
        
        ''' <summary>
        ''' Builds an empty request and calls through the contract interface, which dispatches to
        ''' the typed implementation above. Only the result string from the reply body is returned.
        ''' </summary>
        Public Function HelloWorld() As String
            Dim inValue As HelloWorldRequest = New HelloWorldRequest()
            inValue.Body = New HelloWorldRequestBody()
            Dim retVal As HelloWorldResponse = CType(Me,solbeRio.garreriaWebService.garreriaWebServiceSoap).HelloWorld(inValue)
            ' Reads the result straight from Body with no check for Nothing, so a reply without a
            ' body raises NullReferenceException here instead of returning Nothing.
            Return retVal.Body.HelloWorldResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getClientIP(ByVal request As getClientIPRequest) As getClientIPResponse Implements garreriaWebServiceSoap.getClientIP
            Return MyBase.Channel.getClientIP(request)
        End Function
        
        ''' <summary>
        ''' Same build, call and unwrap sequence as HelloWorld(). The caller sees only the address
        ''' text placed in getClientIPResult.
        ''' </summary>
        Public Function getClientIP() As String
            Dim inValue As getClientIPRequest = New getClientIPRequest()
            inValue.Body = New getClientIPRequestBody()
            Dim retVal As getClientIPResponse = CType(Me,solbeRio.garreriaWebService.garreriaWebServiceSoap).getClientIP(inValue)
            Return retVal.Body.getClientIPResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getClientHostName(ByVal request As getClientHostNameRequest) As getClientHostNameResponse Implements garreriaWebServiceSoap.getClientHostName
            Return MyBase.Channel.getClientHostName(request)
        End Function
        
        ''' <summary>
        ''' Same build, call and unwrap sequence, returning getClientHostNameResult. Channel faults
        ''' and timeouts propagate to the caller as exceptions.
        ''' </summary>
        Public Function getClientHostName() As String
            Dim inValue As getClientHostNameRequest = New getClientHostNameRequest()
            inValue.Body = New getClientHostNameRequestBody()
            Dim retVal As getClientHostNameResponse = CType(Me,solbeRio.garreriaWebService.garreriaWebServiceSoap).getClientHostName(inValue)
            Return retVal.Body.getClientHostNameResult
        End Function
        
        ''' <summary>
        ''' Implements the contract's writeSenderInformation under a longer name, leaving the plain
        ''' name free for the string overload below. The typed form is reached through the interface
        ''' or by this name.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function garreriaWebService_garreriaWebServiceSoap_writeSenderInformation(ByVal request As writeSenderInformationRequest) As writeSenderInformationResponse Implements garreriaWebServiceSoap.writeSenderInformation
            Return MyBase.Channel.writeSenderInformation(request)
        End Function
        
        ''' <summary>
        ''' Wraps pcName in a request body, sends it and returns the service's result string. For
        ''' example, writeSenderInformation(x) sends a writeSenderInformation element whose pcName
        ''' child holds x, then returns writeSenderInformationResult from the reply.
        ''' </summary>
        Public Function writeSenderInformation(ByVal pcName As String) As String
            Dim inValue As writeSenderInformationRequest = New writeSenderInformationRequest()
            inValue.Body = New writeSenderInformationRequestBody()
            inValue.Body.pcName = pcName
            ' The interface cast is required here. No class member named writeSenderInformation
            ' accepts the request message, so the typed implementation can only be reached under
            ' its interface name.
            Dim retVal As writeSenderInformationResponse = CType(Me,solbeRio.garreriaWebService.garreriaWebServiceSoap).writeSenderInformation(inValue)
            Return retVal.Body.writeSenderInformationResult
        End Function
    End Class
End Namespace
