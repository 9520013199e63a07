''' <summary>
''' Apoio dos testes: o certificado de teste e uma NF-e de duas linhas montada como um chamador a
''' monta.
''' </summary>
Public Module Apoio
    ''' <summary>
    ''' Emitter CNPJ used by notes, events, inutilização and the key assertions; the access key
    ''' embeds it right after the UF code and the year-month digits, so changing it changes every
    ''' expected key and Id.
    ''' </summary>
    Public Const CNPJEmitente As String = "11222333000181"
    ''' <summary>
    ''' Recipient CNPJ; the download test queries by it to find the note just sent, and the
    ''' contingency QR data ends with it.
    ''' </summary>
    Public Const CNPJDestinatario As String = "44555666000172"
    Private _Certificado As X509Certificate2

    ''' <summary>O certificado que tests/certificado.sh pôs no repositório do usuário.</summary>
    Public Function CertificadoTeste() As X509Certificate2
        ' The store is opened only on the first call; later calls, including the signature checks,
        ' get the same cached instance.
        If _Certificado Is Nothing Then
            Dim Repositorio As New X509Store("MY", StoreLocation.CurrentUser)
            Repositorio.Open(OpenFlags.ReadOnly)
            ' First throws when no certificate in the current user's personal store has this
            ' subject and a private key, so a missing certificate fails here rather than during
            ' signing.
            _Certificado = Repositorio.Certificates.Cast(Of X509Certificate2).First(Function(c) c.Subject = "CN=prineTor Teste, O=prineTor, C=BR" AndAlso c.HasPrivateKey)
        End If
        Return _Certificado
    End Function

    ''' <summary>Biblioteca iniciada para SP em homologação.</summary>
    Public Function Iniciar(Modelo As Tipos.TModelo_Sintegra, Optional SomenteXml As Boolean = False) As prineTor
        ' XML-only mode gets an empty certificate and needs nothing in the store; every other mode
        ' signs with the test certificate. SP and homologation are fixed, which fixes the UF
        ' prefix of every key.
        Dim Biblioteca As New prineTor(New Inicializacao With {.modSintegra = Modelo, .Certificado_Digital = If(SomenteXml, New X509Certificate2(), CertificadoTeste()), .cUF = "SP", .tpAmb = Tipos.TAmbiente.Homologacao, .Somente_Gerar_XML = SomenteXml, .token = "123456", .idToken = "000001"})
        ' Set explicitly because the setting is read beyond this instance: the endpoint test
        ' switches it on and sets it back, and each library built here starts from False.
        Biblioteca.setPequenasEmpresas(False)
        Return Biblioteca
    End Function

    ''' <summary>
    ''' Quantity is 1.0000, so unit and total values both equal vProd; PIS and COFINS share one CST,
    ''' the tax wrappers pick their XML group from these codes, and every tax value is zero.
    ''' </summary>
    Private Function Item(nItem As String, cst As ICMS_Dados, cstPIS As String, cstIPI As String, vProd As String) As det
        Return New det With {.nItem = nItem,
            .prod = New prod With {.cProd = "P" & nItem, .cEAN = "SEM GTIN", .xProd = "PRODUTO " & nItem, .NCM = "84713012", .CFOP = "5102", .uCom = "UN", .qCom = "1.0000", .vUnCom = vProd, .vProd = vProd, .cEANTrib = "SEM GTIN", .uTrib = "UN", .qTrib = "1.0000", .vUnTrib = vProd, .indTot = "1"},
            .imposto = New imposto With {.ICMS = New ICMS(cst),
                .IPI = New IPI(New IPI_Dados With {.cEnq = "999", .CST = cstIPI, .vBC = vProd, .pIPI = "0.00", .vIPI = "0.00"}),
                .PIS = New PIS(New PIS_Dados With {.CST = cstPIS, .vBC = vProd, .pPIS = "1.65", .vPIS = "0.00"}),
                .COFINS = New COFINS(New COFINS_Dados With {.CST = cstPIS, .vBC = vProd, .pCOFINS = "7.60", .vCOFINS = "0.00"})}}
    End Function

    ''' <summary>
    ''' enviNFe com duas linhas: a 1ª com CST 00 de ICMS, PIS 01 e IPI 50; a 2ª com CSOSN 102, PIS
    ''' 07 e IPI 53. O NFe é atribuído por último, quando a chave é gerada.
    ''' </summary>
    Public Function NovaNFe(Modelo As Tipos.TModelo_Sintegra, nNF As String, Optional indSinc As Tipos.TindSinc = Tipos.TindSinc.Sim, Optional tpEmis As Tipos.TtpEmis = Tipos.TtpEmis.Emissao_Normal) As enviNFe
        Dim Ide As New ide With {.cUF = "SP", .natOp = "VENDA", .modelo = Modelo, .serie = "1", .nNF = nNF, .dhEmi = "2026-12-15T10:00:00-03:00", .cMunFG = "3550308", .tpImp = If(Modelo = Tipos.TModelo_Sintegra.NFCe, Tipos.TtpImp.DANFE_NFCe, Tipos.TtpImp.DANFE_Normal_Retrato), .finNFe = "1", .indFinal = "1", .indPres = "1", .procEmi = "0", .verProc = "prineTor"}
        Ide.tpEmis = tpEmis
        ' Totals agree with the items: 10.00 + 5.50 = 15.50 is vProd, vNF and the single payment;
        ' vBC and vICMS come only from item 1, where 18% of 10.00 is 1.80.
        Dim Info As New infNFe With {.versao = "4.00", .ide = Ide,
            .emit = New emit With {.CNPJ = CNPJEmitente, .xNome = "EMITENTE TESTE", .enderEmit = New enderEmit With {.xLgr = "RUA A", .nro = "1", .xBairro = "CENTRO", .cMun = "3550308", .xMun = "SAO PAULO", .UF = "SP", .CEP = "01001000"}, .IE = "111111111111", .CRT = "3"},
            .dest = New dest With {.CNPJ = CNPJDestinatario, .xNome = "DESTINATARIO TESTE", .indIEDest = Tipos.TindIEDest.Nao_Contribuinte},
            .det = New List(Of det) From {
                Item("1", New ICMS_Dados With {.orig = "0", .CST = "00", .modBC = "3", .vBC = "10.00", .pICMS = "18.00", .vICMS = "1.80"}, "01", "50", "10.00"),
                Item("2", New ICMS_Dados With {.orig = "0", .CSOSN = "102"}, "07", "53", "5.50")},
            .total = New total With {.ICMSTot = New ICMSTot With {.vBC = "10.00", .vICMS = "1.80", .vProd = "15.50", .vNF = "15.50"}},
            .transp = New transp With {.modFrete = Tipos.TmodFrete.Sem_Frete},
            .pag4 = New pag4 With {.detPag = New List(Of detPag) From {New detPag With {.tPag = "01", .vPag = "15.50"}}}}
        Dim Envio As New enviNFe With {.versao = "4.00", .idLote = "1", .indSinc = indSinc}
        Envio.NFe = New NFe With {.infNFe = Info}
        Return Envio
    End Function

    ''' <summary>
    ''' Finds the first element with this local name anywhere below the node, ignoring namespaces,
    ''' and gives Nothing when absent so tests can assert absence; Nome goes into the XPath as is
    ''' and must be a plain element name.
    ''' </summary>
    Public Function Texto(Documento As XmlNode, Nome As String) As String
        Dim No = Documento.SelectSingleNode($"//*[local-name()='{Nome}']")
        Return If(No Is Nothing, Nothing, No.InnerText)
    End Function
End Module
