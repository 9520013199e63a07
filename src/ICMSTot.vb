' Carries the invoice-level totals as strings, with no logic of its own. Callers set the fields,
' and XmlSerializer writes each one that is not Nothing in the Order given, from vBC through
' vTotTrib.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("ICMSTot", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class ICMSTot
    Private Util As New Util
    ''' <summary>
    ''' The values are strings, so number formatting is up to the caller; whatever text is assigned
    ''' appears verbatim in the element.
    ''' </summary>
    <XmlElement(Order:=1, ElementName:="vBC")> Public vBC As String = Nothing
    <XmlElement(Order:=2, ElementName:="vICMS")> Public vICMS As String = Nothing
    <XmlElement(Order:=3, ElementName:="vICMSDeson")> Public vICMSDeson As String = Nothing
    <XmlElement(Order:=4, ElementName:="vFCP")> Public vFCP As String = Nothing
    <XmlElement(Order:=5, ElementName:="vBCST")> Public vBCST As String = Nothing
    <XmlElement(Order:=6, ElementName:="vST")> Public vST As String = Nothing
    <XmlElement(Order:=7, ElementName:="vFCPST")> Public vFCPST As String = Nothing
    <XmlElement(Order:=8, ElementName:="vFCPSTRet")> Public vFCPSTRet As String = Nothing
    ''' <summary>
    ''' Fields left Nothing, such as this group when it is unused, are omitted from the XML rather
    ''' than written as zero.
    ''' </summary>
    <XmlElement(Order:=9, ElementName:="qBCMono")> Public qBCMono As String = Nothing
    <XmlElement(Order:=10, ElementName:="vICMSMono")> Public vICMSMono As String = Nothing
    <XmlElement(Order:=11, ElementName:="vICMSMonoReten")> Public vICMSMonoReten As String = Nothing
    <XmlElement(Order:=12, ElementName:="qBCMonoRet")> Public qBCMonoRet As String = Nothing
    <XmlElement(Order:=13, ElementName:="vICMSMonoRet")> Public vICMSMonoRet As String = Nothing
    <XmlElement(Order:=14, ElementName:="vProd")> Public vProd As String = Nothing
    <XmlElement(Order:=15, ElementName:="vFrete")> Public vFrete As String = Nothing
    <XmlElement(Order:=16, ElementName:="vSeg")> Public vSeg As String = Nothing
    <XmlElement(Order:=17, ElementName:="vDesc")> Public vDesc As String = Nothing
    <XmlElement(Order:=18, ElementName:="vII")> Public vII As String = Nothing
    <XmlElement(Order:=19, ElementName:="vIPI")> Public vIPI As String = Nothing
    <XmlElement(Order:=20, ElementName:="vIPIDevol")> Public vIPIDevol As String = Nothing
    <XmlElement(Order:=21, ElementName:="vPIS")> Public vPIS As String = Nothing
    <XmlElement(Order:=22, ElementName:="vCOFINS")> Public vCOFINS As String = Nothing
    <XmlElement(Order:=23, ElementName:="vOutro")> Public vOutro As String = Nothing
    ''' <summary>
    ''' Order values set the element sequence in the output. A new total needs an Order that places
    ''' it at the right position, and the values after it must be shifted to keep the sequence
    ''' unique and increasing.
    ''' </summary>
    <XmlElement(Order:=24, ElementName:="vNF")> Public vNF As String = Nothing
    <XmlElement(Order:=25, ElementName:="vTotTrib")> Public vTotTrib As String = Nothing
End Class
