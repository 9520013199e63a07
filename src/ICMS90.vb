' Models the ICMS90 group as an XML-serializable object in the NF-e namespace, with each element
' written as a string in the sequence its Order attribute gives. Executar copies values from an
' ICMS_Dados onto this instance and skips nulls, so unset elements stay Nothing and are left out
' of the serialized XML. The FCP fields are copied only when gerarICMS is true, and the FCPST
' fields only when calcularSituacaoTributaria is true. Finally Executar hands this instance to the
' target object's ICMS90 member.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMS90", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMS90
    Inherits Gerar_ICMS


    ''' <summary>
    ''' Private and Shared, so XmlSerializer, which writes public instance members, never emits it.
    ''' </summary>
    Private Shared Gerar_ICMS As Gerar_ICMS

    <XmlElement(ElementName:="orig", Order:=1)>
    Public orig As String = Nothing
    <XmlElement(ElementName:="CST", Order:=2)>
    Public CST As String = Nothing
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
    <XmlElement(ElementName:="vBCFCP", Order:=8)>
    Public vBCFCP As String = Nothing
    <XmlElement(ElementName:="pFCP", Order:=9)>
    Public pFCP As String = Nothing
    <XmlElement(ElementName:="vFCP", Order:=10)>
    Public vFCP As String = Nothing
    <XmlElement(ElementName:="modBCST", Order:=11)>
    Public modBCST As String = Nothing
    <XmlElement(ElementName:="pMVAST", Order:=12)>
    Public pMVAST As String = Nothing
    <XmlElement(ElementName:="pRedBCST", Order:=13)>
    Public pRedBCST As String = Nothing
    <XmlElement(ElementName:="vBCST", Order:=14)>
    Public vBCST As String = Nothing
    <XmlElement(ElementName:="pICMSST", Order:=15)>
    Public pICMSST As String = Nothing
    <XmlElement(ElementName:="vICMSST", Order:=16)>
    Public vICMSST As String = Nothing
    <XmlElement(ElementName:="vBCFCPST", Order:=17)>
    Public vBCFCPST As String = Nothing
    <XmlElement(ElementName:="pFCPST", Order:=18)>
    Public pFCPST As String = Nothing
    <XmlElement(ElementName:="vFCPST", Order:=19)>
    Public vFCPST As String = Nothing
    <XmlElement(ElementName:="vICMSDeson", Order:=20)>
    Public vICMSDeson As String = Nothing
    <XmlElement(ElementName:="motDesICMS", Order:=21)>
    Public motDesICMS As String = Nothing
    ''' <summary>
    ''' A null input leaves its field unchanged: Nothing on a fresh instance, but the earlier value
    ''' if the same instance is filled twice.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then CST = _ICMS_Dados.CST
        If _ICMS_Dados.modBC IsNot Nothing Then modBC = _ICMS_Dados.modBC
        If _ICMS_Dados.vBC IsNot Nothing Then vBC = _ICMS_Dados.vBC
        If _ICMS_Dados.pRedBC IsNot Nothing Then pRedBC = _ICMS_Dados.pRedBC
        If _ICMS_Dados.pICMS IsNot Nothing Then pICMS = _ICMS_Dados.pICMS
        If _ICMS_Dados.vICMS IsNot Nothing Then vICMS = _ICMS_Dados.vICMS
        ' Example: with gerarICMS False and a pFCP of 2.00 in the input, pFCP stays Nothing and no
        ' pFCP element is written.
        If _ICMS_Dados.gerarICMS Then
            If _ICMS_Dados.vBCFCP IsNot Nothing Then vBCFCP = _ICMS_Dados.vBCFCP
            If _ICMS_Dados.pFCP IsNot Nothing Then pFCP = _ICMS_Dados.pFCP
            If _ICMS_Dados.vFCP IsNot Nothing Then vFCP = _ICMS_Dados.vFCP
        End If
        If _ICMS_Dados.modBCST IsNot Nothing Then modBCST = _ICMS_Dados.modBCST
        If _ICMS_Dados.pMVAST IsNot Nothing Then pMVAST = _ICMS_Dados.pMVAST
        If _ICMS_Dados.pRedBCST IsNot Nothing Then pRedBCST = _ICMS_Dados.pRedBCST
        If _ICMS_Dados.vBCST IsNot Nothing Then vBCST = _ICMS_Dados.vBCST
        If _ICMS_Dados.pICMSST IsNot Nothing Then pICMSST = _ICMS_Dados.pICMSST
        If _ICMS_Dados.vICMSST IsNot Nothing Then vICMSST = _ICMS_Dados.vICMSST
        ' The same gate applies to the FCPST trio, driven by calcularSituacaoTributaria instead of
        ' gerarICMS.
        If _ICMS_Dados.calcularSituacaoTributaria Then
            If _ICMS_Dados.vBCFCPST IsNot Nothing Then vBCFCPST = _ICMS_Dados.vBCFCPST
            If _ICMS_Dados.pFCPST IsNot Nothing Then pFCPST = _ICMS_Dados.pFCPST
            If _ICMS_Dados.vFCPST IsNot Nothing Then vFCPST = _ICMS_Dados.vFCPST
        End If
        If _ICMS_Dados.vICMSDeson IsNot Nothing Then vICMSDeson = _ICMS_Dados.vICMSDeson
        If _ICMS_Dados.motDesICMS IsNot Nothing Then motDesICMS = _ICMS_Dados.motDesICMS

        ' Late-bound assignment: Objeto needs a settable ICMS90 member, or a
        ' MissingMemberException is thrown at run time. Objeto receives this instance itself, so
        ' later changes to it stay visible there.
        Objeto.ICMS90 = Me
    End Sub
End Class
