''' <summary>
''' Serializable ICMS70 element combining three groups: the own-tax fields with pRedBC and FCP, the
''' substitution-tax group, and the vICMSDeson/motDesICMS pair, 21 fields in all. Executar copies
''' each non-Nothing matching ICMS_Dados value into this instance, then sets Objeto.ICMS70 by late
''' binding. The output sequence follows Order numbers 1 to 21, and fields left Nothing are omitted.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS70", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS70

    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <System.Xml.Serialization.XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="modBC", Order:=3)> _
    Public modBC As String = Nothing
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
    ''' The substitution-tax group starts at Order 11 here, one later than in ICMS10, because pRedBC
    ''' takes Order 4.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="modBCST", Order:=11)> _
    Public modBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pMVAST", Order:=12)> _
    Public pMVAST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pRedBCST", Order:=13)> _
    Public pRedBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCST", Order:=14)> _
    Public vBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pICMSST", Order:=15)> _
    Public pICMSST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSST", Order:=16)> _
    Public vICMSST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCPST", Order:=17)> _
    Public vBCFCPST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCPST", Order:=18)> _
    Public pFCPST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCPST", Order:=19)> _
    Public vFCPST As String = Nothing
    ''' <summary>
    ''' vICMSDeson and motDesICMS come last, at Orders 20 and 21, after the whole substitution-tax
    ''' group, whereas ICMS40 puts them right after CST.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSDeson", Order:=20)> _
    Public vICMSDeson As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="motDesICMS", Order:=21)> _
    Public motDesICMS As String = Nothing

    ''' <summary>
    ''' Three blocks mirror the three field groups. Each copy is skipped when the ICMS_Dados value
    ''' is Nothing, which leaves the current field value in place, while an empty string is still
    ''' copied and gives an empty element. Example: a shared ICMS_Dados with vBC "200.00" and vBCST
    ''' "250.00" but no pMVAST produces vBC and vBCST elements and no pMVAST element.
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

        If _ICMS_Dados.modBCST IsNot Nothing Then Me.modBCST = _ICMS_Dados.modBCST
        If _ICMS_Dados.pMVAST IsNot Nothing Then Me.pMVAST = _ICMS_Dados.pMVAST
        If _ICMS_Dados.pRedBCST IsNot Nothing Then Me.pRedBCST = _ICMS_Dados.pRedBCST
        If _ICMS_Dados.vBCST IsNot Nothing Then Me.vBCST = _ICMS_Dados.vBCST
        If _ICMS_Dados.pICMSST IsNot Nothing Then Me.pICMSST = _ICMS_Dados.pICMSST
        If _ICMS_Dados.vICMSST IsNot Nothing Then Me.vICMSST = _ICMS_Dados.vICMSST
        If _ICMS_Dados.vBCFCPST IsNot Nothing Then Me.vBCFCPST = _ICMS_Dados.vBCFCPST
        If _ICMS_Dados.pFCPST IsNot Nothing Then Me.pFCPST = _ICMS_Dados.pFCPST
        If _ICMS_Dados.vFCPST IsNot Nothing Then Me.vFCPST = _ICMS_Dados.vFCPST

        ' These are copied only when set, so an ICMS_Dados without these two values leaves both
        ' fields Nothing and absent from the XML.
        If _ICMS_Dados.vICMSDeson IsNot Nothing Then Me.vICMSDeson = _ICMS_Dados.vICMSDeson
        If _ICMS_Dados.motDesICMS IsNot Nothing Then Me.motDesICMS = _ICMS_Dados.motDesICMS

        ' This is a late-bound assignment: if Objeto lacks a writable ICMS70 member at run time, a
        ' MissingMemberException is thrown after all fields here have already been filled.
        Objeto.ICMS70 = Me

    End Sub

End Class
