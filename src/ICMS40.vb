''' <summary>
''' Serializable ICMS40 element holding only orig, CST, vICMSDeson and motDesICMS. Executar copies
''' those four non-Nothing ICMS_Dados values and attaches this instance to Objeto.ICMS40 by late
''' binding. Fields left Nothing are omitted when serialized.
''' </summary>
<System.Serializable(), System.Xml.Serialization.XmlRootAttribute("ICMS40", [Namespace]:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)> _
Public Class ICMS40

    Inherits Gerar_ICMS

    Private Shared Gerar_ICMS As Gerar_ICMS

    <System.Xml.Serialization.XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vICMSDeson", Order:=3)> _
    Public vICMSDeson As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="motDesICMS", Order:=4)> _
    Public motDesICMS As String = Nothing

    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, Objeto As Object)

        If _ICMS_Dados.orig IsNot Nothing Then Me.orig = _ICMS_Dados.orig
        If _ICMS_Dados.CST IsNot Nothing Then Me.CST = _ICMS_Dados.CST
        If _ICMS_Dados.vICMSDeson IsNot Nothing Then Me.vICMSDeson = _ICMS_Dados.vICMSDeson
        If _ICMS_Dados.motDesICMS IsNot Nothing Then Me.motDesICMS = _ICMS_Dados.motDesICMS

        ' Throws MissingMemberException at run time if Objeto has no writable ICMS40 member.
        Objeto.ICMS40 = Me

    End Sub

End Class
