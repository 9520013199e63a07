Imports System.Xml.Serialization
''' <summary>
''' Withheld amounts stored as strings in Order 1 to 7. Each base and its value are set
''' independently; nothing here derives one from the other.
''' </summary>
<System.Serializable()>
<System.Xml.Serialization.XmlRootAttribute("retTrib", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class retTrib
    ''' <summary>
    ''' Util is private, and XmlSerializer writes only public members, so Util never appears in the
    ''' XML.
    ''' </summary>
    Private Util As New Util
    '''<summary>
    ''' Valor retido de PIS
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vRetPIS", Order:=1)>
    Public vRetPIS As String = Nothing

    '''<summary>
    ''' Valor retido de COFINS
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vRetCOFINS", Order:=2)>
    Public vRetCOFINS As String = Nothing

    '''<summary>
    ''' Valor retido de CSLL
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vRetCSLL", Order:=3)>
    Public vRetCSLL As String = Nothing

    '''<summary>
    ''' Base de cálculo de IRRF
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vBCIRRF", Order:=4)>
    Public vBCIRRF As String = Nothing

    '''<summary>
    ''' Valor retido de IRRF
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vIRRF", Order:=5)>
    Public vIRRF As String = Nothing

    '''<summary>
    ''' Base de cálculo de retenção previdência social
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vBCRetPrev", Order:=6)>
    Public vBCRetPrev As String = Nothing

    '''<summary>
    ''' Valor retido de retenção previdência social
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vRetPrev", Order:=7)>
    Public vRetPrev As String = Nothing
End Class
