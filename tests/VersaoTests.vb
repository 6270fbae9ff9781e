Imports System.IO
Imports IxsaNo
Imports Microsoft.Win32

Public Class VersaoTests
    Inherits ComServicos

    <Fact>
    Public Sub Tick_ReportaOLoginComOCNPJEAChave()
        ' The login report is written as Login.txt in varDados.
        GravaINI("Path=" & NovaPasta())
        Dim varLogin As String = Path.Combine(varDados, "Login.txt")
        Using varForm As fPrincipal = AbrePrincipal()
            varForm.varCNPJ = "11222333000181"
            Tick(varForm.Timer1)
            ' The report arrives without blocking Tick, so the test polls for up to 10 seconds.
            Dim varFim As Date = Date.Now.AddSeconds(10)
            While Not File.Exists(varLogin) And Date.Now < varFim
                Threading.Thread.Sleep(50)
            End While
            Dim varChave As String = cWinInfo.GetWindowsInstalCryptography()
            Assert.Matches("^[0-9A-F]{64}$", varChave)
            ' Each line holds the masked CNPJ, 000, Teste, the version name, the build and the
            ' installation key, separated by semicolons.
            Assert.Equal({"11.222.333/0001-81;000;Teste;" & vgVersaoNome & ";" & vgVersaoBuild & ";" & varChave}, File.ReadAllLines(varLogin))

            ' The next report is 40 to 79 minutes away.
            Assert.InRange(varForm.varProximoLogin, Date.Now.AddMinutes(39), Date.Now.AddMinutes(80))
            ' A tick before varProximoLogin must not report again. The pause gives a late write
            ' time to show up as a second line.
            Tick(varForm.Timer1)
            Threading.Thread.Sleep(500)
            Assert.Single(File.ReadAllLines(varLogin))
        End Using
    End Sub

    <Fact>
    Public Sub Verifica_Atualizacoes_BaixaSoUmBuildNovo()
        vgVersaoNome = "IxsaNo"
        vgVersaoBuild = "1.0.04"
        ' The version file sits beside the executable in the served folder, and its 1.0.05 is
        ' newer than the local 1.0.04.
        File.WriteAllText(Path.Combine(varDados, "IxsaNo.versao"), "1.0.05")
        File.WriteAllBytes(Path.Combine(varDados, "IxsaNo.exe"), {77, 90, 1, 2, 3})
        GravaINI("URLAtualizacao=" & Endereco() & "IxsaNo.exe")
        Dim varBaixado As String = Path.Combine(App_Path(), "Atualizacao", "IxsaNo.exe")
        ' Leftovers from earlier runs are removed so the assertion reflects this call alone.
        If File.Exists(varBaixado) Then File.Delete(varBaixado)

        Verifica_Atualizacoes()
        Assert.Equal(New Byte() {77, 90, 1, 2, 3}, File.ReadAllBytes(varBaixado))

        File.Delete(varBaixado)
        vgVersaoBuild = "1.0.05"
        ' With an equal build nothing is downloaded.
        Verifica_Atualizacoes()
        Assert.False(File.Exists(varBaixado))
    End Sub

    <Fact>
    Public Sub Autoexec_GravaOValorRunSoQuandoFalta()
        ' The Run value is named after vgVersaoNome, so a test-only name keeps other entries
        ' untouched.
        vgVersaoNome = "IxsaNoTeste"
        Const varChaveRun As String = "Software\Microsoft\Windows\CurrentVersion\Run"
        Using varRun As RegistryKey = Registry.CurrentUser.CreateSubKey(varChaveRun)
            ' The value is deleted first, without throwing if absent, so the first call always
            ' finds it missing.
            varRun.DeleteValue(vgVersaoNome, False)
        End Using
        Dim varStatus As New Label
        Autoexec(varStatus)
        Dim varPrimeiro As String = varStatus.Text
        Autoexec(varStatus)
        ' The second call finds the value already present and reports a different status.
        Assert.NotEqual(varPrimeiro, varStatus.Text)
        Using varRun As RegistryKey = Registry.CurrentUser.OpenSubKey(varChaveRun)
            Assert.Equal("""" & Application.ExecutablePath & """", varRun.GetValue(vgVersaoNome))
        End Using
    End Sub
End Class
