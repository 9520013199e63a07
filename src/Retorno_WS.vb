Imports System.Xml

''' <summary>
''' Base for handlers that read one reply node from a web service.
''' </summary>
Public MustInherit Class Retorno_WS

    Public MustOverride Sub Executar(Node As XmlNode, Validacoes As Validacoes)

    ''' <summary>
    ''' Replaces both results of Validacoes: the request's from the group at XPath Solicitacao and
    ''' the protocol's from the group at XPath Protocolo (no protocol when it is "" or absent).
    ''' </summary>
    Protected Sub Preencher(Node As XmlNode, Validacoes As Validacoes, Solicitacao As String, Protocolo As String)
        Validacoes.Retorno_Solicitacao = New Retorno_Solicitacao
        Validacoes.Retorno_Protocolo = New Retorno_Protocolo
        Validacoes.Retorno_Solicitacao.Ler(Node.SelectSingleNode(Solicitacao))
        If Protocolo <> "" Then Validacoes.Retorno_Protocolo.Ler(Node.SelectSingleNode(Protocolo))
    End Sub

End Class
