' SefazStub: substituto simples dos web services da SEFAZ (NF-e/NFC-e, leiaute 4.00),
' para os testes e o exemplo. Nao valida esquema nem assinatura; o que autoriza fica
' guardado somente em memoria e se perde quando o processo termina.
'
' Este arquivo monta as respostas. Cada resposta e calculada a partir do pedido, na ordem
' de elementos das classes de retorno da biblioteca (TRetEnviNFe, TProtNFe, TRetConsReciNFe,
' TRetConsSitNFe, TRetInutNFe, TRetEvento...), sempre com o protNFe/retEvento por ultimo.

Module Servicos

    Const NfeNs As String = "http://www.portalfiscal.inf.br/nfe"
    Const VerAplic As String = "SefazStub"
    Const CodigosUF As String = " 11 12 13 14 15 16 17 21 22 23 24 25 26 27 28 29 31 32 33 35 41 42 43 50 51 52 53 "

    Class Nota
        Public Chave, Xml, Prot, Dest As String
        Public Nsu As Long
        Public Cancelada As Boolean
    End Class

    Class Recibo
        Public CUF As String
        Public Prots As New List(Of String)
    End Class

    ReadOnly notas As New Dictionary(Of String, Nota)
    ReadOnly recibos As New Dictionary(Of String, Recibo)
    Dim contador As Long
    Dim ultimoNsu As Long

    ' Devolve o documento de resposta, ou Nothing quando o pedido nao e conhecido.
    Function Processar(pedido As XmlElement) As String
        Dim versao = If(pedido.GetAttribute("versao") = "", "4.00", pedido.GetAttribute("versao"))
        Select Case pedido.LocalName
            Case "consStatServ"
                ' Always reports 107 with tMed 1, whereas SEFAZ can also answer that the service
                ' is paused.
                Return Raiz("retConsStatServ", versao, Cab(V(pedido, "tpAmb"), "107", "Servico em Operacao") &
                            CUF(V(pedido, "cUF")) & T("dhRecbto", Agora()) & T("tMed", "1"))
            Case "enviNFe" : Return EnviNFe(pedido, versao)
            Case "consReciNFe" : Return ConsReciNFe(pedido, versao)
            Case "consSitNFe" : Return ConsSitNFe(pedido, versao)
            Case "envEvento" : Return EnvEvento(pedido, versao)
            Case "inutNFe" : Return InutNFe(pedido, versao)
            Case "distDFeInt" : Return DistDFeInt(pedido, versao)
        End Select
        Return Nothing
    End Function

    Function EnviNFe(pedido As XmlElement, versao As String) As String
        Dim nfes = pedido.ChildNodes.OfType(Of XmlElement)().Where(Function(e) e.LocalName = "NFe").ToList()
        Dim dh = Agora()
        If nfes.Count = 0 Then Return Raiz("retEnviNFe", versao, Cab("2", "225", "Rejeicao: Falha no Schema XML do lote de NFe") & T("dhRecbto", dh))
        Dim tpAmb = "", uf = "", prots As New List(Of String)
        For Each nfe In nfes
            Dim inf = nfe.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(e) e.LocalName = "infNFe")
            Dim chave = If(inf Is Nothing, "", inf.GetAttribute("Id"))
            If chave.StartsWith("NFe") Then chave = chave.Substring(3)
            Dim amb = If(inf Is Nothing, "", V(inf, "tpAmb"))
            If amb = "" Then amb = "2"
            If tpAmb = "" Then tpAmb = amb : uf = chave.Substring(0, Math.Min(2, chave.Length))
            ' Only the length and digits of the key are checked. SEFAZ also rejects a wrong check
            ' digit or a key whose fields differ from the note.
            If chave.Length <> 44 OrElse Not chave.All(AddressOf Char.IsDigit) Then
                prots.Add(ProtNFe(amb, chave, dh, Nothing, Nothing, "225", "Rejeicao: Falha no Schema XML da NFe (Id invalido)"))
                Continue For
            End If
            Dim prot = ProtNFe(amb, chave, dh, NovoNumero("1" & Date.Now.ToString("yy")), V(nfe, "DigestValue"), "100", "Autorizado o uso da NF-e")
            Dim dest = inf.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(e) e.LocalName = "dest")
            Dim docDest = If(dest Is Nothing, "", If(V(dest, "CNPJ") <> "", V(dest, "CNPJ"), V(dest, "CPF")))
            ultimoNsu += 1
            notas(chave) = New Nota With {.Chave = chave, .Xml = nfe.OuterXml, .Prot = prot, .Dest = docDest, .Nsu = ultimoNsu}
            prots.Add(prot)
        Next
        If V(pedido, "indSinc") = "1" Then
            Return Raiz("retEnviNFe", versao, Cab(tpAmb, "104", "Lote processado") & CUF(uf) & T("dhRecbto", dh) & String.Concat(prots))
        End If
        Dim nRec = NovoNumero(If(CUF(uf) = "", "00", uf) & "1")
        recibos(nRec) = New Recibo With {.CUF = uf, .Prots = prots}
        Return Raiz("retEnviNFe", versao, Cab(tpAmb, "103", "Lote recebido com sucesso") & CUF(uf) & T("dhRecbto", dh) &
                    "<infRec>" & T("nRec", nRec) & T("tMed", "1") & "</infRec>")
    End Function

    Function ConsReciNFe(pedido As XmlElement, versao As String) As String
        Dim nRec = V(pedido, "nRec"), r As Recibo = Nothing
        Dim inicio = T("tpAmb", V(pedido, "tpAmb")) & T("verAplic", VerAplic) & T("nRec", nRec)
        If recibos.TryGetValue(nRec, r) Then
            Return Raiz("retConsReciNFe", versao, inicio & T("cStat", "104") & T("xMotivo", "Lote processado") &
                        CUF(r.CUF) & T("dhRecbto", Agora()) & String.Concat(r.Prots))
        End If
        Return Raiz("retConsReciNFe", versao, inicio & T("cStat", "225") & T("xMotivo", "Rejeicao: Recibo nao encontrado") &
                    CUF(Ini(nRec, 2)) & T("dhRecbto", Agora()))
    End Function

    Function ConsSitNFe(pedido As XmlElement, versao As String) As String
        Dim chave = V(pedido, "chNFe"), n As Nota = Nothing
        Dim fim = CUF(Ini(chave, 2)) & T("dhRecbto", Agora()) & T("chNFe", chave)
        If Not notas.TryGetValue(chave, n) Then
            Return Raiz("retConsSitNFe", versao, Cab(V(pedido, "tpAmb"), "217", "Rejeicao: NF-e nao consta na base de dados da SEFAZ") & fim)
        End If
        Dim sit = If(n.Cancelada, Cab(V(pedido, "tpAmb"), "101", "Cancelamento de NF-e homologado"),
                                  Cab(V(pedido, "tpAmb"), "100", "Autorizado o uso da NF-e"))
        Return Raiz("retConsSitNFe", versao, sit & fim & n.Prot)
    End Function

    Function EnvEvento(pedido As XmlElement, versao As String) As String
        Dim eventos = pedido.ChildNodes.OfType(Of XmlElement)().Where(Function(e) e.LocalName = "evento").ToList()
        Dim inicio = T("idLote", V(pedido, "idLote"))
        If eventos.Count = 0 Then
            Return Raiz("retEnvEvento", versao, inicio & T("tpAmb", "2") & T("verAplic", VerAplic) & T("cOrgao", "91") &
                        T("cStat", "225") & T("xMotivo", "Rejeicao: Falha no Schema XML do lote de eventos"))
        End If
        Dim dh = Agora(), rets As New StringBuilder()
        For Each ev In eventos
            Dim inf = ev.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(e) e.LocalName = "infEvento")
            If inf Is Nothing Then inf = ev
            Dim chave = V(inf, "chNFe"), tp = V(inf, "tpEvento"), n As Nota = Nothing
            Dim cStat = "135", xMotivo = "Evento registrado e vinculado a NF-e", xEvento = ""
            Select Case tp
                ' Cancellation checks only that the key is known and not yet cancelled. The
                ' protocol number, deadline and justification that SEFAZ checks are ignored.
                Case "110111"
                    xEvento = "Cancelamento"
                    If Not notas.TryGetValue(chave, n) Then
                        cStat = "217" : xMotivo = "Rejeicao: NF-e nao consta na base de dados da SEFAZ"
                    ElseIf n.Cancelada Then
                        cStat = "218" : xMotivo = "Rejeicao: NF-e ja esta cancelada"
                    Else
                        n.Cancelada = True
                    End If
                ' The other event types are registered with 135 even for keys never authorized
                ' here.
                Case "110110" : xEvento = "Carta de Correcao"
                Case "210200" : xEvento = "Confirmacao da Operacao"
                Case "210210" : xEvento = "Ciencia da Operacao"
                Case "210220" : xEvento = "Desconhecimento da Operacao"
                Case "210240" : xEvento = "Operacao nao Realizada"
                Case Else
                    cStat = "491" : xMotivo = "Rejeicao: O tpEvento informado invalido"
            End Select
            Dim verEv = If(ev.GetAttribute("versao") = "", versao, ev.GetAttribute("versao"))
            rets.Append("<retEvento versao=""" & Esc(verEv) & """><infEvento>" &
                        T("tpAmb", V(inf, "tpAmb")) & T("verAplic", VerAplic) & T("cOrgao", V(inf, "cOrgao")) &
                        T("cStat", cStat) & T("xMotivo", xMotivo) & T("chNFe", chave) & T("tpEvento", tp) &
                        If(xEvento = "", "", T("xEvento", xEvento)) & T("nSeqEvento", V(inf, "nSeqEvento")) &
                        T("dhRegEvento", dh) &
                        If(cStat = "135", T("nProt", NovoNumero("1" & Date.Now.ToString("yy"))), "") & "</infEvento></retEvento>")
        Next
        Dim primeiro = eventos(0)
        Return Raiz("retEnvEvento", versao, inicio & T("tpAmb", V(primeiro, "tpAmb")) & T("verAplic", VerAplic) &
                    T("cOrgao", V(primeiro, "cOrgao")) & T("cStat", "128") & T("xMotivo", "Lote de Evento Processado") & rets.ToString())
    End Function

    Function InutNFe(pedido As XmlElement, versao As String) As String
        ' Always homologated with 102; the range is not compared with notes already authorized,
        ' which SEFAZ would reject.
        Dim corpo = Cab(V(pedido, "tpAmb"), "102", "Inutilizacao de numero homologado") & CUF(V(pedido, "cUF")) & T("ano", V(pedido, "ano")) &
                    If(V(pedido, "CNPJ") <> "", T("CNPJ", V(pedido, "CNPJ")), T("CPF", V(pedido, "CPF"))) &
                    T("mod", V(pedido, "mod")) & T("serie", V(pedido, "serie")) & T("nNFIni", V(pedido, "nNFIni")) &
                    T("nNFFin", V(pedido, "nNFFin")) & T("dhRecbto", Agora()) & T("nProt", NovoNumero("1" & Date.Now.ToString("yy")))
        Return Raiz("retInutNFe", versao, "<infInut>" & corpo & "</infInut>")
    End Function

    Function DistDFeInt(pedido As XmlElement, versao As String) As String
        Dim interessado = If(V(pedido, "CNPJ") <> "", V(pedido, "CNPJ"), V(pedido, "CPF"))
        Dim candidatas = notas.Values.Where(Function(n) n.Dest <> "" AndAlso n.Dest = interessado).OrderBy(Function(n) n.Nsu).ToList()
        Dim maxNsu = If(candidatas.Count = 0, 0L, candidatas.Last().Nsu)
        Dim achadas As List(Of Nota), ultPedido As Long = 0
        If Tem(pedido, "distNSU") Then
            Long.TryParse(V(pedido, "ultNSU"), ultPedido)
            achadas = candidatas.Where(Function(n) n.Nsu > ultPedido).Take(50).ToList()
        ElseIf Tem(pedido, "consNSU") Then
            Dim nsu As Long = -1
            Long.TryParse(V(pedido, "NSU"), nsu)
            achadas = candidatas.Where(Function(n) n.Nsu = nsu).ToList()
        ElseIf Tem(pedido, "consChNFe") Then
            achadas = candidatas.Where(Function(n) n.Chave = V(pedido, "chNFe")).ToList()
        Else
            Return Raiz("retDistDFeInt", versao, Cab(V(pedido, "tpAmb"), "215", "Rejeicao: Falha no schema XML") & T("dhResp", Agora()))
        End If
        Dim ult = If(achadas.Count > 0, achadas.Last().Nsu, Math.Max(ultPedido, maxNsu))
        Dim corpo = If(achadas.Count > 0, Cab(V(pedido, "tpAmb"), "138", "Documento localizado"),
                                           Cab(V(pedido, "tpAmb"), "137", "Nenhum documento localizado")) &
                    T("dhResp", Agora()) & T("ultNSU", ult.ToString("D15")) & T("maxNSU", maxNsu.ToString("D15"))
        If achadas.Count > 0 Then
            ' The full nfeProc is always returned. SEFAZ gives a recipient only a resNFe summary
            ' until the operation is acknowledged, and it also delivers event documents, which
            ' never appear here.
            corpo &= "<loteDistDFeInt>" & String.Concat(achadas.Select(Function(n) "<docZip NSU=""" & n.Nsu.ToString("D15") &
                     """ schema=""procNFe_v4.00.xsd"">" & Gzip64("<nfeProc versao=""4.00"" xmlns=""" & NfeNs & """>" & n.Xml & n.Prot & "</nfeProc>") &
                     "</docZip>")) & "</loteDistDFeInt>"
        End If
        Return Raiz("retDistDFeInt", versao, corpo)
    End Function

    ' ---- auxiliares ----

    Function ProtNFe(tpAmb As String, chave As String, dh As String, nProt As String, digVal As String, cStat As String, xMotivo As String) As String
        Return "<protNFe versao=""4.00""><infProt>" & T("tpAmb", tpAmb) & T("verAplic", VerAplic) & T("chNFe", chave) &
               T("dhRecbto", dh) & If(nProt Is Nothing, "", T("nProt", nProt)) & If(String.IsNullOrEmpty(digVal), "", T("digVal", digVal)) &
               T("cStat", cStat) & T("xMotivo", xMotivo) & "</infProt></protNFe>"
    End Function

    Function Raiz(nome As String, versao As String, corpo As String) As String
        Return "<" & nome & " versao=""" & Esc(versao) & """ xmlns=""" & NfeNs & """>" & corpo & "</" & nome & ">"
    End Function

    ' tpAmb, verAplic, cStat, xMotivo: o inicio comum das respostas.
    Function Cab(tpAmb As String, cStat As String, xMotivo As String) As String
        Return T("tpAmb", If(tpAmb = "", "2", tpAmb)) & T("verAplic", VerAplic) & T("cStat", cStat) & T("xMotivo", xMotivo)
    End Function

    ' cUF so quando for um codigo de UF valido (a biblioteca le cUF como enumeracao).
    Function CUF(codigo As String) As String
        If codigo Is Nothing OrElse codigo.Length <> 2 OrElse Not CodigosUF.Contains(" " & codigo & " ") Then Return ""
        Return T("cUF", codigo)
    End Function

    Function T(nome As String, valor As String) As String
        Return "<" & nome & ">" & Esc(valor) & "</" & nome & ">"
    End Function

    Function Esc(s As String) As String
        Return If(s, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function

    Function Ini(s As String, n As Integer) As String
        Return If(s Is Nothing OrElse s.Length < n, If(s, ""), s.Substring(0, n))
    End Function

    ' Texto do primeiro descendente com esse nome local (qualquer namespace), ou "".
    Function V(el As XmlElement, nome As String) As String
        Dim no = el.GetElementsByTagName("*").OfType(Of XmlElement)().FirstOrDefault(Function(e) e.LocalName = nome)
        Return If(no Is Nothing, "", no.InnerText.Trim())
    End Function

    Function Tem(el As XmlElement, nome As String) As Boolean
        Return el.GetElementsByTagName("*").OfType(Of XmlElement)().Any(Function(e) e.LocalName = nome)
    End Function

    Function NovoNumero(prefixo As String) As String
        contador += 1
        Return prefixo & contador.ToString("D" & (15 - prefixo.Length))
    End Function

    Function Agora() As String
        Return Date.UtcNow.AddHours(-3).ToString("yyyy-MM-dd'T'HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "-03:00"
    End Function

    Function Gzip64(texto As String) As String
        Dim bytes = New UTF8Encoding(False).GetBytes(texto)
        Using ms As New MemoryStream()
            Using gz As New GZipStream(ms, CompressionMode.Compress, True)
                gz.Write(bytes, 0, bytes.Length)
            End Using
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

End Module
