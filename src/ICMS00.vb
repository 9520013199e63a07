' Holds the ICMS00 tax group, which the ICMS wrapper picks for CST 00. Executar copies the values
' from ICMS_Dados and then attaches this instance to the wrapper, after which XmlSerializer writes
' the fields in their Order.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("ICMS00", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class ICMS00
    Inherits Gerar_ICMS
    Private Shared Gerar_ICMS As Gerar_ICMS

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only inputs that are not Nothing are copied, so absent values stay Nothing and their
    ''' elements are left out of the XML. Objeto is late-bound: it must expose a settable ICMS00
    ''' member, as the ICMS wrapper does.
    ''' </summary>
    Public Overrides Sub Executar(ByVal _ICMS_Dados As ICMS_Dados, ByVal Objeto As Object)
        If _ICMS_Dados.orig IsNot Nothing Then orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then CST = _ICMS_Dados.CST
        If _ICMS_Dados.modBC IsNot Nothing Then modBC = _ICMS_Dados.modBC
        If _ICMS_Dados.vBC IsNot Nothing Then vBC = _ICMS_Dados.vBC
        If _ICMS_Dados.pICMS IsNot Nothing Then pICMS = _ICMS_Dados.pICMS
        If _ICMS_Dados.vICMS IsNot Nothing Then vICMS = _ICMS_Dados.vICMS
        If _ICMS_Dados.pFCP IsNot Nothing Then pFCP = _ICMS_Dados.pFCP
        If _ICMS_Dados.vFCP IsNot Nothing Then vFCP = _ICMS_Dados.vFCP
        Objeto.ICMS00 = Me
    End Sub

    <XmlElement(Order:=1, ElementName:="orig")> Public orig As String = Nothing
    <XmlElement(Order:=2, ElementName:="CST")> Public CST As String = Nothing
    <XmlElement(Order:=3, ElementName:="modBC")> Public modBC As String = Nothing
    <XmlElement(Order:=4, ElementName:="vBC")> Public vBC As String = Nothing
    <XmlElement(Order:=5, ElementName:="pICMS")> Public pICMS As String = Nothing
    <XmlElement(Order:=6, ElementName:="vICMS")> Public vICMS As String = Nothing
    <XmlElement(Order:=7, ElementName:="pFCP")> Public pFCP As String = Nothing
    <XmlElement(Order:=8, ElementName:="vFCP")> Public vFCP As String = Nothing
End Class
