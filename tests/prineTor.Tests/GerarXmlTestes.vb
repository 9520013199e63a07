Public Class GerarXmlTestes

    <Fact>
    Public Sub SomenteGerarXml_MontaChaveComDigitoEGruposPorCST()
        Dim Biblioteca = Iniciar(Tipos.TModelo_Sintegra.NFe, SomenteXml:=True)
        Biblioteca.enviNFe = NovaNFe(Tipos.TModelo_Sintegra.NFe, "123")
        Biblioteca.Operacao = Tipos.TServico.Enviar

        Assert.Equal("", Biblioteca.Validar())

        Dim Xml = Biblioteca.XML_Enviar
        Dim Id = Xml.SelectSingleNode("//*[local-name()='infNFe']").Attributes("Id").Value
        Assert.Matches("^NFe\d{44}$", Id)
        Dim Chave = Id.Substring(3)
        Assert.StartsWith("352612" & CNPJEmitente & "55001000000123", Chave)
        Assert.Equal(Biblioteca.Util.Calcula_Chave_DV(Chave.Substring(0, 43)), Chave.Substring(43))
        Assert.Equal(Chave.Substring(43), Texto(Xml, "cDV"))
        Assert.Equal("1", Texto(Xml, "indSinc"))
        Dim Itens = Xml.SelectNodes("//*[local-name()='imposto']")
        Assert.Equal(2, Itens.Count)
        Dim Grupos = Function(i As Integer) String.Join(",", Itens(i).SelectNodes("*/*").Cast(Of XmlNode).Select(Function(n) n.LocalName).Where(Function(n) n.Length > 4 OrElse n.StartsWith("IPI")))
        Assert.Equal("ICMS00,IPITrib,PISAliq,COFINSAliq", Grupos(0))
        Assert.Equal("ICMSSN102,IPINT,PISNT,COFINSNT", Grupos(1))
    End Sub

    <Fact>
    Public Sub IPI_EscolheOGrupoPeloCST_EUmCSTDesconhecidoNaoHerdaOAnterior()
        Assert.NotNull(New IPI(New IPI_Dados With {.CST = "99"}).IPITrib)
        Dim Nt = New IPI(New IPI_Dados With {.CST = "02"})
        Assert.Equal("02", Nt.IPINT.CST)
        Assert.Null(Nt.IPITrib)
        Dim Desconhecido = New IPI(New IPI_Dados With {.CST = "77"})
        Assert.Null(Desconhecido.IPITrib)
        Assert.Null(Desconhecido.IPINT)
    End Sub

    <Fact>
    Public Sub ICMS_CSOSNSobrepoeCST()
        Dim Grupo = New ICMS(New ICMS_Dados With {.CST = "00", .CSOSN = "500"})
        Assert.NotNull(Grupo.ICMSSN500)
        Assert.Null(Grupo.ICMS00)
    End Sub

End Class
