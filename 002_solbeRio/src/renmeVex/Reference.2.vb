Option Strict On
Option Explicit On


Namespace renmeVex
    
    ''' <summary>
    ''' Service contract with six operations, each exchanging a request wrapper for a response
    ''' wrapper. The action strings must match the ones the service expects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="renmeVex.renmeVexServiceSoap")>  _
    Public Interface renmeVexServiceSoap
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getClientIP", ReplyAction:="*")>  _
        Function getClientIP(ByVal request As solbeRio.renmeVex.getClientIPRequest) As solbeRio.renmeVex.getClientIPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getClientHostName", ReplyAction:="*")>  _
        Function getClientHostName(ByVal request As solbeRio.renmeVex.getClientHostNameRequest) As solbeRio.renmeVex.getClientHostNameResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/login", ReplyAction:="*")>  _
        Function login(ByVal request As solbeRio.renmeVex.loginRequest) As solbeRio.renmeVex.loginResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/newPwd", ReplyAction:="*")>  _
        Function newPwd(ByVal request As solbeRio.renmeVex.newPwdRequest) As solbeRio.renmeVex.newPwdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/loginStatus", ReplyAction:="*")>  _
        Function loginStatus(ByVal request As solbeRio.renmeVex.loginStatusRequest) As solbeRio.renmeVex.loginStatusResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/forgotPassword", ReplyAction:="*")>  _
        Function forgotPassword(ByVal request As solbeRio.renmeVex.forgotPasswordRequest) As solbeRio.renmeVex.forgotPasswordResponse
    End Interface
    
    ''' <summary>
    ''' Client for the contract, built on ClientBase. Each operation appears twice: once as an
    ''' interface member that passes the wrapper straight to Channel, and once as a public overload
    ''' that builds the wrapper from plain arguments and returns only the result string.
    ''' Communication faults and timeouts from the channel reach the caller unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class renmeVexServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of solbeRio.renmeVex.renmeVexServiceSoap)
        Implements solbeRio.renmeVex.renmeVexServiceSoap
        
        ''' <summary>
        ''' Uses the one endpoint configured for this contract; if none or several are configured,
        ''' construction throws.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the endpoint entry by its configured name.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding from the named entry but replaces its address with the given URI
        ''' string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration: the binding and the address are both supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The Advanced browsable state keeps this wrapper-level member out of default IntelliSense
        ''' listings, which favors the string overload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getClientIP(ByVal request As solbeRio.renmeVex.getClientIPRequest) As solbeRio.renmeVex.getClientIPResponse Implements solbeRio.renmeVex.renmeVexServiceSoap.getClientIP
            ' The call blocks until the reply arrives or the binding's send timeout expires.
            Return MyBase.Channel.getClientIP(request)
        End Function
        
        Public Function getClientIP() As String
            Dim inValue As solbeRio.renmeVex.getClientIPRequest = New solbeRio.renmeVex.getClientIPRequest()
            ' The operation takes no arguments, so the body is created empty.
            inValue.Body = New solbeRio.renmeVex.getClientIPRequestBody()
            ' Calling through the interface reaches the Implements member above. The reply's Body
            ' is then read without a check.
            Dim retVal As solbeRio.renmeVex.getClientIPResponse = CType(Me,solbeRio.renmeVex.renmeVexServiceSoap).getClientIP(inValue)
            Return retVal.Body.getClientIPResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getClientHostName(ByVal request As solbeRio.renmeVex.getClientHostNameRequest) As solbeRio.renmeVex.getClientHostNameResponse Implements solbeRio.renmeVex.renmeVexServiceSoap.getClientHostName
            Return MyBase.Channel.getClientHostName(request)
        End Function
        
        ''' <summary>
        ''' Same pattern as getClientIP: an empty request body goes out and the result string is
        ''' unwrapped.
        ''' </summary>
        Public Function getClientHostName() As String
            Dim inValue As solbeRio.renmeVex.getClientHostNameRequest = New solbeRio.renmeVex.getClientHostNameRequest()
            inValue.Body = New solbeRio.renmeVex.getClientHostNameRequestBody()
            Dim retVal As solbeRio.renmeVex.getClientHostNameResponse = CType(Me,solbeRio.renmeVex.renmeVexServiceSoap).getClientHostName(inValue)
            Return retVal.Body.getClientHostNameResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function login(ByVal request As solbeRio.renmeVex.loginRequest) As solbeRio.renmeVex.loginResponse Implements solbeRio.renmeVex.renmeVexServiceSoap.login
            Return MyBase.Channel.login(request)
        End Function
        
        ''' <summary>
        ''' Copies the email address and password into the request body as given and returns the
        ''' service's result string unchanged. No local validation is done.
        ''' </summary>
        Public Function login(ByVal emailAdd As String, ByVal pwd As String) As String
            Dim inValue As solbeRio.renmeVex.loginRequest = New solbeRio.renmeVex.loginRequest()
            inValue.Body = New solbeRio.renmeVex.loginRequestBody()
            inValue.Body.emailAdd = emailAdd
            inValue.Body.pwd = pwd
            Dim retVal As solbeRio.renmeVex.loginResponse = CType(Me,solbeRio.renmeVex.renmeVexServiceSoap).login(inValue)
            Return retVal.Body.loginResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function newPwd(ByVal request As solbeRio.renmeVex.newPwdRequest) As solbeRio.renmeVex.newPwdResponse Implements solbeRio.renmeVex.renmeVexServiceSoap.newPwd
            Return MyBase.Channel.newPwd(request)
        End Function
        
        ''' <summary>
        ''' Sends the current password pwd and the new one nPwd with the email address. Because all
        ''' three are plain strings, swapping the arguments would not be caught at compile time.
        ''' </summary>
        Public Function newPwd(ByVal emailAdd As String, ByVal pwd As String, ByVal nPwd As String) As String
            Dim inValue As solbeRio.renmeVex.newPwdRequest = New solbeRio.renmeVex.newPwdRequest()
            inValue.Body = New solbeRio.renmeVex.newPwdRequestBody()
            inValue.Body.emailAdd = emailAdd
            inValue.Body.pwd = pwd
            inValue.Body.nPwd = nPwd
            Dim retVal As solbeRio.renmeVex.newPwdResponse = CType(Me,solbeRio.renmeVex.renmeVexServiceSoap).newPwd(inValue)
            Return retVal.Body.newPwdResult
        End Function
        
        ''' <summary>
        ''' This Implements member is named differently from the public loginStatus overload, so
        ''' that overload can reach it only through the interface cast below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function renmeVex_renmeVexServiceSoap_loginStatus(ByVal request As solbeRio.renmeVex.loginStatusRequest) As solbeRio.renmeVex.loginStatusResponse Implements solbeRio.renmeVex.renmeVexServiceSoap.loginStatus
            Return MyBase.Channel.loginStatus(request)
        End Function
        
        Public Function loginStatus(ByVal emailAdd As String) As String
            Dim inValue As solbeRio.renmeVex.loginStatusRequest = New solbeRio.renmeVex.loginStatusRequest()
            inValue.Body = New solbeRio.renmeVex.loginStatusRequestBody()
            inValue.Body.emailAdd = emailAdd
            Dim retVal As solbeRio.renmeVex.loginStatusResponse = CType(Me,solbeRio.renmeVex.renmeVexServiceSoap).loginStatus(inValue)
            Return retVal.Body.loginStatusResult
        End Function
        
        ''' <summary>
        ''' Named the same way as the loginStatus member. forgotPassword(String) below reaches it
        ''' through the interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function renmeVex_renmeVexServiceSoap_forgotPassword(ByVal request As solbeRio.renmeVex.forgotPasswordRequest) As solbeRio.renmeVex.forgotPasswordResponse Implements solbeRio.renmeVex.renmeVexServiceSoap.forgotPassword
            Return MyBase.Channel.forgotPassword(request)
        End Function
        
        ''' <summary>
        ''' Sends only the email address and returns the result string unchanged.
        ''' </summary>
        Public Function forgotPassword(ByVal emailAdd As String) As String
            Dim inValue As solbeRio.renmeVex.forgotPasswordRequest = New solbeRio.renmeVex.forgotPasswordRequest()
            inValue.Body = New solbeRio.renmeVex.forgotPasswordRequestBody()
            inValue.Body.emailAdd = emailAdd
            Dim retVal As solbeRio.renmeVex.forgotPasswordResponse = CType(Me,solbeRio.renmeVex.renmeVexServiceSoap).forgotPassword(inValue)
            Return retVal.Body.forgotPasswordResult
        End Function
    End Class
    
End Namespace
