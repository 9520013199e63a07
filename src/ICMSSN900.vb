' Models the ICMSSN900 group of the NF-e XML with eighteen string elements in Order sequence: orig
' and CSOSN, modBC through vICMS, the ST fields, the FCPST trio, and pCredSN with vCredICMSSN.
' Executar copies non-null values from an ICMS_Dados, but copies the FCPST trio only when
' calcularSituacaoTributaria is true. It finally assigns this instance to the target's ICMSSN900
' member. Fields left Nothing produce no element.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMSSN900", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMSSN900
    Inherits Gerar_ICMS

    ''' <summary>
    ''' Private and Shared, so XmlSerializer leaves it out of the XML.
    ''' </summary>
    Private Shared Gerar_ICMS As Gerar_ICMS

    <XmlElement(ElementName:="orig", Order:=1)>
    Public orig As String = Nothing
    <XmlElement(ElementName:="CSOSN", Order:=2)>
    Public CSOSN As String = Nothing
    <XmlElement(ElementName:="modBC", Order:=3)>
    Public modBC As String = Nothing
    <XmlElement(ElementName:="vBC", Order:=4)>
    Public vBC As String = Nothing
    <XmlElement(ElementName:="pRedBC", Order:=5)>
    Public pRedBC As String = Nothing
    <XmlElement(ElementName:="pICMS", Order:=6)>
    Public pICMS As String = Nothing
    <XmlElement(ElementName:="vICMS", Order:=7)>
    Public vICMS As String = Nothing
    <XmlElement(ElementName:="modBCST", Order:=8)>
    Public modBCST As String = Nothing
    <XmlElement(ElementName:="pMVAST", Order:=9)>
    Public pMVAST As String = Nothing
    <XmlElement(ElementName:="pRedBCST", Order:=10)>
    Public pRedBCST As String = Nothing
    <XmlElement(ElementName:="vBCST", Order:=11)>
    Public vBCST As String = Nothing
    <XmlElement(ElementName:="pICMSST", Order:=12)>
    Public pICMSST As String = Nothing
    <XmlElement(ElementName:="vICMSST", Order:=13)>
    Public vICMSST As String = Nothing
    <XmlElement(ElementName:="vBCFCPST", Order:=14)>
    Public vBCFCPST As String = Nothing
    <XmlElement(ElementName:="pFCPST", Order:=15)>
    Public pFCPST As String = Nothing
    <XmlElement(ElementName:="vFCPST", Order:=16)>
    Public vFCPST As String = Nothing
    <XmlElement(ElementName:="pCredSN", Order:=17)>
    Public pCredSN As String = Nothing
    <XmlElement(ElementName:="vCredICMSSN", Order:=18)>
    Public vCredICMSSN As String = Nothing
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        If _ICMS_Dados.CSOSN IsNot Nothing Then CSOSN = _ICMS_Dados.CSOSN
        If _ICMS_Dados.modBC IsNot Nothing Then modBC = _ICMS_Dados.modBC
        If _ICMS_Dados.vBC IsNot Nothing Then vBC = _ICMS_Dados.vBC
        If _ICMS_Dados.pRedBC IsNot Nothing Then pRedBC = _ICMS_Dados.pRedBC
        If _ICMS_Dados.modBCST IsNot Nothing Then modBCST = _ICMS_Dados.modBCST
        If _ICMS_Dados.pMVAST IsNot Nothing Then pMVAST = _ICMS_Dados.pMVAST
        If _ICMS_Dados.pRedBCST IsNot Nothing Then pRedBCST = _ICMS_Dados.pRedBCST
        If _ICMS_Dados.vBCST IsNot Nothing Then vBCST = _ICMS_Dados.vBCST
        If _ICMS_Dados.pICMSST IsNot Nothing Then pICMSST = _ICMS_Dados.pICMSST
        If _ICMS_Dados.vICMSST IsNot Nothing Then vICMSST = _ICMS_Dados.vICMSST
        ' pICMS and vICMS are copied after the ST fields yet serialized sixth and seventh, because
        ' the Order attributes, not assignment order, fix the XML sequence.
        If _ICMS_Dados.pICMS IsNot Nothing Then pICMS = _ICMS_Dados.pICMS
        If _ICMS_Dados.vICMS IsNot Nothing Then vICMS = _ICMS_Dados.vICMS
        If _ICMS_Dados.pCredSN IsNot Nothing Then pCredSN = _ICMS_Dados.pCredSN
        If _ICMS_Dados.vCredICMSSN IsNot Nothing Then vCredICMSSN = _ICMS_Dados.vCredICMSSN
        ' Example: with calcularSituacaoTributaria False and a pFCPST of 2.00, pFCPST stays
        ' Nothing, so the element is omitted even though the input had it; ICMSSN201 and ICMSSN202
        ' have no such gate.
        If _ICMS_Dados.calcularSituacaoTributaria Then
            If _ICMS_Dados.vBCFCPST IsNot Nothing Then vBCFCPST = _ICMS_Dados.vBCFCPST
            If _ICMS_Dados.pFCPST IsNot Nothing Then pFCPST = _ICMS_Dados.pFCPST
            If _ICMS_Dados.vFCPST IsNot Nothing Then vFCPST = _ICMS_Dados.vFCPST
        End If
        ' Late-bound; if the target has no settable ICMSSN900 member, a MissingMemberException is
        ' thrown at run time.
        Objeto.ICMSSN900 = Me
    End Sub
End Class
