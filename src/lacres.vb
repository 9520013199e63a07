''' <summary>
''' Wraps a single nLacre string for the lacres element, which is written only when that string is
''' not Nothing.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("lacres", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class lacres
    ''' <summary>
    ''' Número dos Lacres
    ''' </summary>
    ''' <remarks>
    ''' 1-20
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nLacre", Order:=1)> _
    Public nLacre As String = Nothing
End Class
