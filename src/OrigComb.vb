''' <summary>
''' TAG: origComb - Origem do combustível: indicador de importação, UF de origem e percentual.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("origComb", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class OrigComb
    <System.Xml.Serialization.XmlElement(ElementName:="indImport", Order:=1)>
    Public indImport As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="cUFOrig", Order:=2)>
    Public cUFOrig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pOrig", Order:=3)>
    Public pOrig As String = Nothing
End Class
