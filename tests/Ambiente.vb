Imports System.IO
Imports System.Reflection

' The tests share the stand-in's port, the program's INI and the forms' thread: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the stand-in services, the program's INI, NF-e documents, and the events
''' that a desktop raises (a timer's tick, a window's activation, a click on the tray icon).
''' </summary>
Module Ambiente
    Public Const Chave1 As String = "35261211222333000181550010000000011123456788"
    Public Const Chave2 As String = "35261211444777000161550010000000011123456788"

    ''' <summary>
    ''' The stand-in's address, as the program's App.config names it for the receiving service.
    ''' </summary>
    Public Function Endereco() As String
        Using varCliente As New IxsaNo.wsTalneFen.wsmxrecebeSoapClient
            Return varCliente.Endpoint.Address.Uri.GetLeftPart(UriPartial.Authority) & "/"
        End Using
    End Function

    Public Function NovaPasta() As String
        Dim varPasta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(varPasta)
        Return varPasta
    End Function

    Public Sub GravaINI(ParamArray varLinhas As String())
        File.WriteAllLines(Path.Combine(IxsaNo.App_Path(), "IxsaNo.ini"), {"[Gestor]"}.Concat(varLinhas))
    End Sub

    Public Function NFe(varChave As String, varCNPJ As String, varNome As String) As String
        Return "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe Id=""NFe" & varChave & """>" &
               "<emit><CNPJ>" & varCNPJ & "</CNPJ><xNome>" & varNome & "</xNome></emit>" &
               "<dest><CNPJ>11444777000161</CNPJ><xNome>Destinatario</xNome></dest></infNFe></NFe></nfeProc>"
    End Function

    ''' <summary>
    ''' A main window as the program opens it, its timer left to the test.
    ''' </summary>
    Public Function AbrePrincipal() As IxsaNo.fPrincipal
        Dim varForm As New IxsaNo.fPrincipal
        varForm.Timer1.Enabled = False
        varForm.Show()
        Return varForm
    End Function

    Public Sub Tick(varTimer As Timer)
        Dispara(varTimer, "OnTick", EventArgs.Empty)
    End Sub

    Public Sub Ativa(varForm As Form)
        Dispara(varForm, "OnActivated", EventArgs.Empty)
    End Sub

    Public Sub ClicaBandeja(varIcone As NotifyIcon, varBotao As MouseButtons)
        Dispara(varIcone, "OnMouseClick", New MouseEventArgs(varBotao, 1, 0, 0, 0))
    End Sub

    ' Raises the event through the method that raises it, so that the program's handlers run.
    Public Sub Dispara(varObjeto As Object, varMetodo As String, varArgs As EventArgs)
        varObjeto.GetType().GetMethod(varMetodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(varObjeto, {varArgs})
    End Sub
End Module

''' <summary>
''' Each test runs the program's windows as its Main leaves them: on Mono, with no synchronization
''' context on their thread.
''' </summary>
Public MustInherit Class ComoOPrograma
    Public Sub New()
        WindowsFormsSynchronizationContext.AutoInstall = (Environment.OSVersion.Platform = PlatformID.Win32NT)
    End Sub
End Class

''' <summary>
''' Tests that need the stand-in services: each runs with them started on an empty data folder.
''' </summary>
Public MustInherit Class ComServicos
    Inherits ComoOPrograma
    Implements IDisposable

    Protected ReadOnly varDados As String = NovaPasta()

    Public Sub New()
        Servicos.Servidor.Iniciar(Endereco(), varDados)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Servicos.Servidor.Parar()
    End Sub
End Class
