' Models the ICMSSN101 group of the NF-e XML as four string elements, filled by Executar from the
' non-null values of an ICMS_Dados and then set on the target's ICMSSN101 member.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMSSN101", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMSSN101
    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <XmlElement(ElementName:="orig", Order:=1)>
    Public orig As String = Nothing
    <XmlElement(ElementName:="CSOSN", Order:=2)>
    Public CSOSN As String = Nothing
    <XmlElement(ElementName:="pCredSN", Order:=3)>
    Public pCredSN As String = Nothing
    <XmlElement(ElementName:="vCredICMSSN", Order:=4)>
    Public vCredICMSSN As String = Nothing
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        If _ICMS_Dados.CSOSN IsNot Nothing Then CSOSN = _ICMS_Dados.CSOSN
        If _ICMS_Dados.pCredSN IsNot Nothing Then pCredSN = _ICMS_Dados.pCredSN
        If _ICMS_Dados.vCredICMSSN IsNot Nothing Then vCredICMSSN = _ICMS_Dados.vCredICMSSN
        ' Resolved late-bound at run time; a target without an ICMSSN101 member throws
        ' MissingMemberException.
        Objeto.ICMSSN101 = Me
    End Sub
End Class
