' Models the ICMSSN202 group of the NF-e XML with eleven string elements: orig, CSOSN, the ST base
' and rate fields and the FCPST trio, serialized in Order sequence. Executar copies non-null
' values from an ICMS_Dados and leaves the rest Nothing, so they are omitted from the output. It
' then assigns this instance to the target's ICMSSN202 member.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMSSN202", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMSSN202
    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <XmlElement(ElementName:="orig", Order:=1)>
    Public orig As String = Nothing
    <XmlElement(ElementName:="CSOSN", Order:=2)>
    Public CSOSN As String = Nothing
    <XmlElement(ElementName:="modBCST", Order:=3)>
    Public modBCST As String = Nothing
    <XmlElement(ElementName:="pMVAST", Order:=4)>
    Public pMVAST As String = Nothing
    <XmlElement(ElementName:="pRedBCST", Order:=5)>
    Public pRedBCST As String = Nothing
    <XmlElement(ElementName:="vBCST", Order:=6)>
    Public vBCST As String = Nothing
    <XmlElement(ElementName:="pICMSST", Order:=7)>
    Public pICMSST As String = Nothing
    <XmlElement(ElementName:="vICMSST", Order:=8)>
    Public vICMSST As String = Nothing
    <XmlElement(ElementName:="vBCFCPST", Order:=9)>
    Public vBCFCPST As String = Nothing
    <XmlElement(ElementName:="pFCPST", Order:=10)>
    Public pFCPST As String = Nothing
    <XmlElement(ElementName:="vFCPST", Order:=11)>
    Public vFCPST As String = Nothing
    ''' <summary>
    ''' The layout matches ICMSSN201 minus pCredSN and vCredICMSSN, so any values for those in the
    ''' input are ignored here. The FCPST fields are copied with no gate.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        If _ICMS_Dados.CSOSN IsNot Nothing Then CSOSN = _ICMS_Dados.CSOSN
        If _ICMS_Dados.modBCST IsNot Nothing Then modBCST = _ICMS_Dados.modBCST
        If _ICMS_Dados.pMVAST IsNot Nothing Then pMVAST = _ICMS_Dados.pMVAST
        If _ICMS_Dados.pRedBCST IsNot Nothing Then pRedBCST = _ICMS_Dados.pRedBCST
        If _ICMS_Dados.vBCST IsNot Nothing Then vBCST = _ICMS_Dados.vBCST
        If _ICMS_Dados.pICMSST IsNot Nothing Then pICMSST = _ICMS_Dados.pICMSST
        If _ICMS_Dados.vICMSST IsNot Nothing Then vICMSST = _ICMS_Dados.vICMSST
        If _ICMS_Dados.vBCFCPST IsNot Nothing Then vBCFCPST = _ICMS_Dados.vBCFCPST
        If _ICMS_Dados.pFCPST IsNot Nothing Then pFCPST = _ICMS_Dados.pFCPST
        If _ICMS_Dados.vFCPST IsNot Nothing Then vFCPST = _ICMS_Dados.vFCPST
        ' Late-bound; throws MissingMemberException if the target has no ICMSSN202 member.
        Objeto.ICMSSN202 = Me
    End Sub
End Class
