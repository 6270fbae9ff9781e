' Runs as a tray-resident form: a timer repeatedly scans a configured folder tree for XML files
' written since the last scan, checks that each is a DFe with a 44-digit numeric key, and sends it
' to a web service. It also triggers update checks and a login call at random 40–79 minute
' intervals. varDateG is the scan watermark that Timer1_Tick, PesquisaTodosXmls and the daily
' reset all share. Every log line goes both to the on-screen box and to a daily file.
Imports System.IO
Imports System.Xml

Public Class fPrincipal
    Public varPathG As String
    Public varDateG As Date
    Public varProximoLogin As Date
    Public varDiaAll As Integer
    Public varCNPJ As String
    Public varEmitemte As String = ""
    Public vShow As Boolean = False

    ''' <summary>
    ''' The first activation hides the form to the tray; vShow stops later activations from hiding
    ''' it again after the user restores it.
    ''' </summary>
    Private Sub fPrincipal_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Not vShow Then
            vShow = True
            Minimizar()
        End If
    End Sub

    ''' <summary>
    ''' Static X,Y keep the cursor offset captured while no button is down; during a drag the form
    ''' moves by the difference, e.g. grabbed at X=10 and now at X=25 moves it 15 pixels right.
    ''' </summary>
    Private Sub lblTitulo_MouseMove(sender As Object, e As MouseEventArgs) Handles lblTitulo.MouseMove
        Static X, Y As Single
        If e.Button = Windows.Forms.MouseButtons.None Then
            X = e.X
            Y = e.Y
        Else
            Me.Left = Me.Left + (e.X - X)
            Me.Top = Me.Top + (e.Y - Y)
        End If
    End Sub

    Private Sub pnlTitulo_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlTitulo.MouseMove
        Static X, Y As Single
        If e.Button = Windows.Forms.MouseButtons.None Then
            X = e.X
            Y = e.Y
        Else
            Me.Left = Me.Left + (e.X - X)
            Me.Top = Me.Top + (e.Y - Y)
        End If
    End Sub

    Private Sub btnMenuH_Click(sender As Object, e As EventArgs) Handles btnMenuH.Click
        If (PN_Tab1.SelectedIndex = 0) Then
            PN_Tab1.SelectedIndex = 1
        Else
            PN_Tab1.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' The close button only hides the form, so scanning keeps running; btnEncerrar is the real
    ''' exit.
    ''' </summary>
    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Minimizar()
    End Sub
    Private Sub Minimizar()
        Me.ShowInTaskbar = False
        Me.WindowState = FormWindowState.Minimized
        Me.Visible = False
    End Sub
    Private Sub Maximizar()
        Me.ShowInTaskbar = True
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    Private Sub pnlBody_Paint(sender As Object, e As PaintEventArgs) Handles pnlBody.Paint
        Dim Caneta As New Pen(Color.Silver, 1)
        ' Width-1 and Height-1 keep the right and bottom edges inside the panel, since
        ' DrawRectangle paints one pixel beyond the rectangle's width and height.
        Dim Retangulo As Rectangle = New Rectangle(0, 0, sender.Width - 1, sender.Height - 1)
        e.Graphics.DrawRectangle(Caneta, Retangulo)
        Caneta.Dispose()

    End Sub

    Private Sub fPrincipal_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.lblVersaoBuild.Text = vgVersaoBuild
        ' varProximoLogin starts in the past so the first tick runs the update check and login
        ' straight away.
        varDateG = Date.Now.AddYears(-1)
        varProximoLogin = Date.Now.AddDays(-1)

        varPathG = Funcoes.PNet_ConfigINI("Gestor", "Path", Funcoes.App_Path(), "")
        ' Zero never matches a day of the month, so the first tick always resets the watermark to
        ' five years back and rescans everything.
        varDiaAll = 0

        ' A 1x1 item size hides the tab headers; pages are switched only through btnMenuH.
        PN_Tab1.ItemSize = New Drawing.Size(1, 1)
    End Sub

    ''' <summary>
    ''' A new Random is created, then Date.Now.Millisecond + 1 extra values (1 to 1000) are drawn
    ''' and the last is returned; Next excludes varFIM, so Randomize(40, 80) gives 40 to 79.
    ''' </summary>
    Function Randomize(varINI As Long, varFIM As Long) As Long
        Dim varRND As Long
        Dim varMill As Integer = Date.Now.Millisecond
        Dim varRandom As Random

        varRandom = New Random
        varRND = varRandom.Next(varINI, varFIM)
        For f = 0 To varMill
            varRND = varRandom.Next(varINI, varFIM)
        Next

        Return varRND

    End Function
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        lblHora.Text = Date.Now
        ' The timer is stopped during the tick because the scan calls Application.DoEvents;
        ' without this, a new tick could start a nested scan.
        Timer1.Enabled = False

        ' On a change of calendar day the watermark goes back five years, forcing a full rescan
        ' once a day.
        If varDiaAll <> Date.Now.Day Then
            varDateG = Date.Now.AddYears(-5)
            varDiaAll = Date.Now.Day
        End If
        If Date.Now > varProximoLogin Then
            varProximoLogin = Date.Now.AddMinutes(Randomize(40, 80))
            Verifica_Atualizacoes()
            LoginVeltatia()
        End If

        Try
            AddLogTXT(" -- Procurando arquivos xmls -- ")

            ' varDateG is passed both as the cutoff and ByRef as the watermark, so the field
            ' itself advances during the scan while the by-value cutoff stays fixed.
            PesquisaTodosXmls(varDateG, varDateG, varPathG)
            lblStatus.Text = "OK"
            LblInicio.Visible = False
        Catch ex As Exception
            AddLogTXT(" **ERRO** - " + ex.Message)
        End Try

        Timer1.Enabled = True
    End Sub

    Private Sub LoginVeltatia()
        Dim varCod As String = "000"
        Dim varToken As String = cWinInfo.GetWindowsInstalCryptography()
        Dim varCNPJFormat As String = cFormat.Format_CPFCNPJ(varCNPJ)
        Dim varPara As String = "Teste"

        Try

            Dim wsLogin As New pWSVersao.WSVersaoSoapClient
            wsLogin.LoginAsync(varCNPJFormat, varCod, varPara, vgVersaoNome, vgVersaoBuild, varToken, "")


        Catch ex As Exception

        End Try
    End Sub

    Private Sub AddLogTXT(varLog As String)
        txtLog.Text &= Date.Now + " - " + varLog + " " + vbNewLine
        AddLogArqTXT(varLog)
    End Sub
    Public Sub AddLogArqTXT(varLog As String)
        Funcoes.MKDirSub(Funcoes.App_Path() + "\Logs\")
        Dim varArqLog As String = Funcoes.App_Path() + "\Logs\MXLog-" + Format(Date.Now, "yyyyMMdd") + ".TXT"
        Funcoes.GravaLogTXT(varArqLog, Date.Now + " - " + varLog)
    End Sub

    Private Sub txtLog_TextChanged(sender As Object, e As EventArgs) Handles txtLog.TextChanged
        ' Setting Text raises TextChanged again, but the trimmed text is then at most 500
        ' characters, so the recursion stops after one level.
        If txtLog.Text.Length > 500 Then
            txtLog.Text = cFormat.Rigth(txtLog.Text, 500)
        End If
        ' Rolar a caixa de texto para o final
        If (Me.WindowState = FormWindowState.Normal) Then

            rolarTextBox()
        End If
    End Sub

    Public Sub rolarTextBox()
        txtLog.SelectionStart = txtLog.Text.Length
        txtLog.ScrollToCaret()
    End Sub

    Private Sub btnMin_Click(sender As Object, e As EventArgs) Handles btnMin.Click
        Me.WindowState = FormWindowState.Minimized

    End Sub

    Private Sub PesquisaTodosXmls(varDate As Date, ByRef varDateLast As Date, varPath As String)
        Dim varDir As New DirectoryInfo(varPath)
        Dim Files() As FileInfo = varDir.GetFiles("*.xml")
        Dim wsro As New wsTalneFen.wsmxrecebeSoapClient

        For Each Fil In Files
            Application.DoEvents()

            ' Only files newer than the fixed cutoff are processed. The watermark keeps the newest
            ' write time minus one hour: a file written at 10:30 moves it to 09:30, so the next
            ' scan resends anything written in that last hour.
            If IO.File.GetLastWriteTime(Fil.FullName) > varDate Then
                If IO.File.GetLastWriteTime(Fil.FullName).AddHours(-1) > varDateLast Then
                    varDateLast = IO.File.GetLastWriteTime(Fil.FullName).AddHours(-1)
                End If

                Dim varXMLDoc As New XmlDocument
                Dim varChave As String = ""

                Try
                    varXMLDoc.Load(Fil.FullName)

                Catch ex As Exception
                    AddLogTXT("O Xml: " + Fil.Name + " - " + ex.Message)
                    Continue For
                End Try

                If cXML.Confere_DFe(varXMLDoc, varChave) = True Then
                    If varChave <> "" And varChave.Length = 44 And IsNumeric(varChave) Then

                        Dim varNode As Xml.XmlNode = cXML.XML_SelectNode(varXMLDoc, "xNome", 1)
                        ' The first valid file, or a varCNPJ that Format_CPFCNPJ turns into
                        ' "False" or an empty string, sets the emitter name and CNPJ; a later file
                        ' with a different name switches both to the multi-emitter marker.
                        If varEmitemte = "" Or cFormat.Format_CPFCNPJ(varCNPJ) = "False" Or cFormat.Format_CPFCNPJ(varCNPJ) = "" Then
                            varEmitemte = varNode.InnerText
                            varNode = cXML.XML_SelectNode(varXMLDoc, "CNPJ", 1)
                            If Not IsNothing(varNode) Then
                                varCNPJ = varNode.InnerText
                            End If
                        Else
                            If varEmitemte <> varNode.InnerText Then
                                varEmitemte = "* Varios emitentes *"
                                varCNPJ = "00.000.000/0000-00"
                            End If
                        End If
                        lblStatus.Text = "Enviando xml... " + cFormat.Rigth(Fil.Name, 20)
                        Application.DoEvents()

                        ' The returned string "Erro" is the only failure the service reply can
                        ' signal here; any other reply is logged as sent.
                        If wsro.RecebeXML(varXMLDoc, "", True, "") = "Erro" Then
                            AddLogTXT("Ocorreu um erro com o Xml: " + Fil.Name)
                        Else
                            AddLogTXT("..." + cFormat.Rigth(Fil.Name, 40))
                        End If
                    Else
                        AddLogTXT("O Xml: " + Fil.Name + " Não possui uma chave válida.")
                    End If
                Else
                    AddLogTXT("O Xml: " + Fil.Name + " Não é um DFe válido.")
                End If
            End If
        Next
        wsro.Close()

        ' Subfolders are scanned recursively with the same cutoff and the same ByRef watermark, so
        ' the newest file anywhere in the tree sets the next cutoff.
        Dim varLDir() As String = Directory.GetDirectories(varPath)
        For Each Dir As String In varLDir
            lblStatus.Text = cFormat.Rigth(Dir, 25)
            Application.DoEvents()
            PesquisaTodosXmls(varDate, varDateLast, Dir)

        Next

        varDateG = varDateLast


    End Sub

    Private Sub picTalneFen_Click(sender As Object, e As EventArgs) Handles picTalneFen.Click
        Process.Start("www.talnefen.com")
    End Sub

    Private Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Maximizar()
        End If
    End Sub

    Private Sub lblStatus_TextChanged(sender As Object, e As EventArgs) Handles lblStatus.TextChanged
        Me.NotifyIcon1.BalloonTipText = "Executando.. " + lblStatus.Text
    End Sub

    Private Sub btnEncerrar_Click(sender As Object, e As EventArgs) Handles btnEncerrar.Click
        ' The tray icon is hidden before exit so it does not linger in the notification area.
        NotifyIcon1.Visible = False
        Application.Exit()
        End

    End Sub
End Class
