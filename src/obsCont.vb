' Maps one obsCont element: xCampo becomes an XML attribute on the element and xTexto its single
' child element, both as plain text.
Imports System
Imports System.Xml.Serialization
Imports System.Xml.Schema

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("obsCont", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Public Class ObsCont
    <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="xCampo")> _
    Public xCampo As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="xTexto", Order:=1)> _
    Public xTexto As String = Nothing

End Class
