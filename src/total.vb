''' <summary>
''' Groups the totals under the total element: nested ICMSTot, ISSQNtot, retTrib and IBSCBSTot
''' objects, followed by the vNFTot string, in Order 1 to 5. A nested object left Nothing produces
''' no element, so only the groups that are assigned appear.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("total", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class total
    '''<summary>
    ''' ICMSTot
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="ICMSTot", Order:=1)> _
    Public ICMSTot As ICMSTot

    <System.Xml.Serialization.XmlElement(ElementName:="ISSQNtot", Order:=2)> _
    Public ISSQNtot As ISSQNtot

    <System.Xml.Serialization.XmlElement(ElementName:="retTrib", Order:=3)> _
    Public retTrib As retTrib

    <System.Xml.Serialization.XmlElement(ElementName:="IBSCBSTot", Order:=4)> _
    Public IBSCBSTot As IBSCBSTot

    ''' <summary>
    ''' Valor Total da NF-e 
    ''' </summary>
    ''' <remarks>
    ''' 1-15v2
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="vNFTot", Order:=5)> _
    Public vNFTot As String = Nothing

End Class
