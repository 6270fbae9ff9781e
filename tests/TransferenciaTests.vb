Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports IxsaNo

Public Class TransferenciaTests
    Inherits ComServicos

    <Fact>
    Public Sub UploadFile_EnviaOArquivoAoServidorFTP()
        Dim varRaiz As String = NovaPasta()
        Dim varOrigem As String = Path.Combine(NovaPasta(), "nota.xml")
        Dim varBytes As Byte() = Enumerable.Range(0, 5000).Select(Function(i) CByte(i Mod 251)).ToArray()
        File.WriteAllBytes(varOrigem, varBytes)
        Dim varLivre As New TcpListener(IPAddress.Loopback, 0)
        varLivre.Start()
        Dim varPorta As Integer = DirectCast(varLivre.LocalEndpoint, IPEndPoint).Port
        varLivre.Stop()

        Using varFTP As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3",
                "-m pyftpdlib -i 127.0.0.1 -p " & varPorta & " -d " & varRaiz & " -u teste -P senha -w") With {.UseShellExecute = False})
            Try
                Dim varFim As Date = Date.Now.AddSeconds(15)
                While Date.Now < varFim
                    Try
                        Using varTeste As New TcpClient("127.0.0.1", varPorta)
                        End Using
                        Exit While
                    Catch ex As SocketException
                        Threading.Thread.Sleep(100)
                    End Try
                End While

                Dim varEnviado As String = Path.Combine(varRaiz, "nota.xml")
                Call New cDown().UploadFile(varOrigem, "ftp://127.0.0.1:" & varPorta & "/nota.xml", "teste", "senha")
                varFim = Date.Now.AddSeconds(5)
                While Not (File.Exists(varEnviado) AndAlso New FileInfo(varEnviado).Length = varBytes.Length) And Date.Now < varFim
                    Threading.Thread.Sleep(50)
                End While
                Assert.Equal(varBytes, File.ReadAllBytes(varEnviado))
            Finally
                varFTP.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Web_Down_QueFalhaDaFalseSemDeixarArquivo()
        Dim varDestino As String = NovaPasta() & "\falta.exe"
        Assert.False(New cDown().Web_Down(Endereco() & "falta.exe", varDestino))
        Assert.False(File.Exists(varDestino))

        ' A connection that drops partway through the file: the part received is not kept.
        Dim varServidor As New TcpListener(IPAddress.Loopback, 0)
        varServidor.Start()
        Dim varResposta As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Transfer-Encoding: chunked" & vbCrLf & vbCrLf & "a" & vbCrLf & "0123456789" & vbCrLf)
        varServidor.BeginAcceptTcpClient(Sub(varPedido)
                                             Using varConexao As TcpClient = varServidor.EndAcceptTcpClient(varPedido)
                                                 varConexao.GetStream().Read(New Byte(4095) {}, 0, 4096)
                                                 varConexao.GetStream().Write(varResposta, 0, varResposta.Length)
                                             End Using
                                         End Sub, Nothing)
        varDestino = NovaPasta() & "\cortado.exe"
        Assert.False(New cDown().Web_Down("http://127.0.0.1:" & DirectCast(varServidor.LocalEndpoint, IPEndPoint).Port & "/cortado.exe", varDestino))
        Assert.False(File.Exists(varDestino))
        varServidor.Stop()
    End Sub

    <Fact>
    Public Sub pPreModal_CobreATelaEnquantoOFormularioEstaAberto()
        Dim varCoberta As Rectangle
        Dim varForm As New Form
        Dim varOverlay As New pPreModal With {.varForm = varForm}
        AddHandler varForm.Shown, Sub()
                                      varCoberta = varOverlay.Bounds
                                      varForm.Close()
                                  End Sub
        varOverlay.Show()
        Ativa(varOverlay)
        Assert.Equal(Screen.PrimaryScreen.WorkingArea, varCoberta)
        Assert.True(varOverlay.IsDisposed)
    End Sub
End Class
