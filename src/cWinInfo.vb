Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Facts about the Windows installation that the program runs on.
''' </summary>
Public Class cWinInfo

    ''' <summary>
    ''' The installation's key that the login sends: the SHA-256, in hexadecimal, of the Windows
    ''' installation's identity (ProductId and InstallDate) and the machine name, so the same
    ''' machine always sends the same key and none of those values leaves it.
    ''' </summary>
    Public Shared Function GetWindowsInstalCryptography() As String
        Const varChave As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        Dim varIdentidade As String = Registry.GetValue(varChave, "ProductId", "") & "|" &
                                      Registry.GetValue(varChave, "InstallDate", "") & "|" &
                                      Environment.MachineName
        Using varSha As SHA256 = SHA256.Create()
            Return BitConverter.ToString(varSha.ComputeHash(Encoding.UTF8.GetBytes(varIdentidade))).Replace("-", "")
        End Using
    End Function
End Class
