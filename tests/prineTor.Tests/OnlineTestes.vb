Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml

''' <summary>
''' Os trabalhos que falam com a SEFAZ, pelo stand-in de stubs/SefazStub (nfcews.xml ao lado dos
''' testes aponta para 127.0.0.1:18765; o comando de testes do README o inicia).
''' </summary>
Public Class OnlineTestes

    ''' <summary>
    ''' Shared note number for the whole class; Enviar increments it before each send, so notes get
    ''' nNF 2001, 2002 and so on, and distinct keys.
    ''' </summary>
    Private Shared Numero As Integer = 2000

    ''' <summary>Envia uma NF-e 55 de duas linhas e devolve a biblioteca usada.</summary>
    Private Function Enviar(Optional indSinc As Tipos.TindSinc = Tipos.TindSinc.Sim) As prineTor
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        Numero += 1
        Biblioteca.enviNFe = NovaNFe(Tipos.TModelo_Sintegra.NFe, Numero.ToString(), indSinc)
        Biblioteca.Operacao = Tipos.TServico.Enviar
        ' Validar must return empty before Executar; it is where the key is generated, which Chave
        ' reads later.
        Assert.Equal("", Biblioteca.Validar())
        Assert.True(Biblioteca.Executar())
        Return Biblioteca
    End Function

    Private Function Chave(Biblioteca As prineTor) As String
        ' The infNFe Id is NFe followed by the 44-digit key, so dropping the three-letter prefix
        ' gives the key.
        Return Biblioteca.enviNFe.NFe.infNFe.Id.Substring(3)
    End Function

    ''' <summary>
    ''' Queries the situation of a key with a fresh library and hands back the parsed return for the
    ''' caller's assertions.
    ''' </summary>
    Private Function Consultar(chNFe As String) As Validacoes
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        Biblioteca.consSitNFe = New consSitNFe With {.versao = "4.00", .chNFe = chNFe}
        Biblioteca.Operacao = Tipos.TServico.ConsultarSit
        Biblioteca.Validar()
        Assert.True(Biblioteca.Executar())
        Return Biblioteca.Util.Validacoes
    End Function

    ''' <summary>
    ''' Sends one event with a fresh library: Cancelamento goes through the Cancelar operation and
    ''' every other type through Evento. cOrgao defaults to SP, and the manifestation test overrides
    ''' it.
    ''' </summary>
    Private Function Evento(chNFe As String, Tipo As Tipos.TtpEvento, Detalhe As detEvento, Optional cOrgao As String = "SP") As prineTor
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        Dim Info As New infEvento With {.cOrgao = cOrgao, .CNPJ = CNPJEmitente, .chNFe = chNFe, .dhEvento = "2026-12-15T11:00:00-03:00", .tpEvento = Tipo, .nSeqEvento = "1", .verEvento = "1.00", .detEvento = Detalhe}
        ' Id is the numeric event type, then the 44-digit key, then the two-digit sequence 01
        ' matching nSeqEvento 1.
        Info.Id = CInt(Tipo).ToString() & chNFe & "01"
        Biblioteca.envEvento = New envEvento With {.versao = "1.00", .idLote = "1", .evento = New evento With {.versao = "1.00", .infEvento = Info}}
        Biblioteca.Operacao = If(Tipo = Tipos.TtpEvento.Cancelamento, Tipos.TServico.Cancelar, Tipos.TServico.Evento)
        Assert.Equal("", Biblioteca.Validar())
        Assert.True(Biblioteca.Executar())
        Return Biblioteca
    End Function

    <Fact>
    Public Sub StatusDoServico_107()
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        Biblioteca.consStatServ = New consStatServ With {.versao = "4.00"}
        Biblioteca.Operacao = Tipos.TServico.Status_do_Servico
        Assert.Equal("", Biblioteca.Validar())
        Assert.True(Biblioteca.Executar())
        ' Retorno_Solicitacao holds the outer cStat; a status request carries no protocol.
        Assert.Equal("107", Biblioteca.Util.Validacoes.Retorno_Solicitacao.cStat)
        Assert.True(Biblioteca.Util.Validacoes.Sucesso_Solicitacao)
    End Sub

    <Fact>
    Public Sub EnviarNFe55_Sincrono_DevolveNfeProcAssinado()
        Dim Biblioteca = Enviar()
        Dim Validacoes = Biblioteca.Util.Validacoes
        ' A synchronous send reports the lot cStat and the note's protocol cStat separately, 104
        ' and 100 here.
        Assert.Equal("104", Validacoes.Retorno_Solicitacao.cStat)
        Assert.Equal("100", Validacoes.Retorno_Protocolo.cStat)
        Assert.True(Validacoes.Sucesso_Solicitacao)
        Dim Proc = Biblioteca.XML_Enviar
        ' After Executar, XML_Enviar holds the nfeProc: the signed NFe followed by its protNFe.
        Assert.Equal("nfeProc", Proc.DocumentElement.LocalName)
        Assert.Equal({"NFe", "protNFe"}, Proc.DocumentElement.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.LocalName).ToArray())
        Assert.Equal(Chave(Biblioteca), Texto(Proc, "chNFe"))
        ' digVal in the protocol must equal the DigestValue of the note's signature, tying the
        ' protocol to that exact signed content.
        Assert.Equal(Texto(Proc, "DigestValue"), Texto(Proc, "digVal"))
        Dim Assinatura As New SignedXml(Proc)
        Assinatura.LoadXml(CType(Proc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        ' The True argument verifies only the signature against the certificate's key, without
        ' validating the certificate chain.
        Assert.True(Assinatura.CheckSignature(CertificadoTeste(), True))
    End Sub

    <Fact>
    Public Sub EnviarNFCe65_GrupoQRCodeAntesDaAssinatura()
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFCe)
        Biblioteca.enviNFe = NovaNFe(Tipos.TModelo_Sintegra.NFCe, "3001")
        Biblioteca.Operacao = Tipos.TServico.Enviar
        Assert.Equal("", Biblioteca.Validar())
        Dim NFe = Biblioteca.XML_Enviar.SelectSingleNode("//*[local-name()='NFe']")
        ' infNFeSupl, the QR code group, sits between infNFe and Signature, so it is added before
        ' signing.
        Assert.Equal({"infNFe", "infNFeSupl", "Signature"}, NFe.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.LocalName).ToArray())
        Assert.StartsWith("https://www.homologacao.nfce.fazenda.sp.gov.br/", Texto(NFe, "qrCode"))
        ' The query string carries the access key right after ?p=.
        Assert.Contains("?p=" & Chave(Biblioteca), Texto(NFe, "qrCode"))
        Assert.NotEmpty(Texto(NFe, "urlChave"))
        Assert.True(Biblioteca.Executar())
        Assert.Equal("100", Biblioteca.Util.Validacoes.Retorno_Protocolo.cStat)
    End Sub

    <Fact>
    Public Sub EnviarNFCe65_ContingenciaAssinaOsDadosDoQRCode()
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFCe)
        Biblioteca.enviNFe = NovaNFe(Tipos.TModelo_Sintegra.NFCe, "3002", tpEmis:=Tipos.TtpEmis.Contingência_OFFLine_NFCe)
        Biblioteca.Operacao = Tipos.TServico.Enviar
        ' XmlContingencia makes the QR code carry signed data instead of the plain query.
        Assert.Equal("", Biblioteca.Validar(XmlContingencia:=True))
        ' Takes the text after ?p= and splits it on |; the first seven fields are the data and the
        ' eighth is the base64 signature.
        Dim Partes = Texto(Biblioteca.XML_Enviar, "qrCode").Split({"?p="}, StringSplitOptions.None)(1).Split("|"c)
        Dim Dados = String.Join("|", Partes.Take(7))
        ' Expected data is the key, fixed fields, the 15.50 total from NovaNFe, a fixed field and
        ' finally the recipient CNPJ.
        Assert.Equal(Chave(Biblioteca) & "|3|2|15|15.50|1|" & CNPJDestinatario, Dados)
        Dim Rsa = CType(CertificadoTeste().PublicKey.Key, RSACryptoServiceProvider)
        ' The signature is RSA with SHA-1 over the UTF-8 bytes of those seven fields joined by |,
        ' checked with the test certificate's public key.
        Assert.True(Rsa.VerifyData(Text.Encoding.UTF8.GetBytes(Dados), CryptoConfig.MapNameToOID("SHA1"), Convert.FromBase64String(Partes(7))))
    End Sub

    <Fact>
    Public Sub EnviarAssincrono_DepoisConsultaORecibo()
        ' An asynchronous send answers 103 with a receipt number instead of a protocol.
        Dim Envio = Enviar(Tipos.TindSinc.Nao)
        Assert.Equal("103", Envio.Util.Validacoes.Retorno_Solicitacao.cStat)
        ' The receipt is read from the raw return XML and queried by a separate library instance.
        Dim nRec = Texto(Envio.Util.Validacoes.Xml_Retorno, "nRec")

        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        Biblioteca.consReciNFe = New consReciNFe With {.versao = "4.00", .nRec = nRec}
        Biblioteca.Operacao = Tipos.TServico.ConsultarRec
        Biblioteca.Validar()
        Assert.True(Biblioteca.Executar())
        Assert.Equal("104", Biblioteca.Util.Validacoes.Retorno_Solicitacao.cStat)
        Assert.Equal("100", Biblioteca.Util.Validacoes.Retorno_Protocolo.cStat)
        Assert.True(Biblioteca.Util.Validacoes.Sucesso_Solicitacao)
        ' The receipt query returns the protocol for the same key that was sent.
        Assert.Equal(Chave(Envio), Texto(Biblioteca.Util.Validacoes.Xml_Retorno, "chNFe"))
    End Sub

    <Fact>
    Public Sub ConsultarPorChave_AutorizadaEDesconhecida()
        Dim Consulta = Consultar(Chave(Enviar()))
        Assert.Equal("100", Consulta.Retorno_Solicitacao.cStat)
        Assert.True(Consulta.Sucesso_Solicitacao)

        ' A well-formed key with nNF 9999, which no test in this class sends, so the answer is
        ' 217, an empty protocol and no success.
        Consulta = Consultar("35261211222333000181550010000099991000000000")
        Assert.Equal("217", Consulta.Retorno_Solicitacao.cStat)
        ' Without a protocol, Retorno_Protocolo.cStat is an empty string, not Nothing.
        Assert.Equal("", Consulta.Retorno_Protocolo.cStat)
        Assert.False(Consulta.Sucesso_Solicitacao)
    End Sub

    <Fact>
    Public Sub Cancelar_135_DepoisAConsultaDa101()
        Dim Envio = Enviar()
        ' nProt comes from the protNFe inside the nfeProc that XML_Enviar now holds.
        Dim nProt = Texto(Envio.XML_Enviar, "nProt")
        Dim Cancelamento = Evento(Chave(Envio), Tipos.TtpEvento.Cancelamento, New detEvento With {.versao = "1.00", .nProt = nProt, .xJust = "Cancelamento de teste da biblioteca"})
        ' Cancellation reports 128 for the lot and 135 for the event, and XML_Enviar becomes
        ' procEventoNFe.
        Assert.Equal("128", Cancelamento.Util.Validacoes.Retorno_Solicitacao.cStat)
        Assert.Equal("135", Cancelamento.Util.Validacoes.Retorno_Protocolo.cStat)
        Assert.Equal("procEventoNFe", Cancelamento.XML_Enviar.DocumentElement.LocalName)
        ' A later situation query on the cancelled key returns 101.
        Assert.Equal("101", Consultar(Chave(Envio)).Retorno_Solicitacao.cStat)
    End Sub

    <Fact>
    Public Sub CartaDeCorrecao_135()
        Dim Carta = Evento(Chave(Enviar()), Tipos.TtpEvento.Carta_Correcao, New detEvento With {.versao = "1.00", .xCorrecao = "Correcao do endereco do destinatario", .xCondUso = "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N"})
        ' The test never sets descEvento; the library writes it from the event type.
        Assert.Equal("Carta de Correcao", Texto(Carta.XML_Enviar, "descEvento"))
        Assert.Equal("135", Carta.Util.Validacoes.Retorno_Protocolo.cStat)
    End Sub

    <Fact>
    Public Sub ManifestacaoDoDestinatario_135PeloMdeEvento()
        ' cOrgao 91 replaces SP; per the test name this event goes through the MdeEvento service,
        ' which the endpoint test resolves to RecepcaoEvento4.
        Dim Ciencia = Evento(Chave(Enviar()), Tipos.TtpEvento.CienciaOperacao, New detEvento With {.versao = "1.00"}, cOrgao:="91")
        Assert.Equal("Ciencia da Operacao", Texto(Ciencia.XML_Enviar, "descEvento"))
        Assert.Equal("135", Ciencia.Util.Validacoes.Retorno_Protocolo.cStat)
        Assert.True(Ciencia.Util.Validacoes.Sucesso_Solicitacao)
    End Sub

    <Fact>
    Public Sub Inutilizar_102ComAFaixaDevolvida()
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        Biblioteca.inutNFe = New inutNFe With {.versao = "4.00", .infInut = New infInut With {.ano = "26", .CNPJ = CNPJEmitente, .serie = "1", .nNFIni = "10", .nNFFin = "20", .xJust = "Numeracao pulada por falha do sistema"}}
        Biblioteca.Operacao = Tipos.TServico.Inutilizar
        Assert.Equal("", Biblioteca.Validar())
        ' Id = ID + 35 + the year 26 + emitter CNPJ + 55 + series 001 + nNFIni 000000010 + nNFFin
        ' 000000020.
        Assert.Equal("ID35261122233300018155001000000010000000020", Biblioteca.XML_Enviar.SelectSingleNode("//*[local-name()='infInut']").Attributes("Id").Value)
        Assert.True(Biblioteca.Executar())
        Dim Retorno = Biblioteca.Util.Validacoes.Xml_Retorno
        Assert.Equal("102", Biblioteca.Util.Validacoes.Retorno_Protocolo.cStat)
        ' The return echoes the requested range, series and year.
        Assert.Equal({"10", "20", "1", "26"}, {Texto(Retorno, "nNFIni"), Texto(Retorno, "nNFFin"), Texto(Retorno, "serie"), Texto(Retorno, "ano")})
        ' After Executar, XML_Enviar wraps the request and its return side by side.
        Assert.Equal({"inutNFe", "retInutNFe"}, Biblioteca.XML_Enviar.DocumentElement.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.LocalName).ToArray())
    End Sub

    Private Function Baixar(CNPJ As String) As Validacoes
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe)
        ' An ultNSU of fifteen zeros starts the distribution from the beginning of the sequence
        ' for this CNPJ.
        Biblioteca.downloadNFe = New distDFeInt With {.versao = "1.01", .CNPJ = CNPJ, .distNSU = New distNSU With {.ultNSU = "000000000000000"}}
        Biblioteca.Operacao = Tipos.TServico.Download
        Assert.Equal("", Biblioteca.Validar())
        Assert.True(Biblioteca.Executar())
        Return Biblioteca.Util.Validacoes
    End Function

    <Fact>
    Public Sub Download_138ComODocumentoAutorizado_137SemDocumentos()
        Dim chNFe = Chave(Enviar())
        Dim Download = Baixar(CNPJDestinatario)
        Assert.Equal("138", Download.Retorno_Solicitacao.cStat)
        Assert.True(Download.Sucesso_Solicitacao)
        ' Each docZip holds base64 of gzip-compressed XML, decoded here and decompressed into
        ' text.
        Dim Documentos = CType(Download.Xml_Retorno, XmlNode).SelectNodes("//*[local-name()='docZip']").Cast(Of XmlNode).Select(
            Function(z)
                Using Leitor As New StreamReader(New GZipStream(New MemoryStream(Convert.FromBase64String(z.InnerText)), CompressionMode.Decompress))
                    Return Leitor.ReadToEnd()
                End Using
            End Function).ToList()
        ' One of them must be the nfeProc of the key just sent, matched by its Id attribute.
        Assert.Contains(Documentos, Function(d) d.StartsWith("<nfeProc") AndAlso d.Contains("Id=""NFe" & chNFe & """"))

        ' A CNPJ with no documents gives 137 and no success.
        Download = Baixar("99999999000191")
        Assert.Equal("137", Download.Retorno_Solicitacao.cStat)
        Assert.False(Download.Sucesso_Solicitacao)
    End Sub

End Class
