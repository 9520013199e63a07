''' <summary>
''' Serializable ICMS20 element in the portalfiscal NFe namespace, holding the own-tax fields with
''' pRedBC and FCP but no substitution-tax group. Executar copies every non-Nothing matching
''' ICMS_Dados value, then hands this instance to the owner through late-bound Objeto.ICMS20.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS20", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS20

    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <System.Xml.Serialization.XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="modBC", Order:=3)> _
    Public modBC As String = Nothing
    ''' <summary>
    ''' pRedBC sits between modBC and vBC at Order 4, so every later Order number here is one higher
    ''' than in ICMS10.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="pRedBC", Order:=4)> _
    Public pRedBC As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBC", Order:=5)> _
    Public vBC As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pICMS", Order:=6)> _
    Public pICMS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMS", Order:=7)> _
    Public vICMS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCP", Order:=8)> _
    Public vBCFCP As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCP", Order:=9)> _
    Public pFCP As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCP", Order:=10)> _
    Public vFCP As String = Nothing

    ''' <summary>
    ''' Only these ten ICMS_Dados fields are read. Any ST, vICMSDeson or other values set on the
    ''' shared ICMS_Dados are ignored, so the same object can feed several group classes.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)

        If _ICMS_Dados.orig IsNot Nothing Then Me.orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then Me.CST = _ICMS_Dados.CST
        If _ICMS_Dados.modBC IsNot Nothing Then Me.modBC = _ICMS_Dados.modBC
        If _ICMS_Dados.pRedBC IsNot Nothing Then Me.pRedBC = _ICMS_Dados.pRedBC
        If _ICMS_Dados.vBC IsNot Nothing Then Me.vBC = _ICMS_Dados.vBC
        If _ICMS_Dados.pICMS IsNot Nothing Then Me.pICMS = _ICMS_Dados.pICMS
        If _ICMS_Dados.vICMS IsNot Nothing Then Me.vICMS = _ICMS_Dados.vICMS
        If _ICMS_Dados.vBCFCP IsNot Nothing Then Me.vBCFCP = _ICMS_Dados.vBCFCP
        If _ICMS_Dados.pFCP IsNot Nothing Then Me.pFCP = _ICMS_Dados.pFCP
        If _ICMS_Dados.vFCP IsNot Nothing Then Me.vFCP = _ICMS_Dados.vFCP


        ' This is a late-bound set: Objeto needs a writable ICMS20 member at run time, otherwise a
        ' MissingMemberException is thrown.
        Objeto.ICMS20 = Me

    End Sub

End Class
