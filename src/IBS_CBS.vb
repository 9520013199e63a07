''' <summary>
''' TAG: IBSCBS - Grupo IBS e CBS do item: CST, classificação tributária e os valores em gIBSCBS.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("IBSCBS", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class IBS_CBS
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=1)>
    Public CST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="cClassTrib", Order:=2)>
    Public cClassTrib As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="gIBSCBS", Order:=3)>
    Public gIBSCBS As gIBS_CBS
End Class
