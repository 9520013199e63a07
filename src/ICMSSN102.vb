' Models the ICMSSN102 group as orig and CSOSN, copied from ICMS_Dados when non-null; the copy
' order differs from the element order, which only the Order attributes decide.
Imports System.Xml.Serialization
<Serializable()>
<XmlRoot("ICMSSN102", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")>
Public Class ICMSSN102
    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <XmlElement(ElementName:="orig", Order:=1)>
    Public orig As String = Nothing
    <XmlElement(ElementName:="CSOSN", Order:=2)>
    Public CSOSN As String = Nothing
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)
        If _ICMS_Dados.CSOSN IsNot Nothing Then CSOSN = _ICMS_Dados.CSOSN
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        Objeto.ICMSSN102 = Me
    End Sub
End Class
