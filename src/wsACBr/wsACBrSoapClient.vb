' Exposes a remote SOAP service as ordinary .NET methods by deriving from ClientBase, so every
' call travels through the inherited Channel, which the base class builds from the endpoint chosen
' at construction. Each operation comes in a synchronous form and a Task-returning form. Some
' operations use request and response message objects; these have two overloads. One takes the
' full request object. The other fills a new request Body from plain arguments, sends it through
' the contract interface and, when synchronous, returns the single result field. The remaining
' operations take or return plain values and forward straight to the channel.
Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports System.Xml
Imports System.Xml.Linq

Namespace wsACBr
    
    ''' <summary>
    ''' The debugger steps over these members instead of into them. Through ClientBase, each
    ''' instance owns a communication channel, so the caller must close or abort the client when
    ''' finished, and a faulted client has to be aborted rather than reused.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class wsACBrSoapClient
        Inherits System.ServiceModel.ClientBase(Of IxsaNo.wsACBr.wsACBrSoap)
        Implements IxsaNo.wsACBr.wsACBrSoap
        
        ''' <summary>
        ''' Reads binding and address from the application configuration; the base class expects
        ''' exactly one endpoint for this contract there and fails construction otherwise.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named endpoint element from configuration, which is needed when several
        ''' endpoints exist for the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration but replaces its address with the given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but an EndpointAddress can also carry identity and headers
        ''' along with the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Skips configuration entirely, so binding and address are supplied wholly in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Message-object form, where the caller builds the whole RecebeXMLRequest. It is marked
        ''' Advanced so editors favour the argument overload below in their member lists.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function RecebeXML(ByVal request As IxsaNo.wsACBr.RecebeXMLRequest) As IxsaNo.wsACBr.RecebeXMLResponse Implements IxsaNo.wsACBr.wsACBrSoap.RecebeXML
            Return MyBase.Channel.RecebeXML(request)
        End Function
        
        ''' <summary>
        ''' Builds a fresh request with its own Body and copies the three arguments into it. It
        ''' sends the request through the interface and returns only RecebeXMLResult, so the reply
        ''' is expected to carry a Body.
        ''' </summary>
        Public Function RecebeXML(ByVal varXML As System.Xml.Linq.XElement, ByVal varCNPJEmitente As String, ByVal varSenha As String) As String
            Dim inValue As IxsaNo.wsACBr.RecebeXMLRequest = New IxsaNo.wsACBr.RecebeXMLRequest()
            inValue.Body = New IxsaNo.wsACBr.RecebeXMLRequestBody()
            inValue.Body.varXML = varXML
            inValue.Body.varCNPJEmitente = varCNPJEmitente
            inValue.Body.varSenha = varSenha
            ' Casting to the contract interface reaches whichever class member implements
            ' RecebeXML, whatever that member is named.
            Dim retVal As IxsaNo.wsACBr.RecebeXMLResponse = CType(Me,IxsaNo.wsACBr.wsACBrSoap).RecebeXML(inValue)
            Return retVal.Body.RecebeXMLResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function RecebeXMLAsync(ByVal request As IxsaNo.wsACBr.RecebeXMLRequest) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.RecebeXMLResponse) Implements IxsaNo.wsACBr.wsACBrSoap.RecebeXMLAsync
            Return MyBase.Channel.RecebeXMLAsync(request)
        End Function
        
        ''' <summary>
        ''' Packs the request the same way as the synchronous overload, but the task yields the
        ''' whole response; callers read Body.RecebeXMLResult themselves once it completes.
        ''' </summary>
        Public Function RecebeXMLAsync(ByVal varXML As System.Xml.Linq.XElement, ByVal varCNPJEmitente As String, ByVal varSenha As String) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.RecebeXMLResponse)
            Dim inValue As IxsaNo.wsACBr.RecebeXMLRequest = New IxsaNo.wsACBr.RecebeXMLRequest()
            inValue.Body = New IxsaNo.wsACBr.RecebeXMLRequestBody()
            inValue.Body.varXML = varXML
            inValue.Body.varCNPJEmitente = varCNPJEmitente
            inValue.Body.varSenha = varSenha
            Return CType(Me,IxsaNo.wsACBr.wsACBrSoap).RecebeXMLAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Takes no arguments and returns the channel's integer unchanged; communication or service
        ''' faults surface as exceptions from the channel call.
        ''' </summary>
        Public Function MaxId() As Integer Implements IxsaNo.wsACBr.wsACBrSoap.MaxId
            Return MyBase.Channel.MaxId
        End Function
        
        ''' <summary>
        ''' Returns the channel's task directly, so awaiting it is how the caller sees the value or
        ''' a fault.
        ''' </summary>
        Public Function MaxIdAsync() As System.Threading.Tasks.Task(Of Integer) Implements IxsaNo.wsACBr.wsACBrSoap.MaxIdAsync
            Return MyBase.Channel.MaxIdAsync
        End Function
        
        Public Function ProximoId() As Integer Implements IxsaNo.wsACBr.wsACBrSoap.ProximoId
            Return MyBase.Channel.ProximoId
        End Function
        
        Public Function ProximoIdAsync() As System.Threading.Tasks.Task(Of Integer) Implements IxsaNo.wsACBr.wsACBrSoap.ProximoIdAsync
            Return MyBase.Channel.ProximoIdAsync
        End Function
        
        ''' <summary>
        ''' varId is sent as given, and the integer result is whatever the service replies, with no
        ''' checking here.
        ''' </summary>
        Public Function Atualiza_NSUporIDCertificado(ByVal varId As Integer) As Integer Implements IxsaNo.wsACBr.wsACBrSoap.Atualiza_NSUporIDCertificado
            Return MyBase.Channel.Atualiza_NSUporIDCertificado(varId)
        End Function
        
        Public Function Atualiza_NSUporIDCertificadoAsync(ByVal varId As Integer) As System.Threading.Tasks.Task(Of Integer) Implements IxsaNo.wsACBr.wsACBrSoap.Atualiza_NSUporIDCertificadoAsync
            Return MyBase.Channel.Atualiza_NSUporIDCertificadoAsync(varId)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Atualiza_NSU(ByVal request As IxsaNo.wsACBr.Atualiza_NSURequest) As IxsaNo.wsACBr.Atualiza_NSUResponse Implements IxsaNo.wsACBr.wsACBrSoap.Atualiza_NSU
            Return MyBase.Channel.Atualiza_NSU(request)
        End Function
        
        ''' <summary>
        ''' Both values are strings, so varNSUIni reaches the service exactly as passed, leading
        ''' zeros included. The integer Atualiza_NSUResult is taken from the reply body.
        ''' </summary>
        Public Function Atualiza_NSU(ByVal varCNPJDestinatario As String, ByVal varNSUIni As String) As Integer
            Dim inValue As IxsaNo.wsACBr.Atualiza_NSURequest = New IxsaNo.wsACBr.Atualiza_NSURequest()
            inValue.Body = New IxsaNo.wsACBr.Atualiza_NSURequestBody()
            inValue.Body.varCNPJDestinatario = varCNPJDestinatario
            inValue.Body.varNSUIni = varNSUIni
            Dim retVal As IxsaNo.wsACBr.Atualiza_NSUResponse = CType(Me,IxsaNo.wsACBr.wsACBrSoap).Atualiza_NSU(inValue)
            Return retVal.Body.Atualiza_NSUResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Atualiza_NSUAsync(ByVal request As IxsaNo.wsACBr.Atualiza_NSURequest) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.Atualiza_NSUResponse) Implements IxsaNo.wsACBr.wsACBrSoap.Atualiza_NSUAsync
            Return MyBase.Channel.Atualiza_NSUAsync(request)
        End Function
        
        ''' <summary>
        ''' Yields the full Atualiza_NSUResponse rather than the integer, so the caller unwraps
        ''' Body.Atualiza_NSUResult after awaiting.
        ''' </summary>
        Public Function Atualiza_NSUAsync(ByVal varCNPJDestinatario As String, ByVal varNSUIni As String) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.Atualiza_NSUResponse)
            Dim inValue As IxsaNo.wsACBr.Atualiza_NSURequest = New IxsaNo.wsACBr.Atualiza_NSURequest()
            inValue.Body = New IxsaNo.wsACBr.Atualiza_NSURequestBody()
            inValue.Body.varCNPJDestinatario = varCNPJDestinatario
            inValue.Body.varNSUIni = varNSUIni
            Return CType(Me,IxsaNo.wsACBr.wsACBrSoap).Atualiza_NSUAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Atualiza_NSUnica(ByVal request As IxsaNo.wsACBr.Atualiza_NSUnicaRequest) As IxsaNo.wsACBr.Atualiza_NSUnicaResponse Implements IxsaNo.wsACBr.wsACBrSoap.Atualiza_NSUnica
            Return MyBase.Channel.Atualiza_NSUnica(request)
        End Function
        
        ''' <summary>
        ''' Sends the same two fields as Atualiza_NSU, but in the Atualiza_NSUnica message types, so
        ''' the service receives it as a separate operation.
        ''' </summary>
        Public Function Atualiza_NSUnica(ByVal varCNPJDestinatario As String, ByVal varNSUIni As String) As Integer
            Dim inValue As IxsaNo.wsACBr.Atualiza_NSUnicaRequest = New IxsaNo.wsACBr.Atualiza_NSUnicaRequest()
            inValue.Body = New IxsaNo.wsACBr.Atualiza_NSUnicaRequestBody()
            inValue.Body.varCNPJDestinatario = varCNPJDestinatario
            inValue.Body.varNSUIni = varNSUIni
            Dim retVal As IxsaNo.wsACBr.Atualiza_NSUnicaResponse = CType(Me,IxsaNo.wsACBr.wsACBrSoap).Atualiza_NSUnica(inValue)
            Return retVal.Body.Atualiza_NSUnicaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Atualiza_NSUnicaAsync(ByVal request As IxsaNo.wsACBr.Atualiza_NSUnicaRequest) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.Atualiza_NSUnicaResponse) Implements IxsaNo.wsACBr.wsACBrSoap.Atualiza_NSUnicaAsync
            Return MyBase.Channel.Atualiza_NSUnicaAsync(request)
        End Function
        
        Public Function Atualiza_NSUnicaAsync(ByVal varCNPJDestinatario As String, ByVal varNSUIni As String) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.Atualiza_NSUnicaResponse)
            Dim inValue As IxsaNo.wsACBr.Atualiza_NSUnicaRequest = New IxsaNo.wsACBr.Atualiza_NSUnicaRequest()
            inValue.Body = New IxsaNo.wsACBr.Atualiza_NSUnicaRequestBody()
            inValue.Body.varCNPJDestinatario = varCNPJDestinatario
            inValue.Body.varNSUIni = varNSUIni
            Return CType(Me,IxsaNo.wsACBr.wsACBrSoap).Atualiza_NSUnicaAsync(inValue)
        End Function
        
        ''' <summary>
        ''' The prefixed name does not matter to the contract, because the Implements clause binds
        ''' this member to AutoCienciaOperacao. The string overload below reaches it by casting to
        ''' the interface.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsACBr_wsACBrSoap_AutoCienciaOperacao(ByVal request As IxsaNo.wsACBr.AutoCienciaOperacaoRequest) As IxsaNo.wsACBr.AutoCienciaOperacaoResponse Implements IxsaNo.wsACBr.wsACBrSoap.AutoCienciaOperacao
            Return MyBase.Channel.AutoCienciaOperacao(request)
        End Function
        
        ''' <summary>
        ''' Puts the single key into a new request Body and returns the integer
        ''' AutoCienciaOperacaoResult from the reply.
        ''' </summary>
        Public Function AutoCienciaOperacao(ByVal varChaveDFe As String) As Integer
            Dim inValue As IxsaNo.wsACBr.AutoCienciaOperacaoRequest = New IxsaNo.wsACBr.AutoCienciaOperacaoRequest()
            inValue.Body = New IxsaNo.wsACBr.AutoCienciaOperacaoRequestBody()
            inValue.Body.varChaveDFe = varChaveDFe
            Dim retVal As IxsaNo.wsACBr.AutoCienciaOperacaoResponse = CType(Me,IxsaNo.wsACBr.wsACBrSoap).AutoCienciaOperacao(inValue)
            Return retVal.Body.AutoCienciaOperacaoResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsACBr_wsACBrSoap_AutoCienciaOperacaoAsync(ByVal request As IxsaNo.wsACBr.AutoCienciaOperacaoRequest) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.AutoCienciaOperacaoResponse) Implements IxsaNo.wsACBr.wsACBrSoap.AutoCienciaOperacaoAsync
            Return MyBase.Channel.AutoCienciaOperacaoAsync(request)
        End Function
        
        ''' <summary>
        ''' Task yields the whole response, and the integer result stays inside its Body.
        ''' </summary>
        Public Function AutoCienciaOperacaoAsync(ByVal varChaveDFe As String) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.AutoCienciaOperacaoResponse)
            Dim inValue As IxsaNo.wsACBr.AutoCienciaOperacaoRequest = New IxsaNo.wsACBr.AutoCienciaOperacaoRequest()
            inValue.Body = New IxsaNo.wsACBr.AutoCienciaOperacaoRequestBody()
            inValue.Body.varChaveDFe = varChaveDFe
            Return CType(Me,IxsaNo.wsACBr.wsACBrSoap).AutoCienciaOperacaoAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Prefixed for the same reason as the AutoCienciaOperacao member: it is bound to
        ''' TotalCienciaOperacao by its Implements clause and reached through the interface cast
        ''' below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsACBr_wsACBrSoap_TotalCienciaOperacao(ByVal request As IxsaNo.wsACBr.TotalCienciaOperacaoRequest) As IxsaNo.wsACBr.TotalCienciaOperacaoResponse Implements IxsaNo.wsACBr.wsACBrSoap.TotalCienciaOperacao
            Return MyBase.Channel.TotalCienciaOperacao(request)
        End Function
        
        ''' <summary>
        ''' The Boolean is the only field sent, and the string result is returned unchanged from the
        ''' reply body.
        ''' </summary>
        Public Function TotalCienciaOperacao(ByVal varTipoChave As Boolean) As String
            Dim inValue As IxsaNo.wsACBr.TotalCienciaOperacaoRequest = New IxsaNo.wsACBr.TotalCienciaOperacaoRequest()
            inValue.Body = New IxsaNo.wsACBr.TotalCienciaOperacaoRequestBody()
            inValue.Body.varTipoChave = varTipoChave
            Dim retVal As IxsaNo.wsACBr.TotalCienciaOperacaoResponse = CType(Me,IxsaNo.wsACBr.wsACBrSoap).TotalCienciaOperacao(inValue)
            Return retVal.Body.TotalCienciaOperacaoResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsACBr_wsACBrSoap_TotalCienciaOperacaoAsync(ByVal request As IxsaNo.wsACBr.TotalCienciaOperacaoRequest) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.TotalCienciaOperacaoResponse) Implements IxsaNo.wsACBr.wsACBrSoap.TotalCienciaOperacaoAsync
            Return MyBase.Channel.TotalCienciaOperacaoAsync(request)
        End Function
        
        Public Function TotalCienciaOperacaoAsync(ByVal varTipoChave As Boolean) As System.Threading.Tasks.Task(Of IxsaNo.wsACBr.TotalCienciaOperacaoResponse)
            Dim inValue As IxsaNo.wsACBr.TotalCienciaOperacaoRequest = New IxsaNo.wsACBr.TotalCienciaOperacaoRequest()
            inValue.Body = New IxsaNo.wsACBr.TotalCienciaOperacaoRequestBody()
            inValue.Body.varTipoChave = varTipoChave
            Return CType(Me,IxsaNo.wsACBr.wsACBrSoap).TotalCienciaOperacaoAsync(inValue)
        End Function
        
        ''' <summary>
        ''' No payload goes out and nothing comes back, so a call that returns without an exception
        ''' is the only sign it went through.
        ''' </summary>
        Public Sub Encerra_MonitorTXT() Implements IxsaNo.wsACBr.wsACBrSoap.Encerra_MonitorTXT
            MyBase.Channel.Encerra_MonitorTXT
        End Sub
        
        ''' <summary>
        ''' Returns the channel's plain Task; awaiting it is how completion or a fault becomes
        ''' visible.
        ''' </summary>
        Public Function Encerra_MonitorTXTAsync() As System.Threading.Tasks.Task Implements IxsaNo.wsACBr.wsACBrSoap.Encerra_MonitorTXTAsync
            Return MyBase.Channel.Encerra_MonitorTXTAsync
        End Function
        
        ''' <summary>
        ''' Forwards with no arguments, like Encerra_MonitorTXT, but as its own contract operation.
        ''' </summary>
        Public Sub Encerra_MonitorKill() Implements IxsaNo.wsACBr.wsACBrSoap.Encerra_MonitorKill
            MyBase.Channel.Encerra_MonitorKill
        End Sub
        
        Public Function Encerra_MonitorKillAsync() As System.Threading.Tasks.Task Implements IxsaNo.wsACBr.wsACBrSoap.Encerra_MonitorKillAsync
            Return MyBase.Channel.Encerra_MonitorKillAsync
        End Function
        
        ''' <summary>
        ''' Forwards with no arguments and returns nothing, so callers learn of failure only through
        ''' exceptions.
        ''' </summary>
        Public Sub Restaurar_MonitorTXT() Implements IxsaNo.wsACBr.wsACBrSoap.Restaurar_MonitorTXT
            MyBase.Channel.Restaurar_MonitorTXT
        End Sub
        
        Public Function Restaurar_MonitorTXTAsync() As System.Threading.Tasks.Task Implements IxsaNo.wsACBr.wsACBrSoap.Restaurar_MonitorTXTAsync
            Return MyBase.Channel.Restaurar_MonitorTXTAsync
        End Function
    End Class
End Namespace
