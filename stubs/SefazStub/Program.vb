' SefazStub: substituto simples dos web services da SEFAZ (NF-e/NFC-e, leiaute 4.00),
' para os testes e o exemplo. Nao valida esquema nem assinatura; o que autoriza fica
' guardado somente em memoria e se perde quando o processo termina.
'
' Este arquivo cuida do transporte: HttpListener em http://127.0.0.1:PORTA/ (qualquer
' caminho), envelope SOAP 1.2 ou 1.1 de entrada e resposta na mesma versao.

Module Program

    Const Soap12 As String = "http://www.w3.org/2003/05/soap-envelope"
    Const Soap11 As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Function Main(args As String()) As Integer
        Dim porta As Integer = 8080
        If args.Length > 0 AndAlso Not Integer.TryParse(args(0), porta) Then
            Console.Error.WriteLine("uso: SefazStub.exe PORTA")
            Return 2
        End If
        Dim ouvinte As New HttpListener()
        Dim endereco = "http://127.0.0.1:" & porta & "/"
        ' Only plain HTTP on the loopback address is served and no client certificate is
        ' requested, whereas the SEFAZ endpoints require HTTPS with the caller's digital
        ' certificate.
        ouvinte.Prefixes.Add(endereco)
        ouvinte.Start()
        Console.WriteLine("SefazStub ouvindo em " & endereco)
        Console.Out.Flush()
        Do
            Dim ctx = ouvinte.GetContext()
            Try
                Atender(ctx)
            Catch ex As Exception
                Console.Error.WriteLine("SefazStub: " & ex.Message)
                Try
                    ctx.Response.Abort()
                Catch
                End Try
            End Try
        Loop
    End Function

    ' Le o envelope, acha o wrapper e o documento de pedido, e responde.
    Sub Atender(ctx As HttpListenerContext)
        Dim corpo As String
        Using leitor As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            corpo = leitor.ReadToEnd()
        End Using
        Dim tipo = If(ctx.Request.ContentType, "")
        Dim soapNs = If(tipo.StartsWith("text/xml", StringComparison.OrdinalIgnoreCase), Soap11, Soap12)
        Dim doc As New XmlDocument() With {.PreserveWhitespace = True, .XmlResolver = Nothing}
        Try
            doc.LoadXml(corpo)
        Catch ex As XmlException
            Responder(ctx, soapNs, Falha(soapNs, "XML invalido: " & ex.Message), 500)
            Return
        End Try
        Dim env = doc.DocumentElement
        If env.LocalName <> "Envelope" OrElse (env.NamespaceURI <> Soap12 AndAlso env.NamespaceURI <> Soap11) Then
            Responder(ctx, soapNs, Falha(soapNs, "Envelope SOAP nao encontrado"), 500)
            Return
        End If
        soapNs = env.NamespaceURI
        ' The service is chosen from the request document's root name alone and the URL path and
        ' SOAP action are ignored, while the real services each have their own address.
        Dim body = Filhos(env).FirstOrDefault(Function(e) e.LocalName = "Body" AndAlso e.NamespaceURI = soapNs)
        Dim wrapper = If(body Is Nothing, Nothing, Filhos(body).FirstOrDefault())
        Dim pedido = If(wrapper Is Nothing, Nothing, Filhos(wrapper).FirstOrDefault())
        ' nfeDistDFeInteresse traz nfeDadosMsg por dentro: desce ate o documento.
        While pedido IsNot Nothing AndAlso pedido.LocalName = "nfeDadosMsg"
            pedido = Filhos(pedido).FirstOrDefault()
        End While
        Dim resposta As String = Nothing
        If pedido IsNot Nothing Then resposta = Servicos.Processar(pedido)
        If resposta Is Nothing Then
            Dim nome = If(pedido Is Nothing, "(vazio)", pedido.LocalName)
            Responder(ctx, soapNs, Falha(soapNs, "Servico nao suportado pelo SefazStub: " & nome), 500)
            Return
        End If
        Dim ns = Servicos.Esc(wrapper.NamespaceURI)
        Dim conteudo As String
        If wrapper.LocalName = "nfeDistDFeInteresse" Then
            conteudo = "<nfeDistDFeInteresseResponse xmlns=""" & ns & """><nfeDistDFeInteresseResult>" & resposta &
                       "</nfeDistDFeInteresseResult></nfeDistDFeInteresseResponse>"
        Else
            conteudo = "<nfeResultMsg xmlns=""" & ns & """>" & resposta & "</nfeResultMsg>"
        End If
        Responder(ctx, soapNs, conteudo, 200)
    End Sub

    Function Filhos(no As XmlNode) As IEnumerable(Of XmlElement)
        Return no.ChildNodes.OfType(Of XmlElement)()
    End Function

    Function Falha(soapNs As String, texto As String) As String
        If soapNs = Soap11 Then
            Return "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" & Servicos.Esc(texto) & "</faultstring></soap:Fault>"
        End If
        Return "<soap:Fault><soap:Code><soap:Value>soap:Sender</soap:Value></soap:Code><soap:Reason>" &
               "<soap:Text xml:lang=""pt-BR"">" & Servicos.Esc(texto) & "</soap:Text></soap:Reason></soap:Fault>"
    End Function

    Sub Responder(ctx As HttpListenerContext, soapNs As String, conteudoBody As String, status As Integer)
        Dim xml = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & soapNs & """>" &
                  "<soap:Body>" & conteudoBody & "</soap:Body></soap:Envelope>"
        Dim bytes = New UTF8Encoding(False).GetBytes(xml)
        Dim r = ctx.Response
        r.StatusCode = status
        r.ContentType = If(soapNs = Soap11, "text/xml", "application/soap+xml") & "; charset=utf-8"
        r.ContentLength64 = bytes.Length
        r.OutputStream.Write(bytes, 0, bytes.Length)
        r.OutputStream.Close()
    End Sub

End Module
