Imports System.IO

Public Class Conector

    ''' <summary>
    ''' Request document that EnviaXML embeds in the SOAP body; BaixaXMlMigrate and
    ''' Solicita_DFeFornecedor overwrite it before handing this instance to
    ''' wsMigrate.EnviaConectorMigrate.
    ''' </summary>
    Public Doc_PNxml As XDocument
    Public Doc_PNParametros As XDocument

    ''' <summary>
    ''' Communication key passed along with this instance to wsMigrate; BaixaXMlMigrate fills it
    ''' from the client lookup response.
    ''' </summary>
    Public ChaveMigrateComunicacao As String = ""

    ''' <summary>
    ''' Root folder for the temporary download files and for the archive tree under
    ''' Conector\Arquivos that ValidaCaminhoArquivos enforces.
    ''' </summary>
    Public Path_Conector As String = "C:\PNConector"

    ''' <summary>
    ''' Name of the current endpoint, kept in sync with _vURLWSDL by TestaWS; the string overload of
    ''' Envia_DFe may also set it to "Migrate".
    ''' </summary>
    Public varDestinoWS As String = ""
    ''' <summary>
    ''' Timeout in milliseconds, kept as text because it comes from the ini file; only EnviaXML
    ''' reads it, and the other calls use a fixed 10000.
    ''' </summary>
    Public varTimeOutWS As String = "10000"

    ''' <summary>
    ''' Call outcome, reset to "99" at the start of each request and set to "00" once a reply
    ''' arrives; "01" means rejected in EnviaXML and Cancela_DFe but "document found" in
    ''' Solicita_DFe.
    ''' </summary>
    Public Retorno_WS_Codigo As String
    Public Retorno_Situacao_Codigo As String
    Public Retorno_Situacao_Mensagem As String
    Public Retorno_WS As XDocument
    Public Retorno_WS_Mensagem As String
    Public Retorno_DocumentoXML As XDocument

    Public Path_DocumentoXML As String = ""
    Public Path_DocumentoPDF As String = ""

    Private _vURLWSDL As String = ""

    ''' <summary>
    ''' Resolves the endpoint as soon as the instance exists, so every request method starts with a
    ''' URL already set.
    ''' </summary>
    Public Sub New()
        TestaWS()
    End Sub

    ''' <summary>
    ''' Reads the endpoint name and timeout from Conector.ini only while varDestinoWS is empty, so a
    ''' value set by SetProximoWS or Envia_DFe is not overwritten. An unrecognised name falls back
    ''' to the first endpoint only if no URL has been resolved yet.
    ''' </summary>
    Public Sub TestaWS()
        If varDestinoWS = "" Then
            varDestinoWS = ConfigGet(App_Path() & "\Conector.ini", "Conector", "ConectorWS", "ACBr1")
            varTimeOutWS = ConfigGet(App_Path() & "\Conector.ini", "Conector", "TimeOut", "10000")
        End If

        If varDestinoWS = "ACBr1" Then _vURLWSDL = "http://bh2.conector.example/wspnacbr.asmx?WSDL"
        If varDestinoWS = "ACBr2" Then _vURLWSDL = "http://acbr2.conector.example:81/wspnacbr.asmx?WSDL"

        If _vURLWSDL = "" Then
            varDestinoWS = "ACBr1"
            _vURLWSDL = "http://bh2.conector.example/wspnacbr.asmx?WSDL"
        End If

    End Sub

    ''' <summary>
    ''' Toggles between the two known endpoint names, and any other value is left as it is. It then
    ''' re-resolves the URL and writes the name back to Conector.ini, so the next run starts on the
    ''' endpoint chosen here.
    ''' </summary>
    Public Sub SetProximoWS()
        If varDestinoWS = "ACBr2" Then
            varDestinoWS = "ACBr1"
        ElseIf varDestinoWS = "ACBr1" Then
            varDestinoWS = "ACBr2"
        End If
        TestaWS()

        'Grava o Web Service Atual
        cConfig_Ini.ConfigSet(App_Path() & "\Conector.ini", "Conector", "ConectorWS", varDestinoWS)

    End Sub

    ''' <summary>
    ''' Appends to one file per day inside one folder per month, e.g. Logs\2024-03\Log20240315.txt;
    ''' the timestamp prefix uses the default Date string format.
    ''' </summary>
    Private Sub GeraLogWS(varTexto As String)
        Dim vPathLogComp As String = Format(Date.Now, "yyyy-MM")
        Dim vPathLogFile As String = Format(Date.Now, "yyyyMMdd")

        cFile.GravaTXT("C:\VeltaTia\Conector\Logs\" & vPathLogComp & "\Log" & vPathLogFile & ".txt", "(" & Date.Now & " - " & varTexto, False)
    End Sub

    ''' <summary>
    ''' GetFullPath resolves any ".." segments first, so a CNPJ or number taken from a returned
    ''' document cannot move the file outside the base folder. The trailing backslash on the base
    ''' keeps a sibling such as "ArquivosX" from passing the prefix test.
    ''' </summary>
    Private Sub ValidaCaminhoArquivos(varCaminho As String)
        Dim vBase As String = Path.GetFullPath(Me.Path_Conector & "\Conector\Arquivos").TrimEnd("\"c) & "\"
        Dim vFull As String = Path.GetFullPath(varCaminho)
        If Not vFull.StartsWith(vBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Caminho de arquivo inválido: " & varCaminho)
        End If
    End Sub

    ''' <summary>
    ''' Every third attempt goes to wsMigrate.EnviaDFe and ends the loop with its result; the other
    ''' attempts call EnviaXML and stop at the first success. With varTentaWS = 5, attempts 1 and 2
    ''' use EnviaXML and attempt 3 returns the wsMigrate result, so attempts 4 and 5 never run. With
    ''' a value below 3, only EnviaXML is tried.
    ''' </summary>
    Public Function Envia_DFe(varTentaWS As Integer) As Boolean

        Dim varCont As Integer = 3

        For i = 1 To varTentaWS
            ' "/" is floating division, so for i = 3 both sides equal 1 and control goes to the
            ' Else branch, while for i = 4, 1.333 differs from 1.
            If i / varCont <> Int(i / varCont) Then
                GeraLogWS("Enviando DF-e para (ACBr) - " & varDestinoWS)
                If EnviaXML() = True Then Return True
            Else
                GeraLogWS("Enviando DF-e para (Migrate)")
                Return wsMigrate.EnviaDFe(Me)
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Sends to one named destination without retrying. Any name other than "Migrate" is stored and
    ''' resolved by TestaWS, which keeps the previous URL if the name is unknown.
    ''' </summary>
    Public Function Envia_DFe(varWSSolicitado As String) As Boolean
        GeraLogWS("Enviando DF-e para -- " & varWSSolicitado & " --")
        varDestinoWS = varWSSolicitado
        If varWSSolicitado = "Migrate" Then
            Return wsMigrate.EnviaDFe(Me)
        Else
            TestaWS()
            Return EnviaXML()
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the reply carries code 104, even if the tax authority then rejected
    ''' the document; the outcome is in Retorno_Situacao_Codigo. Every other path rotates the
    ''' endpoint through SetProximoWS, except status 204.
    ''' </summary>
    Private Function EnviaXML() As Boolean

        Retorno_WS_Codigo = "99"

        Dim WS As New cConsomeWSAPI

        WS.ConteudoBody = "<EnviaDocXMLPNACBr xmlns='http://tempuri.org/'>" &
                          "<varXMLMigr>" & Doc_PNxml.ToString & "</varXMLMigr>" &
                        "</EnviaDocXMLPNACBr>"
        If varDestinoWS = "" Or _vURLWSDL = "" Then TestaWS()

        WS.URLWSDL = _vURLWSDL

        ' A non-numeric value from the ini would make CInt throw, so the default is restored
        ' first.
        If IsNumeric(varTimeOutWS) = False Then varTimeOutWS = "10000"

        'envia solicitação
        If WS.ExecutaWSe(CInt(varTimeOutWS)) = True Then

            Retorno_WS = cXML.XmlDocument2XDocument(WS.SoapRetXML)

            Dim _WS_TXT As String = Retorno_WS.ToString

            Retorno_WS_Codigo = "00"

            ' Code 104 marks a processed request; without it, the reply is treated as a failed or
            ' delayed request in the Else branch further down.
            If InStr(_WS_TXT, "<Codigo>104</Codigo>") <> 0 Then

                If InStr(_WS_TXT, "CDATA") <> 0 Then 'MSG: às vezes "Applicattion Error" é retornado.. entao tenta com outro WS como paliativo de segunranaa

                    ' Takes the Documento content, drops the CDATA opener and closes the element
                    ' again, so the text can be parsed as a standalone XDocument.
                    Dim _vXML As String = cXML.Get_InnerText(_WS_TXT, "Documento").Replace("<![CDATA['", "") & "</Documento>"
                    Retorno_WS = cXML.Str2XDocument(_vXML)

                    Retorno_Situacao_Codigo = Get_InnerText(_WS_TXT, "<SitCodigo>")
                    Retorno_Situacao_Mensagem = Get_InnerText(_WS_TXT, "<SitDescricao>")


                    ' Status 100 means the document was authorised, and the authorised XML arrives
                    ' as Base64 in DocXMLBase64.
                    If Retorno_Situacao_Codigo = "100" Then

                        'Retorno OK
                        Dim _WS_DocXMLBase64 As String = Get_InnerText(_WS_TXT, "<DocXMLBase64>")
                        Dim _WS_DocXMLBytes As Byte() = Convert.FromBase64String(_WS_DocXMLBase64)

                        ' Writes the bytes to a temporary randomly named file so cXML can load
                        ' them from disk, then deletes that file once the XDocument is built.
                        Me.Path_DocumentoXML = Me.Path_Conector & "\" & GeraBigKey() & ".xml"
                        MKDirSub(Me.Path_DocumentoXML)

                        File.WriteAllBytes(Me.Path_DocumentoXML, _WS_DocXMLBytes)

                        Dim cX As New cXML
                        cX.LeXMLfromFile(Me.Path_DocumentoXML)
                        Kill(Me.Path_DocumentoXML)
                        Me.Retorno_DocumentoXML = cXML.XmlDocument2XDocument(cX.vDocXML)

                        Dim _CNPJ As String = Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<CNPJ>")
                        Dim _MOD As String = Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<mod>")
                        Dim _nNF As String = cFormat.Digito6(Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<nNF>"))
                        Dim _serie As String = cFormat.Digito3(Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<serie>"))

                        If _MOD = "55" Then _MOD = "NFe"
                        If _MOD = "65" Then _MOD = "NFCe"

                        ' The archive month comes from the current date, not the emission date,
                        ' e.g. Arquivos\<CNPJ>\2024-03\XML\NFe\NFe-<nNF>-<serie>.xml, with the
                        ' number and series formatted by Digito6 and Digito3.
                        Me.Path_DocumentoXML = Me.Path_Conector &
                                 "\Conector\Arquivos" &
                                 "\" & _CNPJ &
                                 "\" & Format(Date.Now, "yyyy-MM") &
                                 "\XML" &
                                 "\" & _MOD &
                                 "\" & _MOD & "-" & _nNF & "-" & _serie & ".xml"
                        ValidaCaminhoArquivos(Me.Path_DocumentoXML)
                        MKDirSub(Me.Path_DocumentoXML)

                        'Grava o XML (caso já exista, sobrepõe).
                        File.WriteAllBytes(Me.Path_DocumentoXML, _WS_DocXMLBytes)

                    Else

                        ' Status 204 means duplicate, and the endpoint is kept because the
                        ' document already exists; any other rejection moves to the other
                        ' endpoint.
                        If Me.Retorno_Situacao_Codigo <> "204" Then  'Duplicidade ou OK, mantém o WS
                            SetProximoWS()
                            GeraLogWS("Rejeição " & Me.Retorno_Situacao_Codigo & " trocou WS para : " & varDestinoWS)
                        Else
                            GeraLogWS("Rejeição Duplicidade, mantém WS : " & varDestinoWS)
                        End If
                    End If

                Else

                    SetProximoWS()
                    'WS sem permissão.

                End If

            Else       'falha/demora na requisição

                ' The status is the three characters after "CStat=", e.g. "CStat=539 XMotivo=..."
                ' gives "539". The message is everything after "XMotivo=" up to the next "=", or
                ' up to 999 characters if there is none.
                If InStr(_WS_TXT, "CStat=") <> 0 Then
                    ' muando retorno for da SEFAZ e  avisa que NF feita

                    Retorno_Situacao_Codigo = Mid$(_WS_TXT, InStr(_WS_TXT, "CStat=") + 6, 3)
                    Retorno_Situacao_Mensagem = Mid$(_WS_TXT, InStr(_WS_TXT, "XMotivo=") + 8, 999)
                    If InStr(Retorno_Situacao_Mensagem, "=") <> 0 Then Retorno_Situacao_Mensagem = Mid$(Retorno_Situacao_Mensagem, 1, InStr(Retorno_Situacao_Mensagem, "=") - 1)

                End If

                If InStr(_WS_TXT, "Erro HTTP: 403") <> 0 Then

                    ' The integer is converted implicitly to the string "403".
                    Retorno_WS_Codigo = 403
                    Retorno_WS_Mensagem = "Falha na comunicação ws fazenda."

                Else
                    Retorno_WS_Codigo = "01"
                End If

                SetProximoWS()
                Return False

            End If

            Return True

        Else

            SetProximoWS()    'falha/demora na requisição

        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns True whenever a reply arrives, even if it is not code 135; in that case
    ''' Retorno_WS_Codigo becomes "01" and the endpoint rotates.
    ''' </summary>
    Public Function Cancela_DFe(varChave As String) As Boolean

        Retorno_WS_Codigo = "99"
        Dim WS As New cConsomeWSAPI

        WS.ConteudoBody = "<CancelaNFe_Chave xmlns='http://tempuri.org/'>" &
                              "<varChave>" & varChave & "</varChave>" &
                           "</CancelaNFe_Chave>"

        If varDestinoWS = "" Then TestaWS()

        WS.URLWSDL = _vURLWSDL

        'envia solicitação
        If WS.ExecutaWSe(10000) = True Then

            Retorno_WS = cXML.XmlDocument2XDocument(WS.SoapRetXML)
            Dim _WS_TXT As String = Retorno_WS.ToString

            Retorno_WS_Codigo = "00"

            ' Retorno_WS is replaced by the unwrapped document, but the code check below still
            ' searches the raw reply text.
            If InStr(_WS_TXT, "CDATA") <> 0 Then

                Dim _vXML As String = cXML.Get_InnerText(_WS_TXT, "Documento").Replace("<![CDATA['", "") & "</Documento>"
                Retorno_WS = cXML.Str2XDocument(_vXML)

            End If

            ' Only code 135 fills the situation fields; on any other reply they keep their values
            ' from the previous call.
            If InStr(_WS_TXT, "<Codigo>135</Codigo>") <> 0 Then

                Me.Retorno_Situacao_Codigo = Get_InnerText(_WS_TXT, "<SitCodigo>")
                Me.Retorno_Situacao_Mensagem = Get_InnerText(_WS_TXT, "<SitDescricao>")

            Else

                Me.Retorno_WS_Codigo = "01"
                SetProximoWS()

            End If

            Return True

        Else

            SetProximoWS()

        End If

        Return False

    End Function

    ''' <summary>
    ''' Once a reply parses, this always returns True, and the situation fields tell the result. The
    ''' checks run in a fixed order (217, 101, 100, then any xMotivo), so a reply carrying both 100
    ''' and 101 tags is reported as 101.
    ''' </summary>
    Public Function Consulta_DFe(varChave As String) As Boolean

        Retorno_WS_Codigo = "99"
        Dim WS As New cConsomeWSAPI

        WS.ConteudoBody = "<ConsultaNFe_Chave xmlns='http://tempuri.org/'>" &
                              "<varChave>" & varChave & "</varChave>" &
                           "</ConsultaNFe_Chave>"

        If varDestinoWS = "" Then TestaWS()

        WS.URLWSDL = _vURLWSDL

        'envia solicitação
        If WS.ExecutaWSe(10000) = True Then

            Retorno_WS = cXML.XmlDocument2XDocument(WS.SoapRetXML)

            ' A reply that cannot be converted counts as a failed endpoint.
            If IsNothing(Retorno_WS) Then
                SetProximoWS()
                Return False
            End If

            Dim _WS_TXT As String = Retorno_WS.ToString

            Retorno_WS_Codigo = "00"

            If InStr(_WS_TXT, "<cStat>217</cStat>") <> 0 Then

                Me.Retorno_Situacao_Codigo = "217"
                Me.Retorno_Situacao_Mensagem = "NF-e nao consta na base de dados da SEFAZ"

                Return True

            End If

            If InStr(_WS_TXT, "<cStat>101</cStat>") <> 0 Then

                Me.Retorno_Situacao_Codigo = "101"
                Me.Retorno_Situacao_Mensagem = "Cancelamento de NF-e homologado"

                Return True

            End If

            If InStr(_WS_TXT, "<cStat>100</cStat>") <> 0 Then

                Me.Retorno_Situacao_Codigo = "100"
                Me.Retorno_Situacao_Mensagem = "Autorizado o uso da NF-e"

                Return True

            End If

            ' For a status not listed above, the code is set to "999" and the message is the text
            ' between <xMotivo> and </xMotivo>; the +9 skips the opening tag.
            If InStr(_WS_TXT, "<xMotivo>") <> 0 Then

                Me.Retorno_Situacao_Codigo = "999"
                Dim _tmpX As String = Mid$(_WS_TXT, InStr(_WS_TXT, "<xMotivo>") + 9, 999)
                _tmpX = Mid$(_tmpX, 1, InStr(_tmpX, "</xMotivo>") - 1)
                Me.Retorno_Situacao_Mensagem = _tmpX

                Return True

            End If


            Return True

        Else

            SetProximoWS()

        End If

        Return False

    End Function

    ''' <summary>
    ''' Downloads the XML of a document by its key. Success is judged only by the key appearing
    ''' somewhere in the reply; if it does not, the endpoint rotates but the method still returns
    ''' True, with Retorno_WS_Codigo left at "00".
    ''' </summary>
    Public Function Solicita_DFe(varChave As String) As Boolean

        Retorno_WS_Codigo = "99"

        Dim WS As New cConsomeWSAPI

        WS.ConteudoBody = "<DFe_XML xmlns='http://tempuri.org/'>" &
                              "<varChave>" & varChave & "</varChave>" &
                           "</DFe_XML>"

        If varDestinoWS = "" Then TestaWS()

        WS.URLWSDL = _vURLWSDL

        'envia solicitação
        If WS.ExecutaWSe(10000) = True Then

            Retorno_WS_Codigo = "00"

            Retorno_WS = cXML.XmlDocument2XDocument(WS.SoapRetXML)

            Dim _WS_TXT As String = Me.Retorno_WS.ToString

            If _WS_TXT.Contains(varChave) = True Then

                Retorno_WS_Codigo = "01"
                _WS_TXT = _WS_TXT.Replace("<DFe_XMLResult>", "")
                _WS_TXT = _WS_TXT.Replace("</DFe_XMLResult>", "")
                ' The search is case-sensitive; the text is cut from the first "<NF" up to the
                ' closing </NFe> tag, which removes the SOAP wrapper around the document.
                _WS_TXT = Mid$(_WS_TXT, InStr(_WS_TXT, "<NF", CompareMethod.Binary), 99999)
                _WS_TXT = Mid$(_WS_TXT, 1, InStr(_WS_TXT, "</NFe>", CompareMethod.Binary) + 6)

                Me.Path_DocumentoXML = Me.Path_Conector & "\" & GeraBigKey() & ".xml"

                MKDirSub(Me.Path_DocumentoXML)

                GravaTXT(Me.Path_DocumentoXML, _WS_TXT, False)

                Dim cX As New cXML
                cX.LeXMLfromFile(Me.Path_DocumentoXML)
                Kill(Me.Path_DocumentoXML)
                Me.Retorno_DocumentoXML = cXML.XmlDocument2XDocument(cX.vDocXML)

                Dim _CNPJ As String = Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<CNPJ>")
                Dim _MOD As String = Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<mod>")
                Dim _nNF As String = cFormat.Digito6(Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<nNF>"))
                Dim _serie As String = cFormat.Digito3(Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<serie>"))
                ' The archive month uses the first ten characters of dhEmi (the date part). If
                ' they do not parse, the current date is used instead, so an unreadable date still
                ' produces a path.
                Dim _emit As String = Date.Now
                Try
                    _emit = CDate(Mid$(Get_InnerText(Me.Retorno_DocumentoXML.ToString, "<dhEmi>"), 1, 10))
                Catch ex As Exception
                    _emit = Date.Now
                End Try

                If _MOD = "55" Then _MOD = "NFe"
                If _MOD = "65" Then _MOD = "NFCe"

                Me.Path_DocumentoXML = Me.Path_Conector &
                                         "\Conector\Arquivos" &
                                         "\" & _CNPJ &
                                         "\" & Format(CDate(_emit), "yyyy-MM") &
                                         "\XML" &
                                         "\" & _MOD &
                                         "\" & _MOD & "-" & _nNF & "-" & _serie & ".xml"

                ValidaCaminhoArquivos(Me.Path_DocumentoXML)
                MKDirSub(Me.Path_DocumentoXML)

                GravaTXT(Me.Path_DocumentoXML, _WS_TXT, False)

            Else

                SetProximoWS()

            End If

            Return True

        Else

            'falha/demora na requisição
            Retorno_WS_Codigo = "99"
            SetProximoWS()

        End If

        Return False

    End Function


    ''' <summary>
    ''' Returns False when the key is invalid, the client lookup returns nothing or "null", or the
    ''' lookup has no ChaveAcesso value. Otherwise it builds the query and returns True after
    ''' handing it to wsMigrate.EnviaConectorMigrate, whose outcome is not examined here.
    ''' </summary>
    Public Function BaixaXMlMigrate(varChave As String) As Boolean

        Dim Chave As New NFe_Chave(varChave)

        If Chave.ChaveValida = False Then Return False
        Dim WS As New cConsomeWSAPI

        ' The client lookup is addressed by the 14-digit issuer CNPJ taken from characters 6-19 of
        ' the key.
        WS.URLWSDL = "http://wsi.conector.example/cliente/" & Chave.CNPJNum
        Dim _vValue As String = WS.SendRequestGET(10000)

        If IsNothing(_vValue) Then Return False
        If _vValue.ToString.ToLower = "null" Then Return False

        Dim _vOBJ As Object = Newtonsoft.Json.JsonConvert.DeserializeObject(_vValue)
        Dim _vKEY As String = _vOBJ("ChaveAcesso")

        If IsNothing(_vKEY) Then Return False
        If _vKEY.ToString = "" Then Return False

        Dim DFeChaveModelo As String = "NFe"
        If Chave.DFeModelo = "65" Then DFeChaveModelo = "NFCe"

        ' The same CNPJ fills both the company and the issuer, with tpAmb 1 and EmitidoRecebido E.
        ' The parameters below ask for status, full XML and events, but no PDF or links.
        Dim SS As String = ""
        SS += "<Consulta>"
        SS += "<ModeloDocumento>" & DFeChaveModelo & "</ModeloDocumento>"
        SS += "<Versao>4.0</Versao>"
        SS += "<tpAmb>1</tpAmb>"
        SS += "<CnpjEmpresa>" & Chave.CNPJNum & "</CnpjEmpresa>"
        SS += "<CnpjEmissor>" & Chave.CNPJNum & "</CnpjEmissor>"
        SS += "<ChaveAcesso>" & Chave.ChaveNum & "</ChaveAcesso>"
        SS += "<EmitidoRecebido>E</EmitidoRecebido>"
        SS += "</Consulta>"

        ChaveMigrateComunicacao = _vKEY
        Doc_PNxml = cXML.Str2XDocument(SS)
        Dim SSParametros As String = "<ParametrosConsulta><Situacao>S</Situacao><XMLCompleto>S</XMLCompleto><XMLLink>N</XMLLink><PDFBase64>N</PDFBase64><PDFLink>N</PDFLink><Eventos>S</Eventos></ParametrosConsulta>"
        Doc_PNParametros = cXML.Str2XDocument(SSParametros)
        wsMigrate.EnviaConectorMigrate(Me)

        Return True

    End Function

    ''' <summary>
    ''' Builds a fixed distribution request with UsarUltimoNSU set to N and sends it through
    ''' wsMigrate. Doc_PNParametros is not set here, so it keeps whatever an earlier call left in
    ''' it.
    ''' </summary>
    Public Sub Solicita_DFeFornecedor()

        Dim SS As String = ""
        SS += "<DistribuicaoDFe>"
        SS += "<ModeloDocumento>NFe</ModeloDocumento>"
        SS += "<Versao>1.01</Versao>"
        SS += "<CNPJEmissor>11222333000181</CNPJEmissor>"
        SS += "<tpAmb>1</tpAmb>"
        SS += "<UsarUltimoNSU>N</UsarUltimoNSU>"
        SS += "<chaAcesso>43220211222333000181550010000020551140765878</chaAcesso>"
        SS += "</DistribuicaoDFe>"

        Doc_PNxml = cXML.Str2XDocument(SS)
        ChaveMigrateComunicacao = "YOUR_MIGRATE_KEY"
        wsMigrate.EnviaConectorMigrate(Me)

    End Sub

End Class

''' <summary>
''' Splits a 44-digit NF-e access key into its fields by fixed positions and builds the folder paths
''' that follow from them.
''' </summary>
Public Class NFe_Chave

    Public vcMensagem As String
    Public ChaveValida As Boolean = False
    Public ChaveNum As String = ""
    Public CNPJ As String = ""
    Public CNPJNum As String = ""
    Public DataMesAno As String = ""
    Public DFeModelo As String = ""
    Public DFeSerie As String = ""
    Public DFeNumero As String = ""
    Public DFeCodigoNF As String = ""

    Public PathACBrFullFile As String = ""
    Public PathACBrSubDir As String = ""
    Public PathACBrSubCNPJ As String = ""

    Public Sub New(varChave As String)

        ' If the value returned by Somente_Numero is not 44 characters long, the constructor exits
        ' with ChaveValida False and every field empty, so callers must check ChaveValida first.
        If Somente_Numero(varChave, "").Length <> 44 Then Exit Sub
        varChave = Somente_Numero(varChave, "")

        CNPJ = Format_CPFCNPJ(varChave.ToString.Substring(6, 14), False)
        CNPJNum = varChave.ToString.Substring(6, 14)
        ' Characters 2-5 hold the year and month as YYMM. The paths below prefix "20", so 2202
        ' becomes folder 202202.
        DataMesAno = varChave.ToString.Substring(2, 4)
        ChaveNum = Somente_Numero(varChave, "")
        DFeModelo = varChave.ToString.Substring(20, 2)
        DFeSerie = varChave.ToString.Substring(22, 3)
        ' Characters 25-33 are the nine-digit number. Character 34 is skipped, characters 35-42
        ' are the code, and the last character is not stored.
        DFeNumero = varChave.ToString.Substring(25, 9)
        DFeCodigoNF = varChave.ToString.Substring(35, 8)

        Dim vTP As String = ""
        If Me.DFeModelo = "55" Then vTP = "NFe"
        If Me.DFeModelo = "65" Then vTP = "NFCe"

        'ACBr Monitor Padrão

        Me.PathACBrFullFile = "D:\ACBrMonitorPLUS\Arqs\" & Me.CNPJNum & "\" &
                             vTP & "\20" & DataMesAno & "\" & vTP & "\" & varChave & "-nfe.xml"

        Me.PathACBrSubDir = "\Arqs\" & Me.CNPJNum & "\" &
                              vTP & "\20" & DataMesAno & "\" & vTP & "\"

        Me.PathACBrSubCNPJ = "D:\ACBrMonitorPLUS\Arqs\" & Me.CNPJNum

        ChaveValida = True

    End Sub

    ''' <summary>
    ''' Needs a valid key, since an empty ChaveNum makes Substring throw. The 44 digits are cut into
    ''' four 11-digit parts. Parts 0 and 2 are reversed, then all four are summed with Val. The sum
    ''' is divided by 4 and rounded by the Long assignment, and the last six digits form the result.
    ''' </summary>
    Public Function Calcula_Senha() As String
        Dim varSenha As String = ""
        Dim varSenhaNum As Long = 0

        For i = 0 To 3
            Dim vPart As String = Me.ChaveNum.Substring(i * 11, 11)

            ' True for i = 0 and i = 2, so only the first and third parts are reversed.
            If i / 2 = Int(i / 2) Then
                Dim vTMP As String = ""
                For x = vPart.Length - 1 To 0 Step -1
                    vTMP += vPart(x)
                Next
                vPart = vTMP
            End If

            varSenhaNum = varSenhaNum + Val(vPart)
        Next

        varSenhaNum = varSenhaNum / 4

        varSenha = varSenhaNum.ToString
        ' Requires the quotient to have at least six digits; a shorter number makes Substring
        ' throw.
        varSenha = varSenha.Substring(varSenha.Length - 6, 6)

        Return varSenha

    End Function

End Class
