' WCF client contract for a SOAP service that reports the current executable version and performs
' a login. Each operation is declared twice: once as a blocking call and once returning a Task.
' Both forms share the same Action URI, so they map to a single wire operation.
Namespace pWSVersao

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="pWSVersao.WSVersaoSoap")>  _
    Public Interface WSVersaoSoap

        ''' <summary>
        ''' XmlSerializerFormat makes the body use XmlSerializer, and SupportFaults lets SOAP faults
        ''' be deserialized with it too. ReplyAction "*" accepts any reply action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/VersaoExe", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>  _
        Function VersaoExe(ByVal SistemaNome As String) As String

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/VersaoExe", ReplyAction:="*")>  _
        Function VersaoExeAsync(ByVal SistemaNome As String) As System.Threading.Tasks.Task(Of String)

        ''' <summary>
        ''' All seven arguments and the result are plain strings; the service itself decides how
        ''' they are formatted and checked.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Login", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>  _
        Function Login(ByVal CNPJ As String, ByVal NTerminal As String, ByVal UsuarioLogin As String, ByVal SistemaNome As String, ByVal SistemaVersao As String, ByVal ChaveCripto As String, ByVal vTexto As String) As String

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Login", ReplyAction:="*")>  _
        Function LoginAsync(ByVal CNPJ As String, ByVal NTerminal As String, ByVal UsuarioLogin As String, ByVal SistemaNome As String, ByVal SistemaVersao As String, ByVal ChaveCripto As String, ByVal vTexto As String) As System.Threading.Tasks.Task(Of String)
    End Interface
End Namespace
