''' <summary>
''' TAG: cobr - Grupo Cobrança: fatura e duplicatas. Grupos deixados Nothing não são escritos.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("cobr", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class cobr
    <System.Xml.Serialization.XmlElement(ElementName:="fat", Order:=1)>
    Public fat As fat

    <System.Xml.Serialization.XmlElement(ElementName:="dup", Order:=2)>
    Public dup As List(Of dup)
End Class
