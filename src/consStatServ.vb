' Builds and sends the service status query. Its public members serialize in the Order given into
' a consStatServ element. Executar picks the legacy or version 4.00 web-service client from
' versao, attaches the certificate and posts the request root. Montar_XML then wraps request and
' reply together after a success. Results live in shared members, so every instance sees the
' latest call.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Reflection
Imports System.Web.Services

<System.Serializable(),  _
 XmlRoot("consStatServ",  _
 DataType:="String",  _
 IsNullable:=False,  _
 Namespace:="http://www.portalfiscal.inf.br/nfe")>  _
Public Class consStatServ
    Inherits Executar_WS


    Public Shared Retorno_Simplificado As String
    Public Shared Retorno As XmlNode
    ''' <summary>
    ''' Shared, so prineTor.Executar reads the Validacoes written here through consStatServ.Util.
    ''' </summary>
    Public Shared Util As Util = New Util()
    Private Cabecalho As Object
    Private Servico As Object

    '''<summary>
    '''Identificação do Ambiente:
    '''1 - Produção
    '''2 - Homologação
    '''</summary>
    <XmlElement(ElementName:="tpAmb", [Order]:=1)>
    Public Property tpAmb As Tipos.TAmbiente
        Get
            ' Always reads the shared environment; the empty setter means assigned or deserialized
            ' values have no effect.
            Return Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)
        End Set
    End Property

    <XmlAttribute(AttributeName:="versao")>
    Public versao As String = Nothing

    '''<summary>
    '''Identificação do Serviço = STATUS
    '''</summary>
    <XmlElement(ElementName:="xServ", [Order]:=3)>
    Public xServ As String = "STATUS"

    '''<summary>
    '''Sigla da UF consultada 
    '''</summary>
    <XmlElement(ElementName:="cUF", [Order]:=2)>
    Public Property cUF() As String
        Get
            ' Serialized as the UF converted by Util.UF_N, while the setter stores the given value
            ' unchanged.
            Return Util.UF_N(Variaveis.UF, False)
        End Get
        Set(ByVal value As String)
            Variaveis.UF = value
        End Set
    End Property

    Public Overrides Sub Executar(XML As XmlDocument)
        Try

            ' Any versao other than exactly 4.00, including Nothing, takes the older clients, with
            ' NF-e or NFC-e chosen by modSintegra.
            If (Me.versao <> "4.00") Then

                If (Variaveis.modSintegra = Tipos.TModelo_Sintegra.NFe) Then
                    Cabecalho = New nfeStatusServicoNF2.nfeCabecMsg
                    Servico = New nfeStatusServicoNF2.NfeStatusServico2
                Else
                    Cabecalho = New nfceStatusServicoNF2.nfeCabecMsg
                    Servico = New nfceStatusServicoNF2.NfeStatusServico2
                End If

                Servico.Url = Util.Get_URL("NfeStatusServico")

            Else

                Servico = New NfeStatusServico4.NfeStatusServico4
                Servico.Url = Util.GetWebServiceNFCe4("NfeStatusServico")

            End If

            ' A recorded validation failure stops the call before anything is sent.
            If Util.Validacoes.Falha_Validacoes_XML <> "" Then Exit Sub

            Dim Node As XmlNode = XML.DocumentElement

            ' Configuração do cabeçalho SOAP
            If (Not Me.versao = "4.00") Then
                Cabecalho.cUF = cUF
                Cabecalho.versaoDados = versao
                Servico.nfeCabecMsgValue = Cabecalho
            End If

            Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

            If (Me.versao <> "4.00") Then
                Retorno = Servico.nfeStatusServicoNF2(Node)
            Else
                Retorno = Servico.nfeStatusServicoNF(Node)
            End If

            Util.Ler_Retorno(Retorno)

        Catch ex As Exception
            ' Errors are stored, not thrown, with the method name in the outer message and the
            ' original as inner exception.
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, ex))
        End Try
    End Sub

    Public Overrides Sub Montar_XML(ByRef XML As XmlDocument, XML_Retorno As XmlElement, Util As Util)
        If (Util.Validacoes.Sucesso_Solicitacao AndAlso (Util.Validacoes.Xml_Retorno IsNot Nothing)) Then
            Dim nodSolicitacao As XmlNode = XML.ImportNode(XML.DocumentElement, True)
            Dim nodResultado As XmlElement = Util.Validacoes.Xml_Retorno.LastChild

            ' The request's OuterXml is read before LoadXml replaces the document, so XML becomes
            ' an nfeProc root holding the request and the last child of the reply.
            XML.LoadXml("<nfeProc>" & nodSolicitacao.OuterXml & nodResultado.OuterXml & "</nfeProc>")
        End If
    End Sub

End Class
