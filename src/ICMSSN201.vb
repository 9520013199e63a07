' Models the ICMSSN201 group of the NF-e XML: orig, CSOSN, the ST fields, the FCPST trio, and
' pCredSN with vCredICMSSN, as thirteen string elements in Order sequence. Executar copies each
' non-null ICMS_Dados value onto the matching field. It then assigns this instance to the target's
' ICMSSN201 member. Nulls are skipped, so those fields stay Nothing and are left out of the XML.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMSSN201", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMSSN201
    Inherits Gerar_ICMS

    ''' <summary>
    ''' Private and Shared, so XmlSerializer leaves it out of the XML.
    ''' </summary>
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
    <XmlElement(ElementName:="pCredSN", Order:=12)>
    Public pCredSN As String = Nothing
    <XmlElement(ElementName:="vCredICMSSN", Order:=13)>
    Public vCredICMSSN As String = Nothing
    ''' <summary>
    ''' Unlike ICMS90 and ICMSSN900, the FCPST fields here are copied with no
    ''' calcularSituacaoTributaria check, so any non-null value reaches the XML.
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
        If _ICMS_Dados.pCredSN IsNot Nothing Then pCredSN = _ICMS_Dados.pCredSN
        If _ICMS_Dados.vCredICMSSN IsNot Nothing Then vCredICMSSN = _ICMS_Dados.vCredICMSSN
        ' Late-bound; the target must expose a settable ICMSSN201 member, and afterwards it holds
        ' this same instance.
        Objeto.ICMSSN201 = Me
    End Sub
End Class
