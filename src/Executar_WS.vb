' Abstract pair of XML steps; Montar_XML gets the document ByRef, so an override may replace it.
Imports System.Xml

Public MustInherit Class Executar_WS

    Public MustOverride Sub Executar(ByVal XML As XmlDocument)

    Public MustOverride Sub Montar_XML(ByRef XML As XmlDocument, ByVal XML_Retorno As XmlElement, ByVal Util As Util)

End Class
