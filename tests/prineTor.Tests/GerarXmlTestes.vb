''' <summary>
''' Checks XML generation without network access: a library in XML-only mode builds the two-item
''' note from Apoio, and the tests inspect the access key, its check digit and the tax group each
''' CST or CSOSN selects. Other tests build ICMS, IPI, PIS and COFINS wrappers directly to show that
''' the group comes from the code in the data object, that an unknown code yields no group and that
''' CSOSN wins over CST. The serializer tests check that output follows layout order, not assignment
''' order, and that pag reads back into pag4.
''' </summary>
Public Class GerarXmlTestes

    <Fact>
    Public Sub SomenteGerarXml_MontaChaveComDigitoEGruposPorCST()
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe, SomenteXml:=True)
        Biblioteca.enviNFe = NovaNFe(Tipos.TModelo_Sintegra.NFe, "123")
        Biblioteca.Operacao = Tipos.TServico.Enviar

        ' Validar returns an empty string when it passes and also produces XML_Enviar, which the
        ' rest of the test reads.
        Assert.Equal("", Biblioteca.Validar())

        Dim Xml = Biblioteca.XML_Enviar
        Dim Id = Xml.SelectSingleNode("//*[local-name()='infNFe']").Attributes("Id").Value
        Assert.Matches("^NFe\d{44}$", Id)
        Dim Chave = Id.Substring(3)
        ' Key layout: 35 for SP, the year and month digits of dhEmi, the emitter CNPJ, model 55,
        ' series 1 as 001 and nNF 123 padded to 000000123; tpEmis, the numeric code and the check
        ' digit follow.
        Assert.StartsWith("352612" & CNPJEmitente & "55001000000123", Chave)
        ' The 44th digit is the check digit of the first 43, and the same digit is written to cDV.
        Assert.Equal(Biblioteca.Util.Calcula_Chave_DV(Chave.Substring(0, 43)), Chave.Substring(43))
        Assert.Equal(Chave.Substring(43), Texto(Xml, "cDV"))
        Assert.Equal("1", Texto(Xml, "indSinc"))
        Dim Itens = Xml.SelectNodes("//*[local-name()='imposto']")
        Assert.Equal(2, Itens.Count)
        ' Takes the grandchildren of each imposto, such as ICMS/ICMS00, and keeps names longer
        ' than four characters or starting with IPI, which drops the four-letter cEnq under IPI
        ' and leaves only group names.
        Dim Grupos = Function(i As Integer) String.Join(",", Itens(i).SelectNodes("*/*").Cast(Of XmlNode).Select(Function(n) n.LocalName).Where(Function(n) n.Length > 4 OrElse n.StartsWith("IPI")))
        Assert.Equal("ICMS00,IPITrib,PISAliq,COFINSAliq", Grupos(0))
        Assert.Equal("ICMSSN102,IPINT,PISNT,COFINSNT", Grupos(1))
    End Sub

    <Fact>
    Public Sub GruposDeImposto_EscolhidosPeloCST_EUmCSTDesconhecidoNaoHerdaOAnterior()
        Assert.NotNull(New IPI(New IPI_Dados With {.CST = "99"}).IPITrib)
        Dim Nt = New IPI(New IPI_Dados With {.CST = "02"})
        Assert.Equal("02", Nt.IPINT.CST)
        Assert.Null(Nt.IPITrib)
        ' CST 77 matches no group, so both stay Nothing instead of keeping a group from an earlier
        ' instance.
        Dim Desconhecido = New IPI(New IPI_Dados With {.CST = "77"})
        Assert.Null(Desconhecido.IPITrib)
        Assert.Null(Desconhecido.IPINT)
        Assert.NotNull(New ICMS(New ICMS_Dados With {.CST = "00"}).ICMS00)
        Assert.Null(New ICMS(New ICMS_Dados With {.CST = "77"}).ICMS00)
        Assert.NotNull(New COFINS(New COFINS_Dados With {.CST = "01"}).COFINSAliq)
        Assert.Null(New COFINS(New COFINS_Dados With {.CST = "77"}).COFINSAliq)
    End Sub

    <Fact>
    Public Sub GruposOutrEST_LevamSoOParInformado()
        ' Quantity-based data fills qBCProd and vAliqProd only; the percentage fields stay
        ' Nothing, and the percentage cases below leave the quantity fields Nothing.
        Dim CofinsQuantidade = New COFINS(New COFINS_Dados With {.CST = "99", .qBCProd = "10.0000", .vAliqProd = "0.5000", .vCOFINS = "5.00"}).COFINSOutr
        Assert.Equal("10.0000", CofinsQuantidade.qBCProd)
        Assert.Equal("0.5000", CofinsQuantidade.vAliqProd)
        Assert.Null(CofinsQuantidade.vBC)
        Dim CofinsPercentual = New COFINS(New COFINS_Dados With {.CST = "00", .vBC = "10.00", .pCOFINS = "3.00", .vCOFINS = "0.30"}).COFINSST
        Assert.Equal("10.00", CofinsPercentual.vBC)
        Assert.Null(CofinsPercentual.qBCProd)
        Dim PisQuantidade = New PIS(New PIS_Dados With {.CST = "99", .qBCProd = "10.0000", .vAliqProd = "0.1000", .vPIS = "1.00"}).PISOutr
        Assert.Equal("0.1000", PisQuantidade.vAliqProd)
        Assert.Null(PisQuantidade.pPIS)
        Assert.Null(New PIS(New PIS_Dados With {.CST = "00", .vBC = "10.00", .pPIS = "1.65", .vPIS = "0.17"}).PISST.vAliqProd)
    End Sub

    <Fact>
    Public Sub ICMS30EICMSSN900_LevamOsCamposDeST()
        Dim Dados As New ICMS_Dados With {.orig = "0", .CST = "30", .modBC = "3", .modBCST = "4", .vBCST = "20.00", .pICMSST = "18.00", .vICMSST = "1.80"}
        ' CST 30 serializes modBCST but not modBC, even though modBC is set in the data.
        Dim Cst30 = New Serializar(New Util).Serializar_Objeto(New ICMS(Dados))
        Assert.Equal("4", Texto(Cst30, "modBCST"))
        Assert.Null(Texto(Cst30, "modBC"))
        ' The same data is reused with CST cleared and CSOSN 900, so the ST fields set above must
        ' reach ICMSSN900.
        Dados.CST = Nothing
        Dados.CSOSN = "900"
        Dim Sn900 = New ICMS(Dados).ICMSSN900
        Assert.Equal("20.00", Sn900.vBCST)
        Assert.Equal("1.80", Sn900.vICMSST)
    End Sub

    <Fact>
    Public Sub Serializar_SegueASequenciaDoLeiaute()
        Dim Serializador As New Serializar(New Util)
        Dim Produto = Serializador.Serializar_Objeto(New prod With {.cProd = "1", .comb = New comb With {.cProdANP = "210203001"}, .rastro = New rastro With {.nLote = "L1"}})
        ' comb is assigned before rastro, yet rastro comes first in the output, so the order comes
        ' from the layout.
        Assert.Equal("rastro,comb", String.Join(",", Produto.DocumentElement.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.LocalName).Where(Function(n) n = "rastro" OrElse n = "comb")))
        Dim Totais = Serializador.Serializar_Objeto(New total With {.retTrib = New retTrib With {.vRetPIS = "1.00"}})
        Assert.Equal("1.00", Texto(Totais, "vRetPIS"))
        Dim Importacao = Serializador.Serializar_Objeto(New DI(New DI_Dados With {.nDI = "123", .xPed = "P1", .nItemPed = "1"}))
        Assert.Equal("123", Texto(Importacao, "nDI"))
        Assert.Equal("1", Texto(Importacao, "nItemPed"))
        ' The element is named pag while the property is pag4; reading it back shows the mapping.
        Dim Lido = CType(New Serialization.XmlSerializer(GetType(infNFe)).Deserialize(New StringReader("<infNFe xmlns=""http://www.portalfiscal.inf.br/nfe""><pag><detPag><tPag>01</tPag><vPag>1.00</vPag></detPag></pag></infNFe>")), infNFe)
        Assert.Equal("1.00", Lido.pag4.detPag(0).vPag)
    End Sub

    <Fact>
    Public Sub ICMS_CSOSNSobrepoeCST()
        ' With both codes set, the CSOSN group is built and the CST group is not.
        Dim Grupo = New ICMS(New ICMS_Dados With {.CST = "00", .CSOSN = "500"})
        Assert.NotNull(Grupo.ICMSSN500)
        Assert.Null(Grupo.ICMS00)
    End Sub

End Class
