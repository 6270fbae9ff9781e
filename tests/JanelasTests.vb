Imports Microsoft.Win32

Public Class JanelasTests
    Inherits ComoOPrograma

    ' The stand-in services are not running here: the splash's update check can't reach them.
    <Fact>
    Public Sub Splash_RodaOsPassosEMostraAJanelaPrincipal()
        IxsaNo.vgVersaoNome = ""
        Dim varSplash As New IxsaNo.fSplash
        varSplash.Show()
        Dim varFim As Date = Date.Now.AddSeconds(20)
        While varSplash.Visible And Date.Now < varFim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While

        Dim varPrincipal As IxsaNo.fPrincipal = Application.OpenForms.OfType(Of IxsaNo.fPrincipal)().Single()
        Try
            Assert.False(varSplash.Visible)
            Assert.True(varPrincipal.Visible)
            Assert.Equal("1.0.04", IxsaNo.vgVersaoBuild)
            Assert.Equal("1.0.04", varPrincipal.lblVersaoBuild.Text)
            Assert.Equal(Application.ProductName, IxsaNo.vgVersaoNome)
            Using varRun As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
                Assert.Equal("""" & Application.ExecutablePath & """", varRun.GetValue(IxsaNo.vgVersaoNome))
            End Using
        Finally
            varPrincipal.Dispose()
            varSplash.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Principal_VaiParaABandejaEVolta()
        Using varForm As IxsaNo.fPrincipal = AbrePrincipal()
            Ativa(varForm)
            Assert.False(varForm.Visible)
            Assert.False(varForm.ShowInTaskbar)

            ClicaBandeja(varForm.NotifyIcon1, MouseButtons.Left)
            Assert.True(varForm.Visible)
            Assert.Equal(FormWindowState.Normal, varForm.WindowState)
            Ativa(varForm)
            Assert.True(varForm.Visible)

            varForm.btnMenuH.PerformClick()
            Assert.Equal(1, varForm.PN_Tab1.SelectedIndex)
            varForm.btnMenuH.PerformClick()
            Assert.Equal(0, varForm.PN_Tab1.SelectedIndex)

            varForm.btnFechar.PerformClick()
            Assert.False(varForm.Visible)
            ClicaBandeja(varForm.NotifyIcon1, MouseButtons.Right)
            Assert.False(varForm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub PN_BtnFA_TrocaAsCoresSobOPonteiroEMarcado()
        Using varBotao As New IxsaNo.PN_BtnFA With {.IconColor = Color.White, .BackColor = Color.Blue, .PN_IconColorHover = Color.Gold,
                                                   .PN_IsCheck = True, .PN_ColorChecked = Color.Red, .PN_ColorCheckedHover = Color.Green}
            Dispara(varBotao, "OnMouseEnter", EventArgs.Empty)
            Assert.Equal(Color.Gold, varBotao.IconColor)
            Dispara(varBotao, "OnClick", EventArgs.Empty)
            Assert.True(varBotao.PN_Checked)
            Assert.Equal(Color.Green, varBotao.BackColor)

            Dispara(varBotao, "OnMouseLeave", EventArgs.Empty)
            Assert.Equal(Color.White, varBotao.IconColor)
            Assert.Equal(Color.Red, varBotao.BackColor)
            Dispara(varBotao, "OnClick", EventArgs.Empty)
            Assert.False(varBotao.PN_Checked)
            Assert.Equal(Color.Blue, varBotao.BackColor)
        End Using
    End Sub
End Class
