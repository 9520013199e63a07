Imports System.Xml

''' <summary>
''' Situação da solicitação: cStat e xMotivo do próprio retorno do web service.
''' </summary>
Public Class Retorno_Solicitacao
    Implements IRetorno

    Public cStat As String = ""
    Public xMotivo As String = ""
    Public Mensagem_Retorno As String = ""

    Public Function Montar_Mensagem_Retorno(ByVal cStat As String, ByVal xMotivo As String) As String Implements IRetorno.Montar_Mensagem_Retorno
        Return cStat & " - " & xMotivo
    End Function

    ''' <summary>
    ''' Lê cStat e xMotivo dos filhos diretos do grupo; um grupo Nothing deixa tudo vazio.
    ''' </summary>
    Public Sub Ler(Grupo As XmlNode)
        If Grupo Is Nothing Then Exit Sub
        For Each Filho As XmlNode In Grupo.ChildNodes
            If Filho.LocalName = "cStat" Then cStat = Filho.InnerText
            If Filho.LocalName = "xMotivo" Then xMotivo = Filho.InnerText
        Next
        Mensagem_Retorno = Montar_Mensagem_Retorno(cStat, xMotivo)
    End Sub

End Class

''' <summary>
''' Situação do protocolo: cStat e xMotivo do protocolo da NF-e, do evento ou da inutilização.
''' </summary>
Public Class Retorno_Protocolo
    Inherits Retorno_Solicitacao
End Class
