Imports System.IO

''' <summary>
''' The program's folder, its INI file, its log files, its update check and its start at logon.
''' </summary>
Module Funcoes

    ''' <summary>
    ''' The program's folder, without a closing separator. It is the base folder of the program's
    ''' domain, so a test host gives the folder of the tests.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, "\"c)
    End Function

    ''' <summary>
    ''' The value of varChave in [varSecao] of the INI file varArquivo, or varPadrao when the file,
    ''' the section or the key is missing. An empty varArquivo is the program's own INI in its
    ''' folder, named after the program.
    ''' </summary>
    Public Function PNet_ConfigINI(varSecao As String, varChave As String, varPadrao As String, varArquivo As String) As String
        If varArquivo = "" Then varArquivo = App_Path() & "\" & Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".ini"
        If Not File.Exists(varArquivo) Then Return varPadrao

        Dim varNaSecao As Boolean = False
        For Each varLinha As String In File.ReadAllLines(varArquivo)
            varLinha = varLinha.Trim()
            If varLinha.StartsWith("[") Then
                varNaSecao = String.Equals(varLinha.Trim("["c, "]"c).Trim(), varSecao, StringComparison.OrdinalIgnoreCase)
            ElseIf varNaSecao And varLinha.Contains("=") Then
                Dim varPos As Integer = varLinha.IndexOf("=")
                If String.Equals(varLinha.Substring(0, varPos).Trim(), varChave, StringComparison.OrdinalIgnoreCase) Then
                    Return varLinha.Substring(varPos + 1).Trim()
                End If
            End If
        Next
        Return varPadrao
    End Function

    ''' <summary>
    ''' Creates every folder up to the last "\" of varPath.
    ''' </summary>
    Public Sub MKDirSub(varPath As String)
        Dim varPos As Integer = InStrRev(varPath, "\")
        If varPos > 0 Then Directory.CreateDirectory(Left(varPath, varPos))
    End Sub

    ''' <summary>
    ''' Appends varTexto to the file as one line.
    ''' </summary>
    Public Sub GravaLogTXT(varArquivo As String, varTexto As String)
        File.AppendAllText(varArquivo, varTexto & vbNewLine)
    End Sub

    ''' <summary>
    ''' Waits varMilisec milliseconds, keeping the windows responsive.
    ''' </summary>
    Public Sub TempoMilisec(varMilisec As Integer)
        Dim varFim As Date = Date.Now.AddMilliseconds(varMilisec)
        While Date.Now < varFim
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Asks the version service for the current build of vgVersaoNome and, when it is another than
    ''' vgVersaoBuild, downloads it from [Gestor] URLAtualizacao into App_Path()\Atualizacao\. A
    ''' service that can't be reached is ignored, so the start and the scan go on.
    ''' </summary>
    Public Sub Verifica_Atualizacoes()
        Try
            Dim wsVersao As New pWSVersao.WSVersaoSoapClient
            Dim varVersao As String = wsVersao.VersaoExe(vgVersaoNome)
            If varVersao <> "" And varVersao <> vgVersaoBuild Then
                Dim varURL As String = PNet_ConfigINI("Gestor", "URLAtualizacao", "", "")
                Dim varDown As New cDown
                varDown.Web_Down(varURL, App_Path() & "\Atualizacao\" & Path.GetFileName(varURL))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Makes the program start when the user logs on to Windows: the value vgVersaoNome under the
    ''' user's Run key holds the program's quoted path, written only when missing or different.
    ''' </summary>
    Public Sub Autoexec(lblStatus As Label)
        Dim varValor As String = """" & Application.ExecutablePath & """"
        Using varRun As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            If varRun.GetValue(vgVersaoNome, "") = varValor Then
                lblStatus.Text = "Autoexec já configurado."
            Else
                varRun.SetValue(vgVersaoNome, varValor)
                lblStatus.Text = "Autoexec configurado."
            End If
        End Using
    End Sub
End Module
