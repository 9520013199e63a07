' Represents one invoice line: its number is written as the nItem attribute, and the product,
' taxes and vItem are written as child elements in Order.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("det", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class det
    Public Sub New()
    End Sub
    <XmlAttribute(AttributeName:="nItem")> Public nItem As String = Nothing
    <XmlElement(Order:=1, ElementName:="prod")> Public prod As prod
    <XmlElement(Order:=2, ElementName:="imposto")> Public imposto As imposto
    <XmlElement(Order:=3, ElementName:="vItem")> Public vItem As String = Nothing
End Class
