<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("pag", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class pag
    <System.Xml.Serialization.XmlElement(ElementName:="tPag", Order:=1)> _
    Public tPag As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vPag", Order:=2)> _
    Public vPag As String = Nothing

    ''' <summary>
    ''' card defaults to Nothing, and then no card element is written between vPag and vTroco.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="card", Order:=3)> _
    Public card As card

    <System.Xml.Serialization.XmlElement(ElementName:="vTroco", Order:=4)> _
    Public vTroco As String = Nothing

End Class
