Imports System.IO
Imports System.Xml
Imports IxsaNo

Public Class VarreduraTests
    Inherits ComServicos

    Private Shared Function LinhasDoLog() As String()
        ' The log is one file per day under App_Path\Logs, named from today's date. If it does not
        ' exist yet, an empty array is returned, so callers can take its Length as zero before
        ' anything has been written.
        Dim varLog As String = Path.Combine(App_Path(), "Logs", "MXLog-" & Format(Date.Now, "yyyyMMdd") & ".TXT")
        Return If(File.Exists(varLog), File.ReadAllLines(varLog), {})
    End Function

    ''' <summary>
    ''' A DFe counts as received when a file named by its key plus .xml appears in varDados.
    ''' </summary>
    Private Function Recebido(varChave As String) As Boolean
        Return File.Exists(Path.Combine(varDados, varChave & ".xml"))
    End Function

    <Fact>
    Public Sub Tick_EnviaOsXmlsNovosERegistraCadaUm()
        Dim varPasta As String = NovaPasta()
        Dim varAntigo As String = Path.Combine(varPasta, "antigo.xml")
        Dim varNovo As String = Path.Combine(Directory.CreateDirectory(Path.Combine(varPasta, "sub")).FullName, "novo.xml")
        File.WriteAllText(varAntigo, NFe(Chave1, "11222333000181", "Emitente A"))
        File.WriteAllText(varNovo, NFe(Chave2, "11444777000161", "Emitente B"))
        ' Scanned after the newest file and written less than an hour before it.
        Dim varChave3 As String = "35261211222333000181550010000000021123456785"
        Dim varMeio As String = Path.Combine(Directory.CreateDirectory(Path.Combine(varPasta, "sub", "mais")).FullName, "meio.xml")
        File.WriteAllText(varMeio, NFe(varChave3, "11222333000181", "Emitente A"))
        File.SetLastWriteTime(varAntigo, Date.Now.AddHours(-2.2))
        File.SetLastWriteTime(varNovo, Date.Now.AddHours(-1))
        File.SetLastWriteTime(varMeio, Date.Now.AddHours(-1.5))
        GravaINI("Path=" & varPasta)
        ' The daily log is shared across tests, so only the lines appended after this count are
        ' inspected below.
        Dim varLinhasAntes As Integer = LinhasDoLog().Length

        Using varForm As fPrincipal = AbrePrincipal()
            Tick(varForm.Timer1)
            Assert.True(Recebido(Chave1))
            Assert.True(Recebido(Chave2))
            ' Only the entries written by this tick are checked, so older lines from earlier runs
            ' of the day cannot satisfy the assertions.
            Dim varNovas As String() = LinhasDoLog().Skip(varLinhasAntes).ToArray()
            Assert.Contains(varNovas, Function(l) l.EndsWith(" - ...antigo.xml"))
            Assert.Contains(varNovas, Function(l) l.EndsWith(" - ...novo.xml"))
            ' meio.xml sits in the deepest folder and is the last one handled, so its entry ends
            ' the form's log box.
            Assert.EndsWith(" - ...meio.xml", varForm.txtLog.Text.TrimEnd())
            Assert.Equal("00.000.000/0000-00", varForm.varCNPJ)

            ' The next cutoff is an hour before the newest file: the files of that hour are sent again.
            For Each varEnviado As String In Directory.GetFiles(varDados, "*.xml")
                File.Delete(varEnviado)
            Next
            Tick(varForm.Timer1)
            ' With novo.xml at -1h the cutoff is -2h: antigo.xml at -2.2h falls before it, while
            ' meio.xml at -1.5h and novo.xml at -1h are sent again.
            Assert.False(Recebido(Chave1))
            Assert.True(Recebido(Chave2))
            Assert.True(Recebido(varChave3))
        End Using
    End Sub

    <Fact>
    Public Sub Tick_RegistraOsXmlsQueNaoEnvia()
        Dim varPasta As String = NovaPasta()
        File.WriteAllText(Path.Combine(varPasta, "ruim.xml"), "isto não é xml")
        File.WriteAllText(Path.Combine(varPasta, "outro.xml"), "<pedido><item /></pedido>")
        ' This key is far shorter than the 44 characters of the others, so the test expects it to
        ' be rejected for its length.
        File.WriteAllText(Path.Combine(varPasta, "curta.xml"), NFe("3526", "11222333000181", "Emitente A"))
        ' This key keeps the first 43 characters of Chave1 and ends in 7, and the test expects the
        ' generic error rather than the key message.
        File.WriteAllText(Path.Combine(varPasta, "digito.xml"), NFe(Left(Chave1, 43) & "7", "11222333000181", "Emitente A"))
        GravaINI("Path=" & varPasta)
        Dim varLinhasAntes As Integer = LinhasDoLog().Length

        Using varForm As fPrincipal = AbrePrincipal()
            Tick(varForm.Timer1)
        End Using
        Dim varNovas As String() = LinhasDoLog().Skip(varLinhasAntes).ToArray()
        ' The message for unreadable XML continues with further text after the file name, so it is
        ' matched with Contains rather than EndsWith.
        Assert.Contains(varNovas, Function(l) l.Contains(" - O Xml: ruim.xml - "))
        Assert.Contains(varNovas, Function(l) l.EndsWith(" - O Xml: outro.xml Não é um DFe válido."))
        Assert.Contains(varNovas, Function(l) l.EndsWith(" - O Xml: curta.xml Não possui uma chave válida."))
        Assert.Contains(varNovas, Function(l) l.EndsWith(" - Ocorreu um erro com o Xml: digito.xml"))
        ' None of the four files may reach varDados.
        Assert.Empty(Directory.GetFiles(varDados, "*.xml"))
    End Sub

    <Fact>
    Public Sub Confere_DFe_LeAChaveEOsNosDeUmNfeProc()
        Dim varDoc As New XmlDocument
        varDoc.LoadXml(NFe(Chave1, "11222333000181", "Emitente A"))
        Dim varChave As String = ""
        ' The key comes back through the ByRef argument.
        Assert.True(cXML.Confere_DFe(varDoc, varChave))
        Assert.Equal(Chave1, varChave)
        ' The index is 1-based in document order, so the emitter's name comes first, then the
        ' recipient's. Past the last match the result is Nothing.
        Assert.Equal("Emitente A", cXML.XML_SelectNode(varDoc, "xNome", 1).InnerText)
        Assert.Equal("Destinatario", cXML.XML_SelectNode(varDoc, "xNome", 2).InnerText)
        Assert.Null(cXML.XML_SelectNode(varDoc, "xNome", 3))
    End Sub

    <Fact>
    Public Sub Format_CPFCNPJ_MascaraSoDocumentosValidos()
        Assert.Equal("11.222.333/0001-81", cFormat.Format_CPFCNPJ("11222333000181"))
        ' An invalid number comes back as the text "False" rather than an empty string or an
        ' exception.
        Assert.Equal("False", cFormat.Format_CPFCNPJ("11222333000182"))
        Assert.Equal("", cFormat.Format_CPFCNPJ(""))
    End Sub

    <Fact>
    Public Sub PNet_ConfigINI_LeAChaveDaSecaoPedida()
        File.WriteAllLines(Path.Combine(App_Path(), "IxsaNo.ini"), {"[Outro]", "Path=/outro", "[gestor]", " path = /xml "})
        ' The section name, the key name and the surrounding spaces are all matched loosely:
        ' "[gestor]" with " path = /xml " still yields "/xml". The Path in [Outro] is ignored.
        Assert.Equal("/xml", PNet_ConfigINI("Gestor", "Path", "padrao", ""))
        Assert.Equal("padrao", PNet_ConfigINI("Gestor", "URLAtualizacao", "padrao", ""))
        ' A non-empty last argument names another INI file; when that file is missing, the default
        ' is returned.
        Assert.Equal("padrao", PNet_ConfigINI("Gestor", "Path", "padrao", Path.Combine(NovaPasta(), "falta.ini")))
    End Sub
End Class
