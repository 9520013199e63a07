''' <summary>
''' TAG: II - Grupo Imposto de Importação. Campos deixados Nothing não são escritos.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("II", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class II
    <System.Xml.Serialization.XmlElement(ElementName:="vBC", Order:=1)>
    Public vBC As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vDespAdu", Order:=2)>
    Public vDespAdu As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vII", Order:=3)>
    Public vII As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vIOF", Order:=4)>
    Public vIOF As String = Nothing
End Class
