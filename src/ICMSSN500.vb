' Models the ICMSSN500 group of the NF-e XML with thirteen string elements: orig and CSOSN, then
' vBCSTRet, pST, vICMSSubstituto and vICMSSTRet, the three FCPSTRet fields and the four Efet
' fields. Executar copies each non-null value from an ICMS_Dados and then assigns this instance to
' the target's ICMSSN500 member. Unset fields stay Nothing and no element is written for them.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMSSN500", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMSSN500
    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <XmlElement(ElementName:="orig", Order:=1)>
    Public orig As String = Nothing
    <XmlElement(ElementName:="CSOSN", Order:=2)>
    Public CSOSN As String = Nothing
    <XmlElement(ElementName:="vBCSTRet", Order:=3)>
    Public vBCSTRet As String = Nothing
    <XmlElement(ElementName:="pST", Order:=4)>
    Public pST As String = Nothing
    <XmlElement(ElementName:="vICMSSubstituto", Order:=5)>
    Public vICMSSubstituto As String = Nothing
    <XmlElement(ElementName:="vICMSSTRet", Order:=6)>
    Public vICMSSTRet As String = Nothing
    <XmlElement(ElementName:="vBCFCPSTRet", Order:=7)>
    Public vBCFCPSTRet As String = Nothing
    <XmlElement(ElementName:="pFCPSTRet", Order:=8)>
    Public pFCPSTRet As String = Nothing
    <XmlElement(ElementName:="vFCPSTRet", Order:=9)>
    Public vFCPSTRet As String = Nothing
    <XmlElement(ElementName:="pRedBCEfet", Order:=10)>
    Public pRedBCEfet As String = Nothing
    <XmlElement(ElementName:="vBCEfet", Order:=11)>
    Public vBCEfet As String = Nothing
    <XmlElement(ElementName:="pICMSEfet", Order:=12)>
    Public pICMSEfet As String = Nothing
    <XmlElement(ElementName:="vICMSEfet", Order:=13)>
    Public vICMSEfet As String = Nothing
    ''' <summary>
    ''' No gate flag is checked here; whether a value is present in the input is all that decides
    ''' which elements appear.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        If _ICMS_Dados.CSOSN IsNot Nothing Then CSOSN = _ICMS_Dados.CSOSN
        If _ICMS_Dados.vBCSTRet IsNot Nothing Then vBCSTRet = _ICMS_Dados.vBCSTRet
        If _ICMS_Dados.pST IsNot Nothing Then pST = _ICMS_Dados.pST
        If _ICMS_Dados.vICMSSTRet IsNot Nothing Then vICMSSTRet = _ICMS_Dados.vICMSSTRet
        If _ICMS_Dados.vBCFCPSTRet IsNot Nothing Then vBCFCPSTRet = _ICMS_Dados.vBCFCPSTRet
        If _ICMS_Dados.pFCPSTRet IsNot Nothing Then pFCPSTRet = _ICMS_Dados.pFCPSTRet
        If _ICMS_Dados.vFCPSTRet IsNot Nothing Then vFCPSTRet = _ICMS_Dados.vFCPSTRet
        If _ICMS_Dados.pRedBCEfet IsNot Nothing Then pRedBCEfet = _ICMS_Dados.pRedBCEfet
        If _ICMS_Dados.vBCEfet IsNot Nothing Then vBCEfet = _ICMS_Dados.vBCEfet
        If _ICMS_Dados.pICMSEfet IsNot Nothing Then pICMSEfet = _ICMS_Dados.pICMSEfet
        If _ICMS_Dados.vICMSEfet IsNot Nothing Then vICMSEfet = _ICMS_Dados.vICMSEfet
        ' Copied last but written fifth: XmlSerializer follows the Order attributes, not
        ' assignment order, so vICMSSubstituto still sits between pST and vICMSSTRet in the XML.
        If _ICMS_Dados.vICMSSubstituto IsNot Nothing Then vICMSSubstituto = _ICMS_Dados.vICMSSubstituto
        ' Late-bound; the target needs a settable ICMSSN500 member and keeps a reference to this
        ' instance.
        Objeto.ICMSSN500 = Me
    End Sub
End Class
