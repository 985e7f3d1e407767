Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel

Namespace garreriaWebService
    
    ''' <summary>
    ''' Service contract for a SOAP service with four operations. Each operation takes and returns a
    ''' message wrapper type. ConfigurationName is the name that endpoint entries in the application
    ''' configuration use to refer to this contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="garreriaWebService.garreriaWebServiceSoap")>  _
    Public Interface garreriaWebServiceSoap
        
        ''' <summary>
        ''' Action is the SOAP action sent with this call, and ReplyAction "*" accepts a reply
        ''' carrying any action. The three operations below follow the same pattern.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/HelloWorld", ReplyAction:="*")>  _
        Function HelloWorld(ByVal request As solbeRio.garreriaWebService.HelloWorldRequest) As solbeRio.garreriaWebService.HelloWorldResponse
        
        ''' <summary>
        ''' Shares its name with a renmeVex operation but uses this namespace's own wrapper types,
        ''' so the two contracts are not interchangeable.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getClientIP", ReplyAction:="*")>  _
        Function getClientIP(ByVal request As solbeRio.garreriaWebService.getClientIPRequest) As solbeRio.garreriaWebService.getClientIPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getClientHostName", ReplyAction:="*")>  _
        Function getClientHostName(ByVal request As solbeRio.garreriaWebService.getClientHostNameRequest) As solbeRio.garreriaWebService.getClientHostNameResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/writeSenderInformation", ReplyAction:="*")>  _
        Function writeSenderInformation(ByVal request As solbeRio.garreriaWebService.writeSenderInformationRequest) As solbeRio.garreriaWebService.writeSenderInformationResponse
    End Interface
    
End Namespace
