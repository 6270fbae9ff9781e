' WCF client contract for a SOAP service. It receives XML, hands out integer ids, updates NSU
' values, runs operation-acknowledgement requests and controls a monitor. Every operation comes as
' a synchronous member plus a Task-returning twin with the same Action, so callers may use either
' form against one service operation. None of these carries XmlSerializerFormatAttribute, so WCF's
' default DataContractSerializer formatting applies. Operations with wrapper types send request
' and response objects as whole messages, while the rest take and return primitives directly.
Namespace wsACBr

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wsACBr.wsACBrSoap")>  _
    Public Interface wsACBrSoap

        ''' <summary>
        ''' RecebeXMLRequest and RecebeXMLResponse wrap the message. Their fields decide what goes
        ''' on the wire and what comes back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RecebeXML", ReplyAction:="*")>  _
        Function RecebeXML(ByVal request As RecebeXMLRequest) As RecebeXMLResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RecebeXML", ReplyAction:="*")>  _
        Function RecebeXMLAsync(ByVal request As RecebeXMLRequest) As System.Threading.Tasks.Task(Of RecebeXMLResponse)

        ''' <summary>
        ''' MaxId and ProximoId take no arguments. Each returns a single Integer computed by the
        ''' service, so two calls can return different values if the service's data changes in
        ''' between.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/MaxId", ReplyAction:="*")>  _
        Function MaxId() As Integer

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/MaxId", ReplyAction:="*")>  _
        Function MaxIdAsync() As System.Threading.Tasks.Task(Of Integer)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ProximoId", ReplyAction:="*")>  _
        Function ProximoId() As Integer

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ProximoId", ReplyAction:="*")>  _
        Function ProximoIdAsync() As System.Threading.Tasks.Task(Of Integer)

        ''' <summary>
        ''' Takes an Integer id and returns an Integer. The meaning of both values is defined by the
        ''' service, not by this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Atualiza_NSUporIDCertificado", ReplyAction:="*")>  _
        Function Atualiza_NSUporIDCertificado(ByVal varId As Integer) As Integer

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Atualiza_NSUporIDCertificado", ReplyAction:="*")>  _
        Function Atualiza_NSUporIDCertificadoAsync(ByVal varId As Integer) As System.Threading.Tasks.Task(Of Integer)

        ''' <summary>
        ''' Atualiza_NSU and Atualiza_NSUnica are separate SOAP actions, each with its own request
        ''' and response wrappers. Their messages are not interchangeable.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Atualiza_NSU", ReplyAction:="*")>  _
        Function Atualiza_NSU(ByVal request As Atualiza_NSURequest) As Atualiza_NSUResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Atualiza_NSU", ReplyAction:="*")>  _
        Function Atualiza_NSUAsync(ByVal request As Atualiza_NSURequest) As System.Threading.Tasks.Task(Of Atualiza_NSUResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Atualiza_NSUnica", ReplyAction:="*")>  _
        Function Atualiza_NSUnica(ByVal request As Atualiza_NSUnicaRequest) As Atualiza_NSUnicaResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Atualiza_NSUnica", ReplyAction:="*")>  _
        Function Atualiza_NSUnicaAsync(ByVal request As Atualiza_NSUnicaRequest) As System.Threading.Tasks.Task(Of Atualiza_NSUnicaResponse)

        ''' <summary>
        ''' AutoCienciaOperacao and TotalCienciaOperacao follow the same wrapped request and
        ''' response pattern as RecebeXML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AutoCienciaOperacao", ReplyAction:="*")>  _
        Function AutoCienciaOperacao(ByVal request As AutoCienciaOperacaoRequest) As AutoCienciaOperacaoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AutoCienciaOperacao", ReplyAction:="*")>  _
        Function AutoCienciaOperacaoAsync(ByVal request As AutoCienciaOperacaoRequest) As System.Threading.Tasks.Task(Of AutoCienciaOperacaoResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TotalCienciaOperacao", ReplyAction:="*")>  _
        Function TotalCienciaOperacao(ByVal request As TotalCienciaOperacaoRequest) As TotalCienciaOperacaoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TotalCienciaOperacao", ReplyAction:="*")>  _
        Function TotalCienciaOperacaoAsync(ByVal request As TotalCienciaOperacaoRequest) As System.Threading.Tasks.Task(Of TotalCienciaOperacaoResponse)

        ''' <summary>
        ''' Declared as a Sub without IsOneWay, so the call still waits for the service's reply. A
        ''' SOAP fault surfaces as an exception even though nothing is returned.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Encerra_MonitorTXT", ReplyAction:="*")>  _
        Sub Encerra_MonitorTXT()

        ''' <summary>
        ''' The asynchronous twin of a Sub returns a plain Task, which completes when the reply
        ''' arrives or faults if the call fails.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Encerra_MonitorTXT", ReplyAction:="*")>  _
        Function Encerra_MonitorTXTAsync() As System.Threading.Tasks.Task

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Encerra_MonitorKill", ReplyAction:="*")>  _
        Sub Encerra_MonitorKill()

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Encerra_MonitorKill", ReplyAction:="*")>  _
        Function Encerra_MonitorKillAsync() As System.Threading.Tasks.Task

        ''' <summary>
        ''' Restaurar_MonitorTXT, like the two Encerra operations above, takes no arguments and
        ''' returns nothing, so its effect is visible only on the service side.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Restaurar_MonitorTXT", ReplyAction:="*")>  _
        Sub Restaurar_MonitorTXT()

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Restaurar_MonitorTXT", ReplyAction:="*")>  _
        Function Restaurar_MonitorTXTAsync() As System.Threading.Tasks.Task
    End Interface
End Namespace
