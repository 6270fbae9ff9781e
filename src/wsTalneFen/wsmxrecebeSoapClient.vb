' Wraps a second SOAP service in a ClientBase proxy whose operations take and return plain
' parameters rather than message objects. Every method therefore forwards its arguments unchanged
' to the inherited Channel and returns the channel's result directly. XML travels as XmlNode:
' RecebeXML sends one, and PesquisaXMLs and UltimosXML return one. Each operation has a
' synchronous form and a Task-returning form, and the constructors choose the endpoint just as in
' the other proxy.
Imports System
Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports System.Xml

Namespace wsTalneFen
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class wsmxrecebeSoapClient
        Inherits System.ServiceModel.ClientBase(Of IxsaNo.wsTalneFen.wsmxrecebeSoap)
        Implements IxsaNo.wsTalneFen.wsmxrecebeSoap
        
        ''' <summary>
        ''' Needs exactly one configured endpoint for this contract; the other constructors name an
        ''' endpoint or supply binding and address in code.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The four arguments go out in the order given, and the service alone decides what
        ''' varGravaDFe changes. The string reply is returned as received.
        ''' </summary>
        Public Function RecebeXML(ByVal varXML As System.Xml.XmlNode, ByVal varCNPJEmitente As String, ByVal varGravaDFe As Boolean, ByVal varSenha As String) As String Implements IxsaNo.wsTalneFen.wsmxrecebeSoap.RecebeXML
            Return MyBase.Channel.RecebeXML(varXML, varCNPJEmitente, varGravaDFe, varSenha)
        End Function
        
        Public Function RecebeXMLAsync(ByVal varXML As System.Xml.XmlNode, ByVal varCNPJEmitente As String, ByVal varGravaDFe As Boolean, ByVal varSenha As String) As System.Threading.Tasks.Task(Of String) Implements IxsaNo.wsTalneFen.wsmxrecebeSoap.RecebeXMLAsync
            Return MyBase.Channel.RecebeXMLAsync(varXML, varCNPJEmitente, varGravaDFe, varSenha)
        End Function
        
        ''' <summary>
        ''' varChaves is one string, so any list of several keys inside it follows the service's own
        ''' format. The returned XmlNode is passed back without inspection.
        ''' </summary>
        Public Function PesquisaXMLs(ByVal varChaves As String, ByVal varSenha As String) As System.Xml.XmlNode Implements IxsaNo.wsTalneFen.wsmxrecebeSoap.PesquisaXMLs
            Return MyBase.Channel.PesquisaXMLs(varChaves, varSenha)
        End Function
        
        Public Function PesquisaXMLsAsync(ByVal varChaves As String, ByVal varSenha As String) As System.Threading.Tasks.Task(Of System.Xml.XmlNode) Implements IxsaNo.wsTalneFen.wsmxrecebeSoap.PesquisaXMLsAsync
            Return MyBase.Channel.PesquisaXMLsAsync(varChaves, varSenha)
        End Function
        
        ''' <summary>
        ''' Looks up by varCNPJ plus varSenha and returns the service's XmlNode as is; the Async
        ''' form below yields the same node through a task.
        ''' </summary>
        Public Function UltimosXML(ByVal varCNPJ As String, ByVal varSenha As String) As System.Xml.XmlNode Implements IxsaNo.wsTalneFen.wsmxrecebeSoap.UltimosXML
            Return MyBase.Channel.UltimosXML(varCNPJ, varSenha)
        End Function
        
        Public Function UltimosXMLAsync(ByVal varCNPJ As String, ByVal varSenha As String) As System.Threading.Tasks.Task(Of System.Xml.XmlNode) Implements IxsaNo.wsTalneFen.wsmxrecebeSoap.UltimosXMLAsync
            Return MyBase.Channel.UltimosXMLAsync(varCNPJ, varSenha)
        End Function
    End Class
End Namespace
