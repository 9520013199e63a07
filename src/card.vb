''' <summary>
''' Serializes the card element of the nfe namespace, writing its four string fields in Order 1 to
''' 4; a field left Nothing is omitted from the XML.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("card", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class card
    <System.Xml.Serialization.XmlElement(ElementName:="tpIntegra", Order:=1)> _
    Public tpIntegra As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CNPJ", Order:=2)> _
    Public CNPJ As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="tBand", Order:=3)> _
    Public tBand As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="cAut", Order:=4)> _
    Public cAut As String = Nothing
End Class
