Imports System.Xml.Serialization

''' <summary>
''' Pedido de inutilização de uma faixa de numeração (inutNFe/infInut), assinado em infInut.
''' </summary>
<System.Serializable(), _
XmlRoot("inutNFe", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class inutNFe
    Inherits Executar_WS

    Public Shared Retorno_Simplificado As String
    ''' <summary>
    ''' Shared among all instances and overwritten by every Executar call.
    ''' </summary>
    Public Shared Retorno As System.Xml.XmlNode
    Public Shared Util As New Util

    Private Servico As Object

    <XmlAttribute(AttributeName:="versao")> _
    Public versao As String = Nothing

    <XmlElement(ElementName:="infInut", Order:=1)>
    Public infInut As infInut

    ''' <summary>
    ''' Follows the same sequence as distDFeInt.Executar: endpoint, validation check, certificate,
    ''' TLS 1.2, the call, then Ler_Retorno. Failures land in Falha_Excessoes.
    ''' </summary>
    Public Overrides Sub Executar(XML As System.Xml.XmlDocument)
        Try
            Servico = New NfeInutilizacao4.NFeInutilizacao4
            Servico.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            Servico.Url = Util.GetWebServiceNFCe4("NfeInutilizacao")

            If Util.Validacoes.Falha_Validacoes_XML <> "" Then Exit Sub

            Dim _XML As Xml.XmlNode = XML.DocumentElement

            Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            Retorno = Servico.nfeInutilizacaoNF(_XML)

            Util.Ler_Retorno(Retorno)

        Catch ex As Exception
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, ex))
        End Try
    End Sub

    Public Overrides Sub Montar_XML(ByRef XML As System.Xml.XmlDocument, XML_Retorno As System.Xml.XmlElement, Util As Util)
        If Util.Validacoes.Sucesso_Solicitacao AndAlso (Util.Validacoes.Xml_Retorno IsNot Nothing) Then
            ' The wrapper string is fully built, including the old root's OuterXml, before LoadXml
            ' replaces the document. The request therefore survives as the first child of
            ' procInutNFe, with the result after it.
            Dim nodSolicitacao As Xml.XmlNode = XML.ImportNode(XML.DocumentElement, True)
            Dim nodResultado As Xml.XmlNode = Util.Validacoes.Xml_Retorno
            ' versao comes from this object; if it is Nothing, the & operator writes the attribute
            ' as an empty string.
            XML.LoadXml("<procInutNFe versao=""" & Me.versao & """ xmlns=""http://www.portalfiscal.inf.br/nfe"">" & nodSolicitacao.OuterXml & nodResultado.OuterXml & "</procInutNFe>")
        End If
    End Sub

End Class

''' <summary>
''' Dados da inutilização. tpAmb, cUF e mod vêm de Variaveis, e o Id é montado dos campos:
''' "ID" + cUF + ano + CNPJ + mod + serie(3) + nNFIni(9) + nNFFin(9).
''' </summary>
<System.Serializable()> _
Public Class infInut
    Private Util As New Util

    ''' <summary>
    ''' Id is rebuilt from the fields on every read and the setter ignores its input, so the fields
    ''' must hold their final values before serialization.
    ''' </summary>
    <XmlAttribute(AttributeName:="Id")> Public Property Id As String
        Get
            ' Example: cUF "35", ano "24", a 14-digit CNPJ, a mod value of 55, serie "1", nNFIni
            ' "10" and nNFFin "12" give "ID3524" + CNPJ + "55001000000010000000012". serie, nNFIni
            ' and nNFFin must be numeric text, since CDbl throws InvalidCastException otherwise.
            Return "ID" & cUF & ano & CNPJ & String.Format("{0:00}", CInt(modelo)) & Format(CDbl(serie), "000") & Format(CDbl(nNFIni), "000000000") & Format(CDbl(nNFFin), "000000000")
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Like cUF and mod, tpAmb always follows Variaveis; the empty setter exists only so that
    ''' XmlSerializer writes the element.
    ''' </summary>
    <XmlElement(ElementName:="tpAmb", Order:=1)> Public Property tpAmb As Tipos.TAmbiente
        Get
            Return Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)
        End Set
    End Property

    <XmlElement(ElementName:="xServ", Order:=2)> Public xServ As String = "INUTILIZAR"

    <XmlElement(ElementName:="cUF", Order:=3)> Public Property cUF As String
        Get
            Return Util.UF_N(Variaveis.UF, False)
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>Ano da inutilização, dois dígitos.</summary>
    <XmlElement(ElementName:="ano", Order:=4)> Public ano As String = Nothing
    <XmlElement(ElementName:="CNPJ", Order:=5)> Public CNPJ As String = Nothing

    ''' <summary>
    ''' Serialized under the element name mod. CInt of this enum value gives the two-digit model
    ''' code used in Id.
    ''' </summary>
    <XmlElement(ElementName:="mod", Order:=6)> Public Property modelo As Tipos.TModelo_Sintegra
        Get
            Return Variaveis.modSintegra
        End Get
        Set(value As Tipos.TModelo_Sintegra)
        End Set
    End Property

    <XmlElement(ElementName:="serie", Order:=7)> Public serie As String = Nothing
    ''' <summary>
    ''' nNFIni and nNFFin are padded to nine digits in Id but sent unpadded in their own elements.
    ''' </summary>
    <XmlElement(ElementName:="nNFIni", Order:=8)> Public nNFIni As String = Nothing
    <XmlElement(ElementName:="nNFFin", Order:=9)> Public nNFFin As String = Nothing
    <XmlElement(ElementName:="xJust", Order:=10)> Public xJust As String = Nothing
End Class
