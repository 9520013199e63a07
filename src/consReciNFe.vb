Imports System.Xml.Serialization

''' <summary>
''' Builds the consReciNFe request from versao, tpAmb and nRec, sends it to the receipt-result web
''' service and hands the reply to Util.Ler_Retorno. Executar picks a SOAP client from versao and
''' the model in Variaveis. Versions other than "4.00" use a client whose header carries cUF and
''' versaoDados, and "4.00" uses a client without that header. Montar_XML runs afterwards and relies
''' on the Validacoes state filled from the reply.
''' </summary>
<System.Serializable(), _
XmlRoot("consReciNFe", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class consReciNFe
    Inherits Executar_WS

    Public Shared Retorno_Simplificado As String
    ''' <summary>
    ''' Shared by all instances, so it holds the reply of whichever instance ran last.
    ''' </summary>
    Public Shared Retorno As System.Xml.XmlNode
    Public Shared Util As New Util

    ''' <summary>
    ''' Typed as Object so that unrelated proxy classes fit here and their members are resolved by
    ''' name at run time.
    ''' </summary>
    Private Cabecalho As Object
    Private Servico As Object

    <XmlAttribute(AttributeName:="versao")> _
    Public versao As String = Nothing

    <XmlElement(ElementName:="tpAmb", Order:=1)>
    Public Property tpAmb As Tipos.TAmbiente
        Get
            ' The serialized value always comes from Variaveis.tpAmb. The empty setter only lets
            ' XmlSerializer treat this as a read-write property.
            Return Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)
        End Set
    End Property

    <XmlElement(ElementName:="nRec", Order:=2)>
    Public nRec As String = Nothing

    Public Overrides Sub Executar(XML As System.Xml.XmlDocument)
        Try
            ' Nothing, or any text other than exactly "4.00", takes the older header-based path.
            If versao <> "4.00" Then
                If Variaveis.modSintegra = Tipos.TModelo_Sintegra.NFe Then
                    Cabecalho = New nfeRetRecepcao2.nfeCabecMsg
                    Servico = New nfeRetRecepcao2.NfeRetRecepcao2
                Else
                    Cabecalho = New nfceRetRecepcaoLote2.nfeCabecMsg
                    Servico = New nfceRetRecepcaoLote2.NfeRetAutorizacao
                End If

                Servico.Url = Util.Get_URL("NfeRetRecepcao")
            Else
                Servico = New NfeRetAutorizacao4.NFeRetAutorizacao4
                Servico.Url = Util.GetWebServiceNFCe4("NfeRetAutorizacao")
            End If

            ' Exits before sending anything when validation text is present, so Retorno keeps its
            ' previous value.
            If Util.Validacoes.Falha_Validacoes_XML <> "" Then Exit Sub

            Dim _XML As Xml.XmlNode = XML.DocumentElement

            If versao <> "4.00" Then
                Cabecalho.cUF = Util.UF_N(Variaveis.UF, False)
                Cabecalho.versaoDados = versao

                Servico.nfeCabecMsgValue = Cabecalho
            End If

            Servico.ClientCertificates.Add(Variaveis.Certificado_Digital)

            If versao <> "4.00" Then
                If Variaveis.modSintegra = Tipos.TModelo_Sintegra.NFe Then
                    Retorno = Servico.nfeRetRecepcao2(_XML)
                Else
                    Retorno = Servico.nfeRetAutorizacaoLote(_XML)
                End If
            Else
                Retorno = Servico.nfeRetAutorizacaoLote(_XML)
            End If

            Util.Ler_Retorno(Retorno)

        Catch ex As Exception
            ' The error is logged, not rethrown, so callers must check Falha_Excessoes.
            Util.Validacoes.Falha_Excessoes.Add(New Exception("Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, ex))
        End Try
    End Sub

    Public Overrides Sub Montar_XML(ByRef XML As System.Xml.XmlDocument, XML_Retorno As System.Xml.XmlElement, Util As Util)
        If Util.Validacoes.Sucesso_Solicitacao AndAlso (Util.Validacoes.Xml_Retorno IsNot Nothing) Then
            ' The request root's markup is read while the string is built, before LoadXml replaces
            ' the document. The result is <nfeProc> wrapping the request followed by the reply's
            ' last child.
            Dim nodSolicitacao As Xml.XmlNode = XML.ImportNode(XML.DocumentElement, True)
            Dim nodResultado As Xml.XmlElement = Util.Validacoes.Xml_Retorno.LastChild
            XML.LoadXml("<nfeProc>" & nodSolicitacao.OuterXml & nodResultado.OuterXml & "</nfeProc>")
        End If
    End Sub

End Class
