Imports System.Xml.Serialization

''' <summary>
''' Builds the consSitNFe request (tpAmb, xServ and the access key chNFe), sends it to the
''' protocol-status service and passes the reply to Util.Ler_Retorno. Executar first picks a proxy
''' from versao, the model and the state code. PR always gets its own proxy. Other states get an NFe
''' or NFCe proxy for versions before "4.00", and a shared 4.00 proxy otherwise. Only the pre-4.00
''' path attaches a cUF/versaoDados header. The "4.00" path also changes process-wide
''' ServicePointManager settings before calling. Montar_XML then combines the request and the
''' reply's last child under nfeProc.
''' </summary>
<System.Serializable(), _
XmlRoot("consSitNFe", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class consSitNFe
    Inherits Executar_WS

    Public Shared Retorno_Simplificado As String
    Public Shared Retorno As System.Xml.XmlNode
    Public Shared Util As New Util

    Private Cabecalho As Object
    Private Servico As Object

    <XmlAttribute(AttributeName:="versao")> _
    Public versao As String = Nothing

    <XmlElement(ElementName:="tpAmb", Order:=1)>
    Public Property tpAmb As Tipos.TAmbiente
        Get
            Return Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)
        End Set
    End Property

    <XmlElement(ElementName:="xServ", Order:=2)>
    Public xServ As String = "CONSULTAR"

    <XmlElement(ElementName:="chNFe", Order:=3)>
    Public chNFe As String = ""

    Public Overrides Sub Executar(XML As System.Xml.XmlDocument)
        Try
            If versao <> "4.00" Then
                If Variaveis.modSintegra = Tipos.TModelo_Sintegra.NFe Then
                    ' PR uses the same proxy class for both NFe and NFCe, so only the other states
                    ' depend on the model.
                    If Variaveis.UF = "PR" Then
                        Cabecalho = New NFeConsulta3PR.nfeCabecMsg
                        Servico = New NFeConsulta3PR.NfeConsulta3
                    Else
                        Cabecalho = New nfeConsultaNF2.nfeCabecMsg
                        Servico = New nfeConsultaNF2.NfeConsulta2
                    End If
                Else
                    If Variaveis.UF = "PR" Then
                        Cabecalho = New NFeConsulta3PR.nfeCabecMsg
                        Servico = New NFeConsulta3PR.NfeConsulta3
                    Else
                        Cabecalho = New nfceConsultaNF2.nfeCabecMsg
                        Servico = New nfceConsultaNF2.NfeConsulta2
                    End If
                End If

                Servico.Url = Util.Get_URL("NfeConsultaProtocolo")
            Else
                If Variaveis.UF = "PR" Then
                    Servico = New NFCeConsultaProtocolo4PR.NFeConsultaProtocolo4
                Else
                    Servico = New NfeConsulta4.NFeConsultaProtocolo4
                End If

                ' Sets TLS 1.2 as the only protocol for every later connection in the process, not
                ' just this call.
                Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                ' The 4.00 proxies are switched to SOAP 1.2.
                Servico.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12

                Servico.Url = Util.GetWebServiceNFCe4("NfeConsultaProtocolo")
            End If

            ' Exits without calling the service when validation text is present, leaving Retorno
            ' unchanged.
            If Util.Validacoes.Falha_Validacoes_XML <> "" Then Exit Sub

            Dim _XML As Xml.XmlNode = XML.DocumentElement

            If versao <> "4.00" Then
                Cabecalho.cUF = Util.UF_N(Variaveis.UF, False)
                Cabecalho.versaoDados = versao

                Servico.nfeCabecMsgValue = Cabecalho
            End If

            Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

            If versao <> "4.00" Then
                ' The PR proxy exposes the call as nfeConsultaNF and the others as nfeConsultaNF2,
                ' so this branch must match the proxy chosen above.
                If Variaveis.UF = "PR" Then
                    Retorno = Servico.nfeConsultaNF(_XML)
                Else
                    Retorno = Servico.nfeConsultaNF2(_XML)
                End If
            Else
                Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                ' Replaces any earlier process-wide callback. A server certificate is accepted
                ' only when SslPolicyErrors is None.
                Net.ServicePointManager.ServerCertificateValidationCallback = Function(ByVal se As Object, cert As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslerror As System.Net.Security.SslPolicyErrors) sslerror = System.Net.Security.SslPolicyErrors.None
                Net.ServicePointManager.Expect100Continue = True
                Retorno = Servico.nfeConsultaNF(_XML)
            End If

            ' Removes the reply's last child when that child's Name is a line feed. With no
            ' children, Item(-1) returns Nothing, the Name access throws, and the Catch block
            ' handles it.
            If Retorno.ChildNodes.Item(Retorno.ChildNodes.Count - 1).Name = vbLf Then Retorno.RemoveChild(Retorno.LastChild)
            Util.Ler_Retorno(Retorno)

        Catch ex As Exception
            ' Failures are logged in Falha_Excessoes rather than rethrown.
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, ex))
        End Try
    End Sub

    Public Overrides Sub Montar_XML(ByRef XML As System.Xml.XmlDocument, XML_Retorno As System.Xml.XmlElement, Util As Util)
        If Util.Validacoes.Sucesso_Solicitacao AndAlso (Util.Validacoes.Xml_Retorno IsNot Nothing) Then
            ' A deep copy of the request root is taken. Its OuterXml is read before LoadXml
            ' overwrites the same document.
            Dim nodSolicitacao As Xml.XmlNode = XML.ImportNode(XML.DocumentElement, True)
            Dim nodResultado As Xml.XmlElement = Util.Validacoes.Xml_Retorno.LastChild
            ' Produces <nfeProc> holding the consSitNFe request followed by the reply's final
            ' element.
            XML.LoadXml("<nfeProc>" & nodSolicitacao.OuterXml & nodResultado.OuterXml & "</nfeProc>")
        End If
    End Sub

End Class
