' Stand-in for the two web services that the program calls, the receiving service (wsmxrecebe)
' and the version service (WSVersao), which can't be had here. It serves only what the program
' calls, over HTTP on the address it is given (the program's App.config points at
' http://127.0.0.1:8089/), with all it keeps in its data folder:
' - POST /wsmxrecebe.asmx, RecebeXML: stores the DF-e as <key>.xml and answers "OK"; a key that is
'   not 44 digits with a right mod 11 check digit is not stored and gets "Erro".
' - POST /WSVersao.asmx, VersaoExe: the version that <SistemaNome>.versao records, "" when none.
' - POST /WSVersao.asmx, Login: appends its arguments to Login.txt and answers "OK".
' - GET /<file>: the file of that name in the data folder, so that updates can be downloaded.
' Operations are told apart by the SOAPAction header, since the element of a Task-returning call
' is named after the method (LoginAsync), not after the operation.
' Start: mono Servicos.exe [address] [data folder]

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Public Module Servidor
    Private varOuvinte As HttpListener
    Private varPasta As String

    Public Sub Main(args As String())
        Iniciar(If(args.Length > 0, args(0), "http://127.0.0.1:8089/"), If(args.Length > 1, args(1), "dados"))
        Console.WriteLine("Servicos em " & varOuvinte.Prefixes.First() & ", dados em " & varPasta)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub Iniciar(varEndereco As String, varPastaDados As String)
        varPasta = Path.GetFullPath(varPastaDados)
        Directory.CreateDirectory(varPasta)
        varOuvinte = New HttpListener
        varOuvinte.Prefixes.Add(varEndereco)
        varOuvinte.Start()
        Dim varLaco As New Threading.Thread(AddressOf Atender) With {.IsBackground = True}
        varLaco.Start(varOuvinte)
    End Sub

    Public Sub Parar()
        varOuvinte.Close()
    End Sub

    Private Sub Atender(varObjeto As Object)
        Dim varEste As HttpListener = varObjeto
        While varEste.IsListening
            Dim varContexto As HttpListenerContext
            Try
                varContexto = varEste.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                ' Each answer closes its connection, so a stand-in started again is reached anew.
                varContexto.Response.KeepAlive = False
                Responder(varContexto)
            Catch ex As Exception
                varContexto.Response.StatusCode = 500
            End Try
            varContexto.Response.Close()
        End While
    End Sub

    Private Sub Responder(varContexto As HttpListenerContext)
        Dim varCaminho As String = varContexto.Request.Url.AbsolutePath
        If varContexto.Request.HttpMethod = "GET" Then
            Dim varArquivo As String = Path.Combine(varPasta, Path.GetFileName(varCaminho))
            If File.Exists(varArquivo) Then
                Dim varBytes As Byte() = File.ReadAllBytes(varArquivo)
                varContexto.Response.ContentLength64 = varBytes.Length
                varContexto.Response.OutputStream.Write(varBytes, 0, varBytes.Length)
            Else
                varContexto.Response.StatusCode = 404
            End If
            Return
        End If

        Dim varAcao As String = If(varContexto.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim varOperacao As String = varAcao.Substring(varAcao.LastIndexOf("/") + 1)
        Dim varEnvelope As New XmlDocument
        varEnvelope.Load(varContexto.Request.InputStream)
        Dim varPedido As XmlElement = varEnvelope.GetElementsByTagName("Body", "*")(0).SelectSingleNode("*")

        Dim varResultado As String
        Select Case varCaminho.ToLower() & " " & varOperacao
            Case "/wsmxrecebe.asmx RecebeXML"
                varResultado = RecebeXML(Parametro(varPedido, "varXML"))
            Case "/wsversao.asmx VersaoExe"
                Dim varArquivo As String = Path.Combine(varPasta, Path.GetFileName(Parametro(varPedido, "SistemaNome").InnerText) & ".versao")
                varResultado = If(File.Exists(varArquivo), File.ReadAllText(varArquivo).Trim(), "")
            Case "/wsversao.asmx Login"
                Dim varCampos = From varNome In {"CNPJ", "NTerminal", "UsuarioLogin", "SistemaNome", "SistemaVersao", "ChaveCripto"}
                                Select Parametro(varPedido, varNome).InnerText
                File.AppendAllText(Path.Combine(varPasta, "Login.txt"), String.Join(";", varCampos) & vbLf)
                varResultado = "OK"
            Case Else
                varContexto.Response.StatusCode = 404
                Return
        End Select

        Dim varResposta As Byte() = Encoding.UTF8.GetBytes(
            "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body>" &
            "<" & varOperacao & "Response xmlns=""http://tempuri.org/""><" & varOperacao & "Result>" &
            System.Security.SecurityElement.Escape(varResultado) &
            "</" & varOperacao & "Result></" & varOperacao & "Response></s:Body></s:Envelope>")
        varContexto.Response.ContentType = "text/xml; charset=utf-8"
        varContexto.Response.ContentLength64 = varResposta.Length
        varContexto.Response.OutputStream.Write(varResposta, 0, varResposta.Length)
    End Sub

    Private Function Parametro(varPedido As XmlElement, varNome As String) As XmlElement
        For Each varFilho As XmlNode In varPedido.ChildNodes
            If varFilho.LocalName = varNome Then Return varFilho
        Next
        Return varPedido.OwnerDocument.CreateElement(varNome)
    End Function

    Private Function RecebeXML(varXML As XmlElement) As String
        Dim varInfNFe As XmlElement = varXML.GetElementsByTagName("infNFe", "*")(0)
        If varInfNFe Is Nothing Then Return "Erro"
        Dim varChave As String = varInfNFe.GetAttribute("Id").Replace("NFe", "")
        If Not ChaveValida(varChave) Then Return "Erro"
        File.WriteAllText(Path.Combine(varPasta, varChave & ".xml"), varXML.InnerXml)
        Return "OK"
    End Function

    ' The NF-e key's last digit: the sum of the other 43, weighed 2 to 9 from the right and again,
    ' mod 11; a rest of 0 or 1 gives 0, any other 11 less the rest.
    Private Function ChaveValida(varChave As String) As Boolean
        If varChave.Length <> 44 OrElse Not varChave.All(AddressOf Char.IsDigit) Then Return False
        Dim varSoma As Integer = 0
        For i = 0 To 42
            varSoma += (AscW(varChave(42 - i)) - 48) * (2 + i Mod 8)
        Next
        Dim varResto As Integer = varSoma Mod 11
        Return AscW(varChave(43)) - 48 = If(varResto < 2, 0, 11 - varResto)
    End Function
End Module
