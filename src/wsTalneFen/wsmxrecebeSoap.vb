' Declares a WCF service contract through which client proxies call three SOAP operations, each
' offered as a blocking call and as a task-returning call bound to the same SOAP action. Every
' operation takes a varSenha string, and PesquisaXMLs and UltimosXML return raw XmlNode content,
' so callers read the reply XML themselves.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization

Namespace wsTalneFen
    
    ''' <summary>
    ''' ConfigurationName is the name a client endpoint in configuration must give as its contract
    ''' to bind to this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wsTalneFen.wsmxrecebeSoap")>  _
    Public Interface wsmxrecebeSoap
        
        ''' <summary>
        ''' XmlSerializer formatting sends the XmlNode argument as literal XML, and SupportFaults
        ''' makes that serializer also handle fault messages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RecebeXML", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RecebeXML(ByVal varXML As System.Xml.XmlNode, ByVal varCNPJEmitente As String, ByVal varGravaDFe As Boolean, ByVal varSenha As String) As String
        
        ''' <summary>
        ''' Shares the action of RecebeXML, so both map to one wire operation; the star ReplyAction
        ''' accepts any reply action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RecebeXML", ReplyAction:="*")>  _
        Function RecebeXMLAsync(ByVal varXML As System.Xml.XmlNode, ByVal varCNPJEmitente As String, ByVal varGravaDFe As Boolean, ByVal varSenha As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/PesquisaXMLs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PesquisaXMLs(ByVal varChaves As String, ByVal varSenha As String) As System.Xml.XmlNode
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/PesquisaXMLs", ReplyAction:="*")>  _
        Function PesquisaXMLsAsync(ByVal varChaves As String, ByVal varSenha As String) As System.Threading.Tasks.Task(Of System.Xml.XmlNode)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UltimosXML", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UltimosXML(ByVal varCNPJ As String, ByVal varSenha As String) As System.Xml.XmlNode
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UltimosXML", ReplyAction:="*")>  _
        Function UltimosXMLAsync(ByVal varCNPJ As String, ByVal varSenha As String) As System.Threading.Tasks.Task(Of System.Xml.XmlNode)
    End Interface
    
End Namespace
