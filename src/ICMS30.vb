''' <summary>
''' Element ICMS30. Besides orig, CST and modBCST it carries only substitution-tax fields; ICMS_Dados
''' fields outside this set are ignored.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS30", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS30

    Inherits Gerar_ICMS

    ''' <summary>
    ''' Private and Shared, so it is not serialized, and Executar leaves it alone.
    ''' </summary>
    Private Shared Gerar_ICMS As Gerar_ICMS

    <System.Xml.Serialization.XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing
    ''' <summary>
    ''' There is no modBC in this group, so modBCST takes Order 3 directly after orig and CST.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="modBCST", Order:=3)> _
    Public modBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pMVAST", Order:=4)> _
    Public pMVAST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pRedBCST", Order:=5)> _
    Public pRedBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCST", Order:=6)> _
    Public vBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pICMSST", Order:=7)> _
    Public pICMSST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSST", Order:=8)> _
    Public vICMSST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCPST", Order:=9)> _
    Public vBCFCPST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCPST", Order:=10)> _
    Public pFCPST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCPST", Order:=11)> _
    Public vFCPST As String = Nothing

    ''' <summary>
    ''' Copies each of the eleven fields whose ICMS_Dados source is not Nothing. A field whose
    ''' source is Nothing keeps its current value, so a reused instance can still carry values from
    ''' an earlier call. Empty strings count as values and give empty elements.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)

        If _ICMS_Dados.orig IsNot Nothing Then Me.orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then Me.CST = _ICMS_Dados.CST
        If _ICMS_Dados.modBCST IsNot Nothing Then Me.modBCST = _ICMS_Dados.modBCST
        If _ICMS_Dados.pMVAST IsNot Nothing Then Me.pMVAST = _ICMS_Dados.pMVAST
        If _ICMS_Dados.pRedBCST IsNot Nothing Then Me.pRedBCST = _ICMS_Dados.pRedBCST
        If _ICMS_Dados.vBCST IsNot Nothing Then Me.vBCST = _ICMS_Dados.vBCST
        If _ICMS_Dados.pICMSST IsNot Nothing Then Me.pICMSST = _ICMS_Dados.pICMSST
        If _ICMS_Dados.vICMSST IsNot Nothing Then Me.vICMSST = _ICMS_Dados.vICMSST
        If _ICMS_Dados.vBCFCPST IsNot Nothing Then Me.vBCFCPST = _ICMS_Dados.vBCFCPST
        If _ICMS_Dados.pFCPST IsNot Nothing Then Me.pFCPST = _ICMS_Dados.pFCPST
        If _ICMS_Dados.vFCPST IsNot Nothing Then Me.vFCPST = _ICMS_Dados.vFCPST

        ' Objeto is late-bound, so it must expose a writable ICMS30 member at run time or a
        ' MissingMemberException is thrown. The assignment comes last, so the owner receives the
        ' fully filled instance.
        Objeto.ICMS30 = Me

    End Sub

End Class
