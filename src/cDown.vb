Imports System.IO
Imports System.Net

Public Class cDown
    Private WithEvents httpClient As WebClient
    Public varStatusDown As String
    Private varDownCompleto As Boolean = False
    Private varBaixando As Boolean = False
    Private varArquivo As String
    Private lblStatus As Windows.Forms.Label = Nothing

    Public Function Web_Down(varArquivoDown As String,
                             varArquivoDestino As String,
                             Optional ByRef vlblStatus As Windows.Forms.Label = Nothing) As Boolean
        lblStatus = vlblStatus

        Web_Down = False
        varArquivo = varArquivoDestino
        ' Estrai o nome do arquivo 
        While InStr(varArquivo, "\") <> 0
            varArquivo = Mid(varArquivo, InStr(varArquivo, "\") + 1)
        End While

        ' ===============================================================================================
        ' Faz o download do arquivo 
        ' ===============================================================================================
        httpClient = New WebClient()
        AddHandler httpClient.DownloadFileCompleted, Sub(sender, e)
                                                         Downloaded(e)
                                                     End Sub
        varDownCompleto = False
        MKDirSub(Left(varArquivoDestino, varArquivoDestino.Length - varArquivo.Length))
        httpClient.DownloadFileAsync(New Uri(varArquivoDown), varArquivoDestino)


        Dim vTempo As DateTime = Now
        While True
            ' Aguarda inicio do DownLoad
            If Not varBaixando Then
                varStatusDown = "Sem conexão ... " & DateDiff(DateInterval.Second, vTempo, Now)
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Se não houver transferencia de bytes por mais 10 segundos considera timeout 
            System.Windows.Forms.Application.DoEvents()
            If varDownCompleto Then
                Exit While
            End If
            If DateDiff(DateInterval.Second, vTempo, Now) > 10 Then
                If Not varBaixando Then
                    Exit While                      ' Ninguem esta baixando
                Else
                    varBaixando = False
                    vTempo = Now          ' Reinicia ciclo de Timeout, fazendo novo ciclo
                End If
            End If

        End While

        If Not varDownCompleto Then         ' Download falhou
            varArquivo = ""
            httpClient.CancelAsync()

            For vI = 1 To 5
                Try
                    Kill(varArquivoDestino)

                Catch ex As Exception
                    TempoMilisec(3000)

                    Continue For

                End Try

                Exit For
            Next
        Else
            Dim vFileInfo As FileInfo = New FileInfo(varArquivoDestino)
            Dim vTam As Long = vFileInfo.Length
            If vTam = 0 Then
                varDownCompleto = False
                varArquivo = ""
                For vI = 1 To 5         ' Apaga  arquivo 
                    Try
                        Kill(varArquivoDestino)

                    Catch ex As Exception
                        TempoMilisec(3000)

                        Continue For

                    End Try

                    Exit For
                Next
            End If
        End If

        Web_Down = varDownCompleto
    End Function

    Private Sub httpClient_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles httpClient.DownloadProgressChanged
        If Not IsNothing(lblStatus) Then
            lblStatus.Text = "Baixando arquivo " & varArquivo & " ... " & e.ProgressPercentage & "%"
        End If
        varBaixando = True                      ' Avisa que está baixando
        varStatusDown = "Baixando arquivo " & varArquivo & " ... " & e.ProgressPercentage & "%"

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Downloaded(e As System.ComponentModel.AsyncCompletedEventArgs)
        ' A failed or cancelled download also ends here: it is left to the timeout and deleted.
        varDownCompleto = IsNothing(e.Error) And Not e.Cancelled

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Sub FTP_Upload()
        UploadFile("c:\DSC05192.JPG", "ftp://203.0.113.10/DSC05192.JPG", "usuario_ftp", "SENHA_FTP")

    End Sub

    Public Function UploadFile(_FileName As String, _UploadPath As String, _FTPUser As String, _FTPPass As String) As Boolean

        Dim _FileInfo As New System.IO.FileInfo(_FileName)
        ' Create FtpWebRequest object from the Uri provided
        Dim _FtpWebRequest As System.Net.FtpWebRequest =
            DirectCast(System.Net.FtpWebRequest.Create(New System.Uri(_UploadPath)), System.Net.FtpWebRequest)

        ' Provide the WebPermission Credintials
        _FtpWebRequest.Credentials = New System.Net.NetworkCredential(_FTPUser, _FTPPass)

        ' By default KeepAlive is true, where the control connection is not closed
        ' after a command is executed.
        _FtpWebRequest.KeepAlive = False

        ' set timeout for 20 seconds
        _FtpWebRequest.Timeout = 20000

        ' Specify the command to be executed.
        _FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile

        ' Specify the data transfer type.
        _FtpWebRequest.UseBinary = True

        ' Notify the server about the size of the uploaded file
        _FtpWebRequest.ContentLength = _FileInfo.Length

        ' The buffer size is set to 2kb
        Dim buffLength As Integer = 2048
        Dim buff(buffLength - 1) As Byte

        ' Opens a file stream (System.IO.FileStream) to read the file to be uploaded
        Dim _FileStream As System.IO.FileStream = _FileInfo.OpenRead()

        Try
            ' Stream to which the file to be upload is written
            Dim _Stream As System.IO.Stream = _FtpWebRequest.GetRequestStream()

            ' Read from the file stream 2kb at a time and keep on writing
            ' to the file (byte by byte) until the end of file has been reached
            Dim _BytesRead As Integer = _FileStream.Read(buff, 0, buffLength)
            While _BytesRead <> 0
                _Stream.Write(buff, 0, _BytesRead)
                _BytesRead = _FileStream.Read(buff, 0, buffLength)
            End While

            ' Close FileStream and file stream.
            _Stream.Close()
            _Stream.Dispose()
            _FileStream.Close()
            _FileStream.Dispose()

            ' Success
        Catch _Exception As Exception
            ' Error: the request and its streams are closed, and the caller is told
            _FileStream.Close()
            _FtpWebRequest.Abort()
            MessageBox.Show(_Exception.Message, "Upload Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)

            Return False
        End Try

        Return True
    End Function

End Class
