''' <summary>
''' Serializable ICMS10 element of the portalfiscal NFe namespace, filled from a shared ICMS_Dados
''' and then attached to an owner object. Executar copies each non-Nothing ICMS_Dados value into the
''' field of the same name, then stores this instance in Objeto.ICMS10 through late binding.
''' XmlSerializer leaves out fields that are still Nothing, so only supplied values are written, in
''' the sequence given by the Order arguments.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS10", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS10

    Inherits Gerar_ICMS

    ''' <summary>
    ''' Private and Shared, so XmlSerializer never writes it, and Executar neither reads nor sets
    ''' it.
    ''' </summary>
    Private Shared Gerar_ICMS As Gerar_ICMS

    ''' <summary>
    ''' The Order number, not declaration or assignment order, sets the element sequence in the
    ''' output. Once any member uses Order, XmlSerializer requires it on every serialized member, so
    ''' a new field needs its own Order number.
    ''' </summary>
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
    <System.Xml.Serialization.XmlElement(ElementName:="vICMS", Order:=6)> _
    Public vICMS As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCP", Order:=7)> _
    Public vBCFCP As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCP", Order:=8)> _
    Public pFCP As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCP", Order:=9)> _
    Public vFCP As String = Nothing
    ''' <summary>
    ''' The fields from here (Orders 10 to 18) form the substitution-tax group, written after the
    ''' own-tax and FCP fields.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="modBCST", Order:=10)> _
    Public modBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pMVAST", Order:=11)> _
    Public pMVAST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pRedBCST", Order:=12)> _
    Public pRedBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCST", Order:=13)> _
    Public vBCST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pICMSST", Order:=14)> _
    Public pICMSST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSST", Order:=15)> _
    Public vICMSST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCPST", Order:=16)> _
    Public vBCFCPST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCPST", Order:=17)> _
    Public pFCPST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCPST", Order:=18)> _
    Public vFCPST As String = Nothing

    ''' <summary>
    ''' Merges rather than replaces: a Nothing source value leaves the field as it was, so a second
    ''' call keeps any values the new ICMS_Dados omits. An empty string is not Nothing, so it is
    ''' copied and gives an empty element. Example: with only orig "0" and CST "10" set, the output
    ''' holds just those two elements.
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)

        If _ICMS_Dados.orig IsNot Nothing Then Me.orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then Me.CST = _ICMS_Dados.CST
        If _ICMS_Dados.modBC IsNot Nothing Then Me.modBC = _ICMS_Dados.modBC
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

        ' Objeto is late-bound, so at run time it needs a writable ICMS10 member or VB throws
        ' MissingMemberException. The owner then refers to this same instance.
        Objeto.ICMS10 = Me

    End Sub

End Class
