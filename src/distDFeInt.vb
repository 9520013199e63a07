Imports System.Xml.Serialization

''' <summary>
''' Pedido de distribuição de documentos de interesse (distDFeInt): por último NSU (distNSU), por
''' um NSU (consNSU) ou por chave (consChNFe); preencha só um dos três grupos.
''' </summary>
<System.Serializable(), _
XmlRoot("distDFeInt", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class distDFeInt
    Inherits Executar_WS

    ''' <summary>
    ''' These are shared by every instance, and each Executar call overwrites Retorno with the
    ''' latest response, so two requests running at once share one slot.
    ''' </summary>
    Public Shared Retorno_Simplificado As String
    Public Shared Retorno As System.Xml.XmlNode
    Public Shared Util As New Util

    ''' <summary>
    ''' Declared As Object, so the calls on it are late bound and a wrong member name shows up only
    ''' at run time.
    ''' </summary>
    Private Servico As Object

    <XmlAttribute(AttributeName:="versao")> _
    Public versao As String = Nothing

    ''' <summary>
    ''' The getter always reads Variaveis.tpAmb and the setter discards its value. XmlSerializer
    ''' only writes read/write properties, so the empty setter lets the element be serialized while
    ''' the value keeps following the global setting.
    ''' </summary>
    <XmlElement(ElementName:="tpAmb", Order:=1)>
    Public Property tpAmb As Tipos.TAmbiente
        Get
            Return Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)
        End Set
    End Property

    <XmlElement(ElementName:="cUFAutor", Order:=2)>
    Public Property cUFAutor As String
        Get
            Return Util.UF_N(Variaveis.UF, False)
        End Get
        Set(value As String)
        End Set
    End Property

    <XmlElement(ElementName:="CNPJ", Order:=3)> Public CNPJ As String = Nothing
    <XmlElement(ElementName:="CPF", Order:=4)> Public CPF As String = Nothing
    <XmlElement(ElementName:="distNSU", Order:=5)> Public distNSU As distNSU
    <XmlElement(ElementName:="consNSU", Order:=6)> Public consNSU As consNSU
    <XmlElement(ElementName:="consChNFe", Order:=7)> Public consChNFe As consChNFe

    ''' <summary>
    ''' The order matters: the endpoint is set first, and the send is skipped when XML validation
    ''' has already failed. The certificate is attached and TLS 1.2 is chosen before the call, then
    ''' Ler_Retorno reads the answer. Any exception is stored in Falha_Excessoes instead of being
    ''' thrown.
    ''' </summary>
    Public Overrides Sub Executar(XML As System.Xml.XmlDocument)
        Try
            Servico = New nfeDownloadNFDistribuicao.NFeDistribuicaoDFe
            Servico.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            Servico.Url = Util.GetWebServiceNFCe4("NFeDistribuicaoDFe")

            If Util.Validacoes.Falha_Validacoes_XML <> "" Then Exit Sub

            Dim _XML As Xml.XmlNode = XML.DocumentElement

            Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

            ' ServicePointManager is process-wide, so this setting applies to every later
            ' connection, not only this one.
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            Retorno = Servico.nfeDistDFeInteresse(_XML)

            Util.Ler_Retorno(Retorno)

        Catch ex As Exception
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Com sucesso, o documento passa a ser o retorno (retDistDFeInt), que traz os docZip.
    ''' </summary>
    Public Overrides Sub Montar_XML(ByRef XML As System.Xml.XmlDocument, XML_Retorno As System.Xml.XmlElement, Util As Util)
        ' The document is left untouched when the request failed or no return was read.
        If Util.Validacoes.Sucesso_Solicitacao AndAlso (Util.Validacoes.Xml_Retorno IsNot Nothing) Then
            XML.LoadXml(Util.Validacoes.Xml_Retorno.OuterXml)
        End If
    End Sub

End Class

<System.Serializable()> Public Class distNSU
    <XmlElement(ElementName:="ultNSU", Order:=1)> Public ultNSU As String = Nothing
End Class

<System.Serializable()> Public Class consNSU
    <XmlElement(ElementName:="NSU", Order:=1)> Public NSU As String = Nothing
End Class

<System.Serializable()> Public Class consChNFe
    <XmlElement(ElementName:="chNFe", Order:=1)> Public chNFe As String = Nothing
End Class
