' Wraps one ICMS tax group for an item and picks which child element to emit from the tax codes in
' an ICMS_Dados. The data constructor chooses a Gerar_ICMS handler by CST or CSOSN and calls its
' Executar with this instance. The handler fills itself and stores itself in the matching public
' field, so normally only one of the child fields is set. XmlSerializer writes only the children
' that are not Nothing, in the Order given.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("ICMS", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class ICMS
    Private Gerar_ICMS As Gerar_ICMS

    ''' <summary>
    ''' Parameterless constructor used by XmlSerializer; it leaves every child field Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The checks are independent Ifs, so a later match overwrites an earlier one: when both CST
    ''' and CSOSN match, the CSOSN handler wins. Several codes share a class; for example, CST 41
    ''' yields ICMS40, and CSOSN 103 or 300 yield ICMSSN102.
    ''' </summary>
    Public Sub New(_ICMS_Dados As ICMS_Dados)
        If _ICMS_Dados.CST = "00" Then Gerar_ICMS = New ICMS00
        If _ICMS_Dados.CST = "10" Then Gerar_ICMS = New ICMS10
        If _ICMS_Dados.CST = "20" Then Gerar_ICMS = New ICMS20
        If _ICMS_Dados.CST = "30" Then Gerar_ICMS = New ICMS30
        If _ICMS_Dados.CST = "40" Then Gerar_ICMS = New ICMS40
        If _ICMS_Dados.CST = "41" Then Gerar_ICMS = New ICMS40
        If _ICMS_Dados.CST = "51" Then Gerar_ICMS = New ICMS51
        If _ICMS_Dados.CST = "60" Then Gerar_ICMS = New ICMS60
        If _ICMS_Dados.CST = "61" Then Gerar_ICMS = New ICMS61
        If _ICMS_Dados.CST = "70" Then Gerar_ICMS = New ICMS70
        If _ICMS_Dados.CST = "90" Then Gerar_ICMS = New ICMS90
        If _ICMS_Dados.CSOSN = "101" Then Gerar_ICMS = New ICMSSN101
        If _ICMS_Dados.CSOSN = "102" Then Gerar_ICMS = New ICMSSN102
        If _ICMS_Dados.CSOSN = "103" Then Gerar_ICMS = New ICMSSN102
        If _ICMS_Dados.CSOSN = "300" Then Gerar_ICMS = New ICMSSN102
        If _ICMS_Dados.CSOSN = "201" Then Gerar_ICMS = New ICMSSN201
        If _ICMS_Dados.CSOSN = "202" Then Gerar_ICMS = New ICMSSN202
        If _ICMS_Dados.CSOSN = "500" Then Gerar_ICMS = New ICMSSN500
        If _ICMS_Dados.CSOSN = "900" Then Gerar_ICMS = New ICMSSN900
        ' When no code matches, no handler exists, nothing is set, and the ICMS element is written
        ' with no children.
        If Gerar_ICMS IsNot Nothing Then
            Gerar_ICMS.Executar(_ICMS_Dados, Me)
        End If
    End Sub

    <XmlElement(Order:=1, ElementName:="ICMS00")> Public ICMS00 As ICMS00
    <XmlElement(Order:=2, ElementName:="ICMS10")> Public ICMS10 As ICMS10
    <XmlElement(Order:=3, ElementName:="ICMS20")> Public ICMS20 As ICMS20
    <XmlElement(Order:=4, ElementName:="ICMS30")> Public ICMS30 As ICMS30
    <XmlElement(Order:=5, ElementName:="ICMS40")> Public ICMS40 As ICMS40
    <XmlElement(Order:=6, ElementName:="ICMS51")> Public ICMS51 As ICMS51
    <XmlElement(Order:=7, ElementName:="ICMS60")> Public ICMS60 As ICMS60
    <XmlElement(Order:=8, ElementName:="ICMS61")> Public ICMS61 As ICMS61
    <XmlElement(Order:=9, ElementName:="ICMS70")> Public ICMS70 As ICMS70
    <XmlElement(Order:=10, ElementName:="ICMS90")> Public ICMS90 As ICMS90
    <XmlElement(Order:=11, ElementName:="ICMSSN101")> Public ICMSSN101 As ICMSSN101
    <XmlElement(Order:=12, ElementName:="ICMSSN102")> Public ICMSSN102 As ICMSSN102
    <XmlElement(Order:=13, ElementName:="ICMSSN201")> Public ICMSSN201 As ICMSSN201
    <XmlElement(Order:=14, ElementName:="ICMSSN202")> Public ICMSSN202 As ICMSSN202
    <XmlElement(Order:=15, ElementName:="ICMSSN500")> Public ICMSSN500 As ICMSSN500
    <XmlElement(Order:=16, ElementName:="ICMSSN900")> Public ICMSSN900 As ICMSSN900

End Class
