Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Serialized as the enviNFe root in the portalfiscal NFe namespace, with versao as an attribute
''' and idLote, indSinc and NFe written in that Order; it overrides Executar to send the batch and
''' Montar_XML to wrap the result.
''' </summary>
<XmlType("prineTor.enviNFe"), XmlRoot("enviNFe", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False), [Serializable]()> _
Public Class enviNFe
    Inherits Executar_WS

    ''' <summary>
    ''' Shared, so every enviNFe instance, the NFe setter and Executar use one Util and the same
    ''' Validacoes state.
    ''' </summary>
    Public Shared Util As New Util

    <XmlAttribute("versao")> _
    Public versao As String = Nothing

    Public Shared Retorno_Simplificado As String

    <XmlElement(ElementName:="idLote", Order:=1)> _
    Public idLote As String

    <XmlElement(ElementName:="indSinc", Order:=2)> _
    Public indSinc As Tipos.TindSinc

    Private _NFe As NFe = Nothing

    Private Cabecalho As Object
    Private Servico As Object
    ''' <summary>
    ''' Shared, so there is one reply for all instances, overwritten by each call to Executar before
    ''' it is handed to Util.Ler_Retorno.
    ''' </summary>
    Public Shared Retorno As XmlNode

    <XmlElement(ElementName:="NFe", Order:=3)> _
    Public Property NFe() As NFe
        Get
            Return _NFe
        End Get
        Set(value As NFe)
            _NFe = value
            ' Assigning the note has a side effect: the value is stored first so that
            ' Util.Gerar_Chave_NFe works on the new _NFe. This also runs when XmlSerializer fills
            ' the property.
            Util.Gerar_Chave_NFe(_NFe)
        End Set
    End Property

    ''' <summary>
    ''' Accepts a server certificate only when SslPolicyErrors reports no error; Executar installs a
    ''' lambda with the same test.
    ''' </summary>
    Private Shared Function ValidacaoCertificado(sender As Object, cert As X509Certificate, chain As X509Chain, erro As System.Net.Security.SslPolicyErrors) As Boolean
        Return erro = System.Net.Security.SslPolicyErrors.None
    End Function

    Public Overrides Sub Executar(XML As XmlDocument)

        ' Any exception is wrapped and added to Falha_Excessoes instead of being rethrown. The
        ' whole send is skipped when Falha_Validacoes_XML is not empty.
        Try
            If Util.Validacoes.Falha_Validacoes_XML = "" Then

                'Versao 4.00
                If versao = "4.00" Then
                    ' Servico is typed Object, so Url, SoapVersion and the operation calls below
                    ' are all late-bound. For 4.00 the endpoint comes from GetWebServiceNFCe4 with
                    ' the key "NfeAutorizacao" and uses SOAP 1.2.
                    Servico = New NfeAutorizacao4.NFeAutorizacao4()
                    Servico.SoapVersion = SoapProtocolVersion.Soap12
                    Servico.Url = Util.GetWebServiceNFCe4("NfeAutorizacao")
                End If

                ' Taken before any reload, so every branch except PR sends the caller's original
                ' root element.
                Dim Nodulo As XmlNode = XML.DocumentElement
                'Versao 3.10
                If versao <> "4.00" Then
                    ' Outside 4.00 the SOAP header carries the UF code and the data version read
                    ' from the note itself.
                    Cabecalho.cUF = NFe.infNFe.ide.cUF
                    Cabecalho.versaoDados = NFe.infNFe.versao
                    Servico.nfeCabecMsgValue = Cabecalho
                End If

                ' The client certificate is attached to the proxy for the TLS handshake.
                Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

                ' ServicePointManager settings are process-wide, so they affect every later HTTP
                ' connection, not only this call.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                ServicePointManager.ServerCertificateValidationCallback = Function(se, cert, chain, sslerror) sslerror = System.Net.Security.SslPolicyErrors.None
                ServicePointManager.Expect100Continue = True

                If versao <> "4.00" Then
                    ' Before 4.00, model NFe always uses nfeRecepcaoLote2; any other model picks
                    ' the operation by UF, with unlisted UFs falling back to nfeRecepcaoLote2.
                    If NFe.infNFe.ide.modelo = Tipos.TModelo_Sintegra.NFe Then
                        Retorno = Servico.nfeRecepcaoLote2(Nodulo)
                    Else
                        Select Case Variaveis.UF
                            Case "AL", "AP", "BA", "DF", "GO", "MT", "MS", "PA", "RJ", "RN", "RO", "RS", "SE", "PE", "ES", "PB", "MG"
                                Retorno = Servico.nfeAutorizacaoLote(Nodulo)
                            Case "PR"
                                ' For PR the text of the document is rewritten so that each tag
                                ' starting with "<NFe" carries the namespace declaration, for
                                ' example "<NFe>" becomes "<NFe xmlns=...>". The document is then
                                ' reloaded, and the new root is sent instead of Nodulo.
                                XML.LoadXml(XML.OuterXml.Replace("<NFe", "<NFe xmlns=""http://www.portalfiscal.inf.br/nfe"""))
                                Retorno = Servico.nfeAutorizacaoLote(XML.DocumentElement)
                            Case Else
                                Retorno = Servico.nfeRecepcaoLote2(Nodulo)
                        End Select
                    End If
                Else
                    Select Case Variaveis.UF
                        Case "PR"
                            XML.LoadXml(XML.OuterXml.Replace("<NFe", "<NFe xmlns=""http://www.portalfiscal.inf.br/nfe"""))
                            Retorno = Servico.nfeAutorizacaoLote(XML.DocumentElement)
                        Case Else
                            Retorno = Servico.nfeAutorizacaoLote(Nodulo)
                    End Select
                End If

                ' Reached only when the web service call returned without throwing.
                Util.Ler_Retorno(Retorno)
            End If
        Catch ex As Exception
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after a successful request with a reply. The first NFe child of the root is
    ''' deep-copied with ImportNode before LoadXml discards the old content. The last child of the
    ''' reply becomes the protocol, giving &lt;nfeProc versao="4.00"
    ''' ...&gt;&lt;NFe/&gt;&lt;protNFe/&gt;&lt;/nfeProc&gt; for versao 4.00. The Util parameter
    ''' hides the shared field.
    ''' </summary>
    Public Overrides Sub Montar_XML(ByRef XML As XmlDocument, XML_Retorno As XmlElement, Util As Util)
        If Util.Validacoes.Sucesso_Solicitacao AndAlso Util.Validacoes.Xml_Retorno IsNot Nothing Then
            Dim NFe As XmlNode = XML.ImportNode(XML.DocumentElement.Item("NFe"), True)
            Dim Protocolo As XmlElement = Util.Validacoes.Xml_Retorno.LastChild
            XML.LoadXml("<nfeProc versao=""" & Me.versao & """ xmlns=""http://www.portalfiscal.inf.br/nfe"">" & NFe.OuterXml & Protocolo.OuterXml & "</nfeProc>")
        End If
    End Sub
End Class

<XmlRoot("NFe", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe"), [Serializable]()> _
Public Class NFe
    ''' <summary>
    ''' Tag raiz da NF-e
    ''' </summary>
    <XmlElement(ElementName:="infNFe", Order:=1)> _
    Public infNFe As infNFe

End Class

''' <summary>
''' ISSQN service totals in a fixed element order from 1 to 21. Every value is a string defaulting
''' to Nothing, and XmlSerializer omits null fields, so only the fields that are set appear.
''' </summary>
<XmlRoot("ISSQNtot", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False), [Serializable]()> _
Public Class ISSQNtot
    Private Util As New Util

    <XmlElement(ElementName:="vServ", Order:=1)> _
    Public vServ As String = Nothing

    <XmlElement(ElementName:="vBC", Order:=2)> _
    Public vBC As String = Nothing

    <XmlElement(ElementName:="vISS", Order:=3)> _
    Public vISS As String = Nothing

    <XmlElement(ElementName:="vPIS", Order:=4)> _
    Public vPIS As String = Nothing

    <XmlElement(ElementName:="vCOFINS", Order:=5)> _
    Public vCOFINS As String = Nothing

    <XmlElement(ElementName:="dCompet", Order:=6)> _
    Public dCompet As String = Nothing

    <XmlElement(ElementName:="vDeducao", Order:=7)> _
    Public vDeducao As String = Nothing

    <XmlElement(ElementName:="vINSS", Order:=8)> _
    Public vINSS As String = Nothing

    <XmlElement(ElementName:="vIR", Order:=9)> _
    Public vIR As String = Nothing

    <XmlElement(ElementName:="vCSLL", Order:=10)> _
    Public vCSLL As String = Nothing

    <XmlElement(ElementName:="vOutro", Order:=11)> _
    Public vOutro As String = Nothing

    <XmlElement(ElementName:="vDescIncond", Order:=12)> _
    Public vDescIncond As String = Nothing

    <XmlElement(ElementName:="vDescCond", Order:=13)> _
    Public vDescCond As String = Nothing

    <XmlElement(ElementName:="indISSRet", Order:=14)> _
    Public indISSRet As String = Nothing

    <XmlElement(ElementName:="indISS", Order:=15)> _
    Public indISS As String = Nothing

    <XmlElement(ElementName:="cServico", Order:=16)> _
    Public cServico As String = Nothing

    <XmlElement(ElementName:="cMun", Order:=17)> _
    Public cMun As String = Nothing

    <XmlElement(ElementName:="cPais", Order:=18)> _
    Public cPais As String = Nothing

    <XmlElement(ElementName:="nProcesso", Order:=19)> _
    Public nProcesso As String = Nothing

    <XmlElement(ElementName:="cRegTrib", Order:=20)> _
    Public cRegTrib As String = Nothing

    <XmlElement(ElementName:="indIncentivo", Order:=21)> _
    Public indIncentivo As String = Nothing

End Class

''' <summary>
''' _Util is used only to record deserialization failures; the parameterless constructor leaves it
''' Nothing.
''' </summary>
Public Class Serializar

    Private _Util As Util

    Public Sub New()

    End Sub

    Public Sub New(Util As Util)
        _Util = Util
    End Sub

    ''' <summary>
    ''' Mapping the empty prefix to the NFe namespace writes elements without a prefix. The writer
    ''' must be flushed before rewinding, or the buffered bytes would be missing when Load reads the
    ''' stream and its encoding declaration.
    ''' </summary>
    Public Function Serializar_Objeto(tipo_objeto As Object) As XmlDocument
        Dim xmlDoc As New XmlDocument()
        Dim nms As New XmlSerializerNamespaces()
        nms.Add("", "http://www.portalfiscal.inf.br/nfe")
        Using stream As New IO.MemoryStream
            Using writer As New IO.StreamWriter(stream)
                Dim serializer As New XmlSerializer(tipo_objeto.GetType)
                serializer.Serialize(writer, tipo_objeto, nms)
                writer.Flush()
                stream.Seek(0, System.IO.SeekOrigin.Begin)
                ' Necessário para codificação
                xmlDoc.Load(stream)
            End Using
        End Using
        Return xmlDoc
    End Function

    ''' <summary>
    ''' Retorno selects the target type by root name. A name outside the eight listed leaves saida
    ''' as a plain Object. On failure the freshly allocated, still empty instance is returned.
    ''' </summary>
    Public Function Deserializar_Objeto(st As IO.MemoryStream, Retorno As String) As Object
        Dim sr As IO.StreamReader = Nothing
        Dim o As New Object
        Dim saida As New Object
        Try
            ' se existir, cria o objeto stream *original*
            sr = New IO.StreamReader(st)

            ' aloca objeto
            If Retorno = "retCancNFe" Then : saida = New TRetCancNFe : End If
            If Retorno = "retConsCad" Then : saida = New TRetConsCad : End If
            If Retorno = "retConsReciNFe" Then : saida = New TRetConsReciNFe : End If
            If Retorno = "retConsStatServ" Then : saida = New TRetConsStatServ : End If
            If Retorno = "retConsSitNFe" Then : saida = New TRetConsSitNFe : End If
            If Retorno = "retEnviNFe" Then : saida = New TRetEnviNFe : End If
            If Retorno = "retInutNFe" Then : saida = New TRetInutNFe : End If
            If Retorno = "retEnvEvento" Then : saida = New TRetEnvEvento : End If


            ' cria o *Serializer* indicando que a classe de retorno é *FORTE*
            Dim ser As New XmlSerializer(saida.GetType)

            ' deserializa o objeto
            Dim xrd As New XmlTextReader(sr)
            ' With no resolver, external resources such as DTDs referenced by the reply are not
            ' fetched.
            xrd.XmlResolver = Nothing

            ' le o objeto
            o = ser.Deserialize(xrd)

            saida = o

            ' libera objetos
            xrd.Close()
            xrd = Nothing

            sr.Close()
            sr = Nothing

            o = Nothing
        Catch ex As Exception
            ' The nested Try drops any error raised during cleanup or logging, including the case
            ' where _Util is Nothing.
            Try
                sr.Close()
                sr = Nothing
                ' desaloca objetos
                o = Nothing
                _Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, ex))
            Catch

            End Try
        End Try
        Return saida
    End Function

End Class
