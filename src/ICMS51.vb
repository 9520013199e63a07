''' <summary>
''' Serializable ICMS51 element carrying the own-tax fields plus vICMSOp, pDif, vICMSDif and the FCP
''' fields. Executar copies each non-Nothing matching ICMS_Dados value, then sets Objeto.ICMS51
''' through late binding. Nothing is calculated: every value arrives as text and is written as
''' given.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS51", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS51

    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <System.Xml.Serialization.XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="modBC", Order:=3)> _
    Public modBC As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBC", Order:=4)> _
    Public vBC As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pICMS", Order:=5)> _
    Public pICMS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSOp", Order:=6)> _
    Public vICMSOp As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pDif", Order:=7)> _
    Public pDif As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSDif", Order:=8)> _
    Public vICMSDif As String = Nothing
    ''' <summary>
    ''' In ICMS10 vICMS has Order 6, but here it follows vICMSDif at Order 9. Changing the number
    ''' changes where the element is written.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vICMS", Order:=9)> _
    Public vICMS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCP", Order:=10)> _
    Public vBCFCP As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCP", Order:=11)> _
    Public pFCP As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCP", Order:=12)> _
    Public vFCP As String = Nothing

    ''' <summary>
    ''' One copy per field, twelve in all. A Nothing source leaves the field unchanged, while an
    ''' empty string is copied. Example: an ICMS_Dados with vICMSOp "100.00", pDif "40" and vICMSDif
    ''' "40.00" yields those three elements exactly as given, with no check that they agree.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)

        If _ICMS_Dados.orig IsNot Nothing Then Me.orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then Me.CST = _ICMS_Dados.CST
        If _ICMS_Dados.modBC IsNot Nothing Then Me.modBC = _ICMS_Dados.modBC
        If _ICMS_Dados.vBC IsNot Nothing Then Me.vBC = _ICMS_Dados.vBC
        If _ICMS_Dados.pICMS IsNot Nothing Then Me.pICMS = _ICMS_Dados.pICMS
        If _ICMS_Dados.vICMSOp IsNot Nothing Then Me.vICMSOp = _ICMS_Dados.vICMSOp
        If _ICMS_Dados.pDif IsNot Nothing Then Me.pDif = _ICMS_Dados.pDif
        If _ICMS_Dados.vICMSDif IsNot Nothing Then Me.vICMSDif = _ICMS_Dados.vICMSDif
        If _ICMS_Dados.vICMS IsNot Nothing Then Me.vICMS = _ICMS_Dados.vICMS
        If _ICMS_Dados.vBCFCP IsNot Nothing Then Me.vBCFCP = _ICMS_Dados.vBCFCP
        If _ICMS_Dados.pFCP IsNot Nothing Then Me.pFCP = _ICMS_Dados.pFCP
        If _ICMS_Dados.vFCP IsNot Nothing Then Me.vFCP = _ICMS_Dados.vFCP

        ' This is late-bound: Objeto needs a writable ICMS51 member at run time, else a
        ' MissingMemberException is thrown.
        Objeto.ICMS51 = Me

    End Sub

End Class
