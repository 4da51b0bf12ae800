' Defines the WCF service contract for calling two SOAP operations, HelloWorld and CreateReport,
' each serialized with XmlSerializer and dispatched by its own SOAP action.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel


Namespace ServiceReference1
    
    ''' <summary>
    ''' WCF uses ConfigurationName to match this contract to the contract attribute of an endpoint
    ''' in configuration.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ServiceReference1.DataServiceSoap")>  _
    Public Interface DataServiceSoap
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/HelloWorld", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function HelloWorld() As String
        
        ''' <summary>
        ''' ServiceKnownType of Object() lets the serializer handle object arrays carried in the
        ''' report messages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CreateReport", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Object()))>  _
        Function CreateReport(ByVal request As CreateReportRequest) As CreateReportResponse
    End Interface
    
End Namespace
