Imports System.Xml

''' <summary>
''' Base for handlers that read one reply node from a web service.
''' </summary>
Public MustInherit Class Retorno_WS

    Public MustOverride Sub Executar(Node As XmlNode, Validacoes As Validacoes)

End Class
