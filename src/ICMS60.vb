''' <summary>
''' Serializable ICMS60 element holding pST, vICMSSubstituto, and the fields ending in Ret and Efet,
''' after orig and CST. Executar copies each non-Nothing matching ICMS_Dados value, then attaches
''' this instance to the owner through late-bound Objeto.ICMS60. Fields left Nothing are omitted
''' from the XML.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS60", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS60

    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <System.Xml.Serialization.XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing
    ''' <summary>
    ''' This group has no modBC or vBC. After orig and CST, the Orders run through the Ret fields
    ''' and then the Efet fields, which take Orders 10 to 13.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vBCSTRet", Order:=3)> _
    Public vBCSTRet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pST", Order:=4)> _
    Public pST As String = Nothing
    ''' <summary>
    ''' Order 5 places vICMSSubstituto between pST and vICMSSTRet in the output, whatever order
    ''' Executar assigns it in.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSSubstituto", Order:=5)> _
    Public vICMSSubstituto As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSSTRet", Order:=6)> _
    Public vICMSSTRet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCFCPSTRet", Order:=7)> _
    Public vBCFCPSTRet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pFCPSTRet", Order:=8)> _
    Public pFCPSTRet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vFCPSTRet", Order:=9)> _
    Public vFCPSTRet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pRedBCEfet", Order:=10)> _
    Public pRedBCEfet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vBCEfet", Order:=11)> _
    Public vBCEfet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="pICMSEfet", Order:=12)> _
    Public pICMSEfet As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSEfet", Order:=13)> _
    Public vICMSEfet As String = Nothing

    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)

        If _ICMS_Dados.orig IsNot Nothing Then Me.orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then Me.CST = _ICMS_Dados.CST
        If _ICMS_Dados.vBCSTRet IsNot Nothing Then Me.vBCSTRet = _ICMS_Dados.vBCSTRet
        If _ICMS_Dados.pST IsNot Nothing Then Me.pST = _ICMS_Dados.pST
        If _ICMS_Dados.vICMSSTRet IsNot Nothing Then Me.vICMSSTRet = _ICMS_Dados.vICMSSTRet
        If _ICMS_Dados.vBCFCPSTRet IsNot Nothing Then Me.vBCFCPSTRet = _ICMS_Dados.vBCFCPSTRet
        If _ICMS_Dados.pFCPSTRet IsNot Nothing Then Me.pFCPSTRet = _ICMS_Dados.pFCPSTRet
        If _ICMS_Dados.vFCPSTRet IsNot Nothing Then Me.vFCPSTRet = _ICMS_Dados.vFCPSTRet
        If _ICMS_Dados.pRedBCEfet IsNot Nothing Then Me.pRedBCEfet = _ICMS_Dados.pRedBCEfet
        If _ICMS_Dados.vBCEfet IsNot Nothing Then Me.vBCEfet = _ICMS_Dados.vBCEfet
        If _ICMS_Dados.pICMSEfet IsNot Nothing Then Me.pICMSEfet = _ICMS_Dados.pICMSEfet
        If _ICMS_Dados.vICMSEfet IsNot Nothing Then Me.vICMSEfet = _ICMS_Dados.vICMSEfet

        ' This value is copied last, after the Efet fields, yet written at Order 5. XmlSerializer
        ' orders elements by the Order argument, so the assignment position has no effect on the
        ' XML.
        If _ICMS_Dados.vICMSSubstituto IsNot Nothing Then Me.vICMSSubstituto = _ICMS_Dados.vICMSSubstituto

        ' This is late-bound: Objeto must have a writable ICMS60 member at run time or a
        ' MissingMemberException is thrown. The owner then holds this instance.
        Objeto.ICMS60 = Me

    End Sub

End Class
