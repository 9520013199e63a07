''' <summary>
''' TAG: IBSCBSTot - Totais do IBS e da CBS da nota. Grupos deixados Nothing não são escritos.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("IBSCBSTot", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class IBSCBSTot
    ''' <summary>
    ''' Order fixes the element sequence. XmlSerializer requires Order on every member once any has
    ''' it, so a new field needs one too.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vBCIBSCBS", Order:=1)>
    Public vBCIBSCBS As String = Nothing
    ''' <summary>
    ''' Leaving gIBS Nothing omits its whole subtree, including the UF and Mun groups.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="gIBS", Order:=2)>
    Public gIBS As gIBSTot
    <System.Xml.Serialization.XmlElement(ElementName:="gCBS", Order:=3)>
    Public gCBS As gCBSTot
End Class

''' <summary>
''' No XmlRoot here, so the element name comes from the field that holds it in IBSCBSTot.
''' </summary>
<System.Serializable()>
Public Class gIBSTot
    <System.Xml.Serialization.XmlElement(ElementName:="gIBSUF", Order:=1)>
    Public gIBSUF As gIBSTotUF
    <System.Xml.Serialization.XmlElement(ElementName:="gIBSMun", Order:=2)>
    Public gIBSMun As gIBSTotMun
    ''' <summary>
    ''' Values are strings written verbatim, so decimal formatting such as "1.80" is up to the
    ''' caller.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vIBS", Order:=3)>
    Public vIBS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vCredPres", Order:=4)>
    Public vCredPres As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vCredPresCondSus", Order:=5)>
    Public vCredPresCondSus As String = Nothing
End Class

''' <summary>
''' gIBSTotUF and gIBSTotMun share vDif and vDevTrib as element names. Only the third element
''' differs.
''' </summary>
<System.Serializable()>
Public Class gIBSTotUF
    <System.Xml.Serialization.XmlElement(ElementName:="vDif", Order:=1)>
    Public vDif As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vDevTrib", Order:=2)>
    Public vDevTrib As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vIBSUF", Order:=3)>
    Public vIBSUF As String = Nothing
End Class

<System.Serializable()>
Public Class gIBSTotMun
    <System.Xml.Serialization.XmlElement(ElementName:="vDif", Order:=1)>
    Public vDif As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vDevTrib", Order:=2)>
    Public vDevTrib As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vIBSMun", Order:=3)>
    Public vIBSMun As String = Nothing
End Class

''' <summary>
''' gCBSTot carries the same value fields as gIBSTot, but has no UF or Mun subgroups.
''' </summary>
<System.Serializable()>
Public Class gCBSTot
    <System.Xml.Serialization.XmlElement(ElementName:="vDif", Order:=1)>
    Public vDif As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vDevTrib", Order:=2)>
    Public vDevTrib As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vCBS", Order:=3)>
    Public vCBS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vCredPres", Order:=4)>
    Public vCredPres As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vCredPresCondSus", Order:=5)>
    Public vCredPresCondSus As String = Nothing
End Class
