''' <summary>
''' Exemplo de uso da biblioteca: uma NF-e de duas linhas enviada, consultada pela chave e cancelada,
''' com o certificado do repositório do usuário cujo assunto vem na linha de comando. Os endereços
''' vêm do nfcews.xml ao lado do programa.
''' </summary>
Module Exemplo

    ''' <summary>
    ''' Envio must run first, because the key and protocol read from its result feed the consulta
    ''' and the cancelamento that follow.
    ''' </summary>
    Sub Main(Argumentos As String())
        Dim Repositorio As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        Repositorio.Open(OpenFlags.ReadOnly)
        ' With validOnly False, Find also returns expired or unverified certificates. A missing
        ' argument fails on Argumentos(0), and a subject with no match fails on the (0) index.
        Dim Certificado = Repositorio.Certificates.Find(X509FindType.FindBySubjectDistinguishedName, Argumentos(0), False)(0)

        Dim Nota = NovaNota(Certificado, Tipos.TServico.Enviar)
        Nota.enviNFe = New enviNFe With {.versao = "4.00", .idLote = "1", .indSinc = Tipos.TindSinc.Sim}
        Nota.enviNFe.NFe = New NFe With {.infNFe = Dados()}
        Executar("Envio", Nota)
        ' Dropping the first three characters of Id leaves the key that the consulta and the event
        ' Id reuse.
        Dim Chave = Nota.enviNFe.NFe.infNFe.Id.Substring(3)
        ' This takes the first nProt in the envio XML. If envio produced none, the indexer yields
        ' Nothing and reading InnerText throws.
        Dim Protocolo = Nota.XML_Enviar.GetElementsByTagName("nProt")(0).InnerText
        ' The XML is captured here, so the text printed at the end is the envio result, unchanged
        ' by the later steps.
        Dim Proc = Nota.XML_Enviar.OuterXml

        Dim Consulta = NovaNota(Certificado, Tipos.TServico.ConsultarSit)
        Consulta.consSitNFe = New consSitNFe With {.versao = "4.00", .chNFe = Chave}
        Executar("Consulta", Consulta)

        Dim Cancelamento = NovaNota(Certificado, Tipos.TServico.Cancelar)
        ' The event time comes from the local clock with a fixed -03:00 suffix, whatever the
        ' machine's time zone.
        Dim Evento As New infEvento With {.cOrgao = "SP", .CNPJ = "11222333000181", .chNFe = Chave, .dhEvento = Now.ToString("yyyy-MM-ddTHH:mm:ss") & "-03:00", .tpEvento = Tipos.TtpEvento.Cancelamento, .nSeqEvento = "1", .verEvento = "1.00"}
        ' The trailing "01" is nSeqEvento "1" written with two digits, so changing one means
        ' changing the other.
        Evento.Id = "110111" & Chave & "01"
        ' Reusing the envio protocol ties the cancelamento to that authorization.
        Evento.detEvento = New detEvento With {.versao = "1.00", .nProt = Protocolo, .xJust = "Cancelamento feito pelo exemplo da biblioteca"}
        Cancelamento.envEvento = New envEvento With {.versao = "1.00", .idLote = "1", .evento = New evento With {.versao = "1.00", .infEvento = Evento}}
        Executar("Cancelamento", Cancelamento)

        Console.WriteLine(Proc)
    End Sub

    Private Function NovaNota(Certificado As X509Certificate2, Operacao As Tipos.TServico) As prineTor
        ' Each step gets its own instance with identical settings, so no state passes between
        ' steps except what Main copies over.
        Dim Nota As New prineTor(New Inicializacao With {.modSintegra = Tipos.TModelo_Sintegra.NFe, .Certificado_Digital = Certificado, .cUF = "SP", .tpAmb = Tipos.TAmbiente.Homologacao})
        Nota.Operacao = Operacao
        Return Nota
    End Function

    Private Sub Executar(Etapa As String, Nota As prineTor)
        ' Validar returns "" when valid. Only then does the request run; otherwise the message is
        ' appended to the printed line.
        Dim Falha = Nota.Validar()
        If Falha = "" Then Nota.Executar()
        ' The protocol reply wins when its cStat is filled. Otherwise the request reply is shown.
        Dim Retorno = If(Nota.Util.Validacoes.Retorno_Protocolo.cStat <> "", Nota.Util.Validacoes.Retorno_Protocolo, Nota.Util.Validacoes.Retorno_Solicitacao)
        Console.WriteLine($"{Etapa}: {Retorno.cStat} {Retorno.xMotivo}{Falha}{Nota.Util.Validacoes.Falha_Mensagem}")
    End Sub

    ''' <summary>
    ''' With a quantity of 1.0000, vUnCom, vProd and vUnTrib all equal Valor, and cProd reuses the
    ''' item number.
    ''' </summary>
    Private Function Item(nItem As String, Produto As String, Valor As String, Icms As ICMS_Dados) As det
        Return New det With {.nItem = nItem,
            .prod = New prod With {.cProd = nItem, .cEAN = "SEM GTIN", .xProd = Produto, .NCM = "84713012", .CFOP = "5102", .uCom = "UN", .qCom = "1.0000", .vUnCom = Valor, .vProd = Valor, .cEANTrib = "SEM GTIN", .uTrib = "UN", .qTrib = "1.0000", .vUnTrib = Valor, .indTot = "1"},
            .imposto = New imposto With {.ICMS = New ICMS(Icms),
                .PIS = New PIS(New PIS_Dados With {.CST = "07"}),
                .COFINS = New COFINS(New COFINS_Dados With {.CST = "07"})}}
    End Function

    ''' <summary>
    ''' The totals are fixed strings, so changing an item means editing them too. vProd and vNF are
    ''' 10.00 + 5.50 = 15.50, and vBC 10.00 times 18% gives the vICMS of 1.80 on item 1 only, since
    ''' CST 40 carries none.
    ''' </summary>
    Private Function Dados() As infNFe
        ' nNF comes from the time of day (HHmmss), so two runs in the same second reuse a number.
        Dim Ide As New ide With {.cUF = "SP", .natOp = "VENDA", .modelo = Tipos.TModelo_Sintegra.NFe, .serie = "1", .nNF = Now.ToString("HHmmss"), .dhEmi = Now.ToString("yyyy-MM-ddTHH:mm:ss") & "-03:00", .cMunFG = "3550308", .tpImp = Tipos.TtpImp.DANFE_Normal_Retrato, .finNFe = "1", .indFinal = "1", .indPres = "1", .procEmi = "0", .verProc = "Exemplo"}
        Ide.tpEmis = Tipos.TtpEmis.Emissao_Normal
        Return New infNFe With {.versao = "4.00", .ide = Ide,
            .emit = New emit With {.CNPJ = "11222333000181", .xNome = "EMPRESA EXEMPLO", .enderEmit = New enderEmit With {.xLgr = "RUA A", .nro = "1", .xBairro = "CENTRO", .cMun = "3550308", .xMun = "SAO PAULO", .UF = "SP", .CEP = "01001000"}, .IE = "111111111111", .CRT = "3"},
            .dest = New dest With {.CNPJ = "44555666000172", .xNome = "CLIENTE EXEMPLO", .indIEDest = Tipos.TindIEDest.Nao_Contribuinte},
            .det = New List(Of det) From {
                Item("1", "CADERNO", "10.00", New ICMS_Dados With {.orig = "0", .CST = "00", .modBC = "3", .vBC = "10.00", .pICMS = "18.00", .vICMS = "1.80"}),
                Item("2", "CANETA", "5.50", New ICMS_Dados With {.orig = "0", .CST = "40"})},
            .total = New total With {.ICMSTot = New ICMSTot With {.vBC = "10.00", .vICMS = "1.80", .vProd = "15.50", .vNF = "15.50"}},
            .transp = New transp With {.modFrete = Tipos.TmodFrete.Sem_Frete},
            .pag4 = New pag4 With {.detPag = New List(Of detPag) From {New detPag With {.tPag = "01", .vPag = "15.50"}}}}
    End Function

End Module
