Imports System.Xml.Serialization

''' <summary>
''' Serializes an envEvento batch (versao, idLote and one evento) and sends it to an event-reception
''' web service chosen by event type, model and state. Four recipient-manifestation event types go
''' to the MdeEvento endpoint. All other types go to RecepcaoEvento, through a proxy specific to
''' PR/GO/MS, MG, SP or the remaining states. Each proxy exposes its call under a different method
''' name, so the call step repeats the same branching as the selection step. DefinirProtocolosTlsSsl
''' changes process-wide connection settings before any proxy is used. Montar_XML keeps only the
''' evento element of the request and places it beside the reply's last child under procEventoNFe.
''' </summary>
<System.Serializable(), _
XmlRoot("envEvento", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class envEvento
    Inherits Executar_WS

    Public Shared Retorno_Simplificado As String
    Public Shared Retorno As System.Xml.XmlNode
    Public Shared Util As New Util

    Private Cabecalho As Object
    Private Servico As Object

    <XmlAttribute(AttributeName:="versao")>
    Public versao As String = Nothing

    <XmlElement(ElementName:="idLote", Order:=1)>
    Public idLote As String

    <XmlElement(ElementName:="evento", Order:=2)>
    Public evento As evento

    Private Sub DefinirProtocolosTlsSsl()
        'Devido às demoras para migração de versões da NFe foi necessário habilitar mais de um protocolo TLS/SSL.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Ssl3 Or Net.SecurityProtocolType.Tls Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12

        ' A server certificate is accepted only when SslPolicyErrors is None. Like the protocol
        ' list, this applies to every connection in the process.
        Net.ServicePointManager.ServerCertificateValidationCallback = Function(ByVal se As Object, cert As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslerror As System.Net.Security.SslPolicyErrors) sslerror = System.Net.Security.SslPolicyErrors.None
        Net.ServicePointManager.Expect100Continue = True
    End Sub

    'envEvento
    Public Overrides Sub Executar(XML As System.Xml.XmlDocument)
        Try
            ' Unlike the other services, the validation check comes before any proxy is created.
            If Util.Validacoes.Falha_Validacoes_XML <> "" Then Exit Sub

            ' These four types are the ones routed to the MdeEvento endpoint. Every other tpEvento
            ' uses the state-specific RecepcaoEvento services.
            Dim _lMensagensNaoGenericas As New List(Of Tipos.TtpEvento) From {Tipos.TtpEvento.CienciaOperacao, Tipos.TtpEvento.ConfirmacaoOperacao, Tipos.TtpEvento.DesconhecimentoOperacao, Tipos.TtpEvento.OperacaoNaoRealizada}

            DefinirProtocolosTlsSsl()

            If _lMensagensNaoGenericas.Contains(evento.infEvento.tpEvento) Then
                ' Any model other than NFe gets the NFCe event proxy, and NFe gets the 4.00 NFe
                ' event proxy.
                Servico = If(Variaveis.modSintegra <> Tipos.TModelo_Sintegra.NFe, New nfceRecepcaoEvento.RecepcaoEvento, New NFeRecepcaoEvento4New.NFeRecepcaoEvento4)
                Servico.Url = Util.GetWebServiceNFCe4("MdeEvento")
            Else
                ' PR, GO and MS share one proxy class. MG and SP have their own, and all other
                ' states fall through to the generic 4.00 proxy.
                If Variaveis.UF = "PR" OrElse Variaveis.UF = "GO" OrElse Variaveis.UF = "MS" Then
                    Servico = New NFeRecepcaoEvento4PR.NFeRecepcaoEvento4
                Else
                    If Variaveis.UF = "MG" Then
                        Servico = New NfeRecepcaoEventoMGSoap.NFeRecepcaoEvento4
                    Else
                        If Variaveis.UF = "SP" Then
                            Servico = New NfeRecepcaoEvento_SP.NFeRecepcaoEvento4
                        Else
                            Servico = New NFeRecepcaoEvento4.NFeRecepcaoEvento4
                        End If
                    End If
                End If
                Servico.Url = Util.GetWebServiceNFCe4("RecepcaoEvento")
            End If

            Dim _XML As System.Xml.XmlNode = XML.DocumentElement

            Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

            If _lMensagensNaoGenericas.Contains(evento.infEvento.tpEvento) Then
                ' The NFe proxy for these events names its call nfeRecepcaoEventoNF, and the NFCe
                ' proxy names it nfeRecepcaoEvento.
                If Variaveis.modSintegra = Tipos.TModelo_Sintegra.NFe Then
                    Retorno = Servico.nfeRecepcaoEventoNF(_XML)
                Else
                    Retorno = Servico.nfeRecepcaoEvento(_XML)
                End If
            Else
                If Variaveis.UF = "MG" Then
                    ' The MG proxy takes the request wrapped in an nfeDadosMsg whose Any array
                    ' holds the single node. The reply is the first node of the returned Any
                    ' array.
                    Retorno = Servico.nfeRecepcaoEvento(New NfeRecepcaoEventoMGSoap.nfeDadosMsg() With {.Any = New System.Xml.XmlNode() {_XML}}).Any(0)
                Else
                    If Variaveis.UF = "SP" OrElse Variaveis.UF = "PR" OrElse Variaveis.UF = "GO" OrElse Variaveis.UF = "MS" Then
                        Retorno = Servico.nfeRecepcaoEventoNF(_XML)
                    Else
                        Retorno = Servico.nfeRecepcaoEvento(_XML)
                    End If
                End If
            End If

            Util.Ler_Retorno(Retorno)

        Catch ex As Exception
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, ex))
            ' Besides logging, the exception text is copied to Retorno_Protocolo.Mensagem_Retorno
            ' so the caller sees a message even without a reply.
            Util.Validacoes.Retorno_Protocolo.Mensagem_Retorno = ex.Message
        End Try
    End Sub

    Public Overrides Sub Montar_XML(ByRef XML As System.Xml.XmlDocument, XML_Retorno As System.Xml.XmlElement, Util As Util)
        If Util.Validacoes.Sucesso_Solicitacao AndAlso (Util.Validacoes.Xml_Retorno IsNot Nothing) Then
            ' Only the first evento child of the request is kept, not the envEvento wrapper. Its
            ' markup is read before LoadXml replaces the document.
            Dim nodSolicitacao As Xml.XmlNode = XML.ImportNode(XML.DocumentElement.Item("evento"), True)
            Dim nodResultado As Xml.XmlElement = Util.Validacoes.Xml_Retorno.LastChild
            ' Produces <procEventoNFe> containing the evento followed by the reply's final
            ' element.
            XML.LoadXml("<procEventoNFe>" & nodSolicitacao.OuterXml & nodResultado.OuterXml & "</procEventoNFe>")
        End If
    End Sub
End Class
