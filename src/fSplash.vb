''' <summary>
''' A splash form that runs the startup sequence one step per Timer1 tick, using varLoop as the step
''' counter. Tick 0 copies the version labels into mVariaveisG and takes a named mutex so that only
''' one copy of the program runs. Tick 1 checks for updates and tick 2 runs Autoexec. Tick 3 does
''' nothing, and tick 4 shows fPrincipal and hides the splash.
''' </summary>
Public Class fSplash
    Dim varLoop As Integer = 0
    Dim ProgramaAberto As System.Threading.Mutex
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped while a step runs because Application.DoEvents could otherwise
        ' dispatch another tick and re-enter this handler partway through a step.
        Timer1.Enabled = False

        If varLoop = 4 Then
            fPrincipal.Show()
            Me.Hide()
        Else
            If varLoop = 3 Then
            End If

            If varLoop = 2 Then
                lblStatus.Text = "Verificando autoexec..."
                Application.DoEvents()
                Autoexec(lblStatus)
            End If

            If varLoop = 1 Then
                lblStatus.Text = "Verificando atualizações..."
                Application.DoEvents()
                Verifica_Atualizacoes()
            End If

            If varLoop = 0 Then
                lblStatus.Text = "Iniciando..."
                Application.DoEvents()
                If lblVersaoNome.Text = "Assembly" Then lblVersaoNome.Text = Application.ProductName
                mVariaveisG.vgVersaoBuild = lblVersaoBuild.Text
                mVariaveisG.vgVersaoNome = lblVersaoNome.Text

                Dim bAbrirNovamente As Boolean
                ' The mutex is named after the version name, so bAbrirNovamente comes back False
                ' whenever another process already created a mutex with that name.
                ProgramaAberto = New System.Threading.Mutex(True, mVariaveisG.vgVersaoNome, bAbrirNovamente)
                If Not bAbrirNovamente Then

                    Timer1.Enabled = False
                    MsgBox("O sistema já está aberto.", MsgBoxStyle.Information, "Aviso")
                    Application.Exit()

                End If

            End If
            varLoop += 1

            Timer1.Enabled = True
        End If
    End Sub

End Class
