Imports System.Xml

''' <summary>retConsStatServ: só a situação do serviço.</summary>
Public Class Retorno_Status
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, ".", "")
    End Sub
End Class

''' <summary>retEnviNFe: situação do lote e protocolo da NF-e (envio síncrono).</summary>
Public Class Retorno_Envio
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, ".", "*[local-name()='protNFe']/*[local-name()='infProt']")
    End Sub
End Class

''' <summary>retConsReciNFe: situação do recibo e protocolo da NF-e.</summary>
Public Class Retorno_Recibo
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, ".", "*[local-name()='protNFe']/*[local-name()='infProt']")
    End Sub
End Class

''' <summary>retConsSitNFe: situação da NF-e e seu protocolo.</summary>
Public Class Retorno_Situacao
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, ".", "*[local-name()='protNFe']/*[local-name()='infProt']")
    End Sub
End Class

''' <summary>retEnvEvento: situação do lote e do primeiro evento (retEvento/infEvento).</summary>
Public Class Retorno_Evento
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, ".", "*[local-name()='retEvento']/*[local-name()='infEvento']")
    End Sub
End Class

''' <summary>retInutNFe: a situação está em infInut, que é também o protocolo.</summary>
Public Class Retorno_Inutilizacao
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, "*[local-name()='infInut']", "*[local-name()='infInut']")
    End Sub
End Class

''' <summary>retDistDFeInt: situação da distribuição; os documentos ficam em loteDistDFeInt.</summary>
Public Class Retorno_DownloadNFe
    Inherits Retorno_WS
    Public Overrides Sub Executar(Node As XmlNode, Validacoes As Validacoes)
        Preencher(Node, Validacoes, ".", "")
    End Sub
End Class
