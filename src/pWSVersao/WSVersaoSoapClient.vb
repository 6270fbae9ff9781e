Namespace pWSVersao

    ''' <summary>
    ''' Client for the WSVersao contract, built as wsTalneFen.wsmxrecebeSoapClient is: its endpoint
    ''' comes from the program's configuration.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Public Class WSVersaoSoapClient
        Inherits System.ServiceModel.ClientBase(Of IxsaNo.pWSVersao.WSVersaoSoap)
        Implements IxsaNo.pWSVersao.WSVersaoSoap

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

        Public Function VersaoExe(ByVal SistemaNome As String) As String Implements IxsaNo.pWSVersao.WSVersaoSoap.VersaoExe
            Return MyBase.Channel.VersaoExe(SistemaNome)
        End Function

        Public Function VersaoExeAsync(ByVal SistemaNome As String) As System.Threading.Tasks.Task(Of String) Implements IxsaNo.pWSVersao.WSVersaoSoap.VersaoExeAsync
            Return MyBase.Channel.VersaoExeAsync(SistemaNome)
        End Function

        Public Function Login(ByVal CNPJ As String, ByVal NTerminal As String, ByVal UsuarioLogin As String, ByVal SistemaNome As String, ByVal SistemaVersao As String, ByVal ChaveCripto As String, ByVal vTexto As String) As String Implements IxsaNo.pWSVersao.WSVersaoSoap.Login
            Return MyBase.Channel.Login(CNPJ, NTerminal, UsuarioLogin, SistemaNome, SistemaVersao, ChaveCripto, vTexto)
        End Function

        Public Function LoginAsync(ByVal CNPJ As String, ByVal NTerminal As String, ByVal UsuarioLogin As String, ByVal SistemaNome As String, ByVal SistemaVersao As String, ByVal ChaveCripto As String, ByVal vTexto As String) As System.Threading.Tasks.Task(Of String) Implements IxsaNo.pWSVersao.WSVersaoSoap.LoginAsync
            Return MyBase.Channel.LoginAsync(CNPJ, NTerminal, UsuarioLogin, SistemaNome, SistemaVersao, ChaveCripto, vTexto)
        End Function
    End Class
End Namespace
