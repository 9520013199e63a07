Imports System.Security.Cryptography.Xml

''' <summary>
''' Tests Util on its own: reading returns, deserializing, signing, the QR image, UF conversion, the
''' check digit and endpoint lookup, plus the constructor's certificate lookup.
''' </summary>
Public Class UtilTestes

    ''' <summary>
    ''' Namespace and versao attribute, appended inside each opening root tag below.
    ''' </summary>
    Private Const Ns As String = " xmlns=""http://www.portalfiscal.inf.br/nfe"" versao=""4.00"""
    ''' <summary>
    ''' Protocol fragment with no xmlns of its own; placed inside a root that has Ns, it inherits
    ''' that default namespace under XML rules.
    ''' </summary>
    Private Const Prot As String = "<protNFe versao=""4.00""><infProt><tpAmb>2</tpAmb><chNFe>35261211222333000181550010000001231000000001</chNFe><nProt>135260000000001</nProt><cStat>100</cStat><xMotivo>Autorizado o uso da NF-e</xMotivo></infProt></protNFe>"

    ''' <summary>
    ''' Each row gives the return XML, the outer cStat, the protocol cStat and success. Inutilização
    ''' reads 102 for both because its status sits inside infInut; an event lot gives 128 outside
    ''' and 135 in retEvento; the last row has lot 104 but protocol 539 and success False, so
    ''' success also depends on the protocol.
    ''' </summary>
    <Theory>
    <InlineData("<retConsStatServ" & Ns & "><tpAmb>2</tpAmb><cStat>107</cStat><xMotivo>Servico em Operacao</xMotivo><cUF>35</cUF></retConsStatServ>", "107", "", True)>
    <InlineData("<retEnviNFe" & Ns & "><tpAmb>2</tpAmb><cStat>104</cStat><xMotivo>Lote processado</xMotivo><cUF>35</cUF>" & Prot & "</retEnviNFe>", "104", "100", True)>
    <InlineData("<retConsReciNFe" & Ns & "><tpAmb>2</tpAmb><nRec>351000000000001</nRec><cStat>104</cStat><xMotivo>Lote processado</xMotivo><cUF>35</cUF>" & Prot & "</retConsReciNFe>", "104", "100", True)>
    <InlineData("<retConsSitNFe" & Ns & "><tpAmb>2</tpAmb><cStat>217</cStat><xMotivo>Rejeicao: NF-e nao consta na base de dados da SEFAZ</xMotivo><cUF>35</cUF></retConsSitNFe>", "217", "", False)>
    <InlineData("<retEnvEvento" & Ns & "><idLote>1</idLote><tpAmb>2</tpAmb><cOrgao>35</cOrgao><cStat>128</cStat><xMotivo>Lote de Evento Processado</xMotivo><retEvento versao=""1.00""><infEvento><tpAmb>2</tpAmb><cOrgao>35</cOrgao><cStat>135</cStat><xMotivo>Evento registrado e vinculado a NF-e</xMotivo></infEvento></retEvento></retEnvEvento>", "128", "135", True)>
    <InlineData("<retInutNFe" & Ns & "><infInut><tpAmb>2</tpAmb><cStat>102</cStat><xMotivo>Inutilizacao de numero homologado</xMotivo><cUF>35</cUF></infInut></retInutNFe>", "102", "102", True)>
    <InlineData("<retDistDFeInt xmlns=""http://www.portalfiscal.inf.br/nfe"" versao=""1.01""><tpAmb>2</tpAmb><cStat>137</cStat><xMotivo>Nenhum documento localizado</xMotivo></retDistDFeInt>", "137", "", False)>
    <InlineData("<retEnviNFe" & Ns & "><tpAmb>2</tpAmb><cStat>104</cStat><xMotivo>Lote processado</xMotivo><cUF>35</cUF><protNFe versao=""4.00""><infProt><cStat>539</cStat><xMotivo>Rejeicao: Duplicidade de NF-e</xMotivo></infProt></protNFe></retEnviNFe>", "104", "539", False)>
    Public Sub LerRetorno_LeSituacaoDaSolicitacaoEDoProtocolo(Xml As String, cStat As String, cStatProtocolo As String, Sucesso As Boolean)
        Dim Util As New Util
        Dim Documento As New XmlDocument
        Documento.LoadXml(Xml)

        Util.Ler_Retorno(Documento.DocumentElement)

        Assert.Equal(cStat, Util.Validacoes.Retorno_Solicitacao.cStat)
        Assert.Equal(cStatProtocolo, Util.Validacoes.Retorno_Protocolo.cStat)
        Assert.Equal(Sucesso, Util.Validacoes.Sucesso_Solicitacao)
        ' The message is the cStat, then " - ", then the text.
        Assert.StartsWith(cStat & " - ", Util.Validacoes.Retorno_Solicitacao.Mensagem_Retorno)
        ' The stored return is the same node, not a copy.
        Assert.Same(Documento.DocumentElement, Util.Validacoes.Xml_Retorno)
    End Sub

    <Fact>
    Public Sub DeserializarObjeto_LeOReciboDoLote()
        Dim Xml = "<retEnviNFe" & Ns & "><tpAmb>2</tpAmb><cStat>103</cStat><xMotivo>Lote recebido com sucesso</xMotivo><cUF>35</cUF><infRec><nRec>351000000000001</nRec><tMed>1</tMed></infRec></retEnviNFe>"
        ' Deserializar_Objeto takes the stream and the root name; the receipt lands in Item as the
        ' infRec type.
        Dim Resposta As TRetEnviNFe = New Serializar(New Util).Deserializar_Objeto(New MemoryStream(Text.Encoding.UTF8.GetBytes(Xml)), "retEnviNFe")
        Assert.Equal("351000000000001", DirectCast(Resposta.Item, TRetEnviNFeInfRec).nRec)
    End Sub

    <Fact>
    Public Sub LerRetorno_RaizDesconhecidaFicaRegistradaComoFalha()
        Dim Util As New Util
        Dim Documento As New XmlDocument
        ' An unknown root without namespace is recorded as a failure even though cStat 100 is
        ' present.
        Documento.LoadXml("<retOutro><cStat>100</cStat></retOutro>")
        Util.Ler_Retorno(Documento.DocumentElement)
        Assert.False(Util.Validacoes.Sucesso_Solicitacao)
        Assert.NotEmpty(Util.Validacoes.Falha_Excessoes)
    End Sub

    <Fact>
    Public Sub Assinar_AssinaturaConfereComOCertificadoTeste()
        ' Called only for its effect: the new Util below signs with the certificate that Iniciar
        ' set up.
        Iniciar(Tipos.TModelo_Sintegra.NFe)
        Dim Documento As New XmlDocument
        Documento.LoadXml("<envEvento xmlns=""http://www.portalfiscal.inf.br/nfe"" versao=""1.00""><idLote>1</idLote><evento versao=""1.00""><infEvento Id=""ID1101113526121122233300018155001000000123100000000101""><cOrgao>35</cOrgao></infEvento></evento></envEvento>")

        Assert.True(New Util().Assinar(Documento))

        Dim Assinatura As New SignedXml(Documento)
        Assinatura.LoadXml(CType(Documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        ' The Signature is placed inside evento, next to the signed infEvento.
        Assert.Equal("evento", Documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0).ParentNode.LocalName)
        Assert.True(Assinatura.CheckSignature(CertificadoTeste(), True))
        ' Changing a signed element after signing makes the check fail, so the digest covers
        ' infEvento's content.
        Documento.GetElementsByTagName("cOrgao")(0).InnerText = "33"
        Assert.False(Assinatura.CheckSignature(CertificadoTeste(), True))
    End Sub

    <Fact>
    Public Sub QRCode_DesenhaOTextoEmImagem()
        ' The image is square, white at its corner and black at (16,16); a 300-character text
        ' gives a different width, so the size follows the amount of data.
        Dim Imagem = CType(New Util().QRCode("https://nfce.exemplo/qrcode?p=3526|2|2|1"), Drawing.Bitmap)
        Assert.NotNull(Imagem)
        Assert.Equal(Imagem.Width, Imagem.Height)
        Assert.Equal(Drawing.Color.White.ToArgb(), Imagem.GetPixel(0, 0).ToArgb())
        Assert.Equal(Drawing.Color.Black.ToArgb(), Imagem.GetPixel(16, 16).ToArgb())
        Assert.NotEqual(Imagem.Width, CType(New Util().QRCode(New String("9"c, 300)), Drawing.Bitmap).Width)
    End Sub

    <Fact>
    Public Sub UF_N_NosDoisSentidos()
        Dim Util As New Util
        ' The second argument picks the direction: False maps a sigla to its code and True a code
        ' to its sigla; unknown input gives an empty string.
        Assert.Equal("35", Util.UF_N("SP", False))
        Assert.Equal("DF", Util.UF_N("53", True))
        Assert.Equal("", Util.UF_N("XX", False))
        Assert.Equal("", Util.UF_N("99", True))
    End Sub

    <Fact>
    Public Sub CalculaChaveDV_Modulo11_EChaveLongaEhFalha()
        Dim Util As New Util
        ' Modulo 11 with weights 2 to 9 from the right: 2×2 + 1×3 = 7, 7 mod 11 = 7, 11 − 7 = 4.
        Assert.Equal("4", Util.Calcula_Chave_DV("12"))
        Assert.Equal("2", Util.Calcula_Chave_DV("3526121122233300018155001000000123100000000"))
        ' Valid calls record nothing in Falha_Excessoes.
        Assert.Empty(Util.Validacoes.Falha_Excessoes)
        ' 44 characters exceeds the 43-digit key body; the result is 0 and exactly one failure is
        ' recorded.
        Assert.Equal("0", Util.Calcula_Chave_DV(New String("1"c, 44)))
        Assert.Single(Util.Validacoes.Falha_Excessoes)
    End Sub

    <Fact>
    Public Sub GetURLConsultaNFCe_PorAmbienteEUF()
        Dim Url As New URLConsultaNFe
        Assert.Equal("http://www.fazenda.df.gov.br/nfce/qrcode?", Url.GetURLConsultaNFCe(2, "DF"))
        Assert.Equal("http://www.sefaznet.ac.gov.br/nfce/qrcode?", Url.GetURLConsultaNFCe(1, "AC"))
    End Sub

    <Fact>
    Public Sub Enderecos_EmbutidosPorServicoUFEAmbiente()
        ' XML-only mode needs no certificate; setPequenasEmpresas(True) changes the endpoints that
        ' a new Util resolves, and the Finally sets it back for the other tests.
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe, SomenteXml:=True)
        Biblioteca.setPequenasEmpresas(True)
        Dim Util As New Util
        Try
            Assert.Matches("(?i)^https://.*NFeAutorizacao4", Util.GetWebServiceNFCe4("NfeAutorizacao"))
            Assert.Matches("(?i)^https://.*RecepcaoEvento4", Util.GetWebServiceNFCe4("MdeEvento"))
            Assert.Matches("(?i)^https://.*NFeStatusServico4", Util.Get_URL("NfeStatusServico"))
            Assert.Empty(Util.Validacoes.Falha_Excessoes)
            ' An unknown service name gives an empty string and exactly one failure.
            Assert.Equal("", Util.GetWebServiceNFCe4("Inexistente"))
            Assert.Single(Util.Validacoes.Falha_Excessoes)
        Finally
            Biblioteca.setPequenasEmpresas(False)
        End Try
    End Sub

    <Fact>
    Public Sub CertificadoSemHandle_EhBuscadoNoRepositorioEDevolvidoAoChamador()
        Dim Vazio As New X509Certificate2()
        Dim Dados As New Inicializacao With {.modSintegra = Tipos.TModelo_Sintegra.NFe, .Certificado_Digital = Vazio, .cUF = "SP", .tpAmb = Tipos.TAmbiente.Homologacao}
        ' The certificate has no handle, so the constructor looks one up and writes the result
        ' back into Dados.
        Dim Biblioteca As New prineTor(Dados)
        ' No Mono a janela de escolha não existe: Get_X509 devolve um certificado vazio.
        Assert.NotSame(Vazio, Dados.Certificado_Digital)
        ' The same object becomes the shared certificate in Variaveis.
        Assert.Same(Dados.Certificado_Digital, Variaveis.Certificado_Digital)
        Assert.Equal("Aguarde... Buscando Certificado Digital.", Variaveis.sProcessamento)
        Biblioteca.Operacao = Tipos.TServico.Status_do_Servico
        ' With that certificate, Validar returns the text False instead of an empty string.
        Assert.Equal("False", Biblioteca.Validar())
    End Sub

End Class
