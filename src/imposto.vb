''' <summary>
''' Serializable imposto element in the portalfiscal NFe namespace, holding vTotTrib followed by the
''' ICMS, ISSQN, IPI, II, PIS, COFINS and IBSCBS members, written in Orders 1 to 8. Members left
''' Nothing are omitted by XmlSerializer.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("imposto", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class imposto

    <System.Xml.Serialization.XmlElement(ElementName:="vTotTrib", Order:=1)> _
    Public vTotTrib As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="ICMS", Order:=2)> _
    Public ICMS As ICMS
    <System.Xml.Serialization.XmlElement(ElementName:="ISSQN", Order:=3)> _
    Public ISSQN As ISSQN
    <System.Xml.Serialization.XmlElement(ElementName:="IPI", Order:=4)> _
    Public IPI As IPI
    <System.Xml.Serialization.XmlElement(ElementName:="II", Order:=5)> _
    Public II As II
    <System.Xml.Serialization.XmlElement(ElementName:="PIS", Order:=6)> _
    Public PIS As PIS
    <System.Xml.Serialization.XmlElement(ElementName:="COFINS", Order:=7)> _
    Public COFINS As COFINS
    ''' <summary>
    ''' IBSCBS is the element name written, while the field's type is IBS_CBS.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="IBSCBS", Order:=8)> _
    Public IBSCBS As IBS_CBS


End Class
