''' <summary>
''' adi inherits Gerar_DI so that DI can drive it through the base type.
''' </summary>
<System.Serializable()>
<System.Xml.Serialization.XmlRootAttribute("adi", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class adi
    Inherits Gerar_DI
    ''' <summary>
    ''' Assigns the seven fields from _DI_Dados with no check against the length limits in the
    ''' remarks. A Nothing argument fails at the first read.
    ''' </summary>
    Public Overrides Sub Executar(_DI_Dados As DI_Dados)
        nAdicao = _DI_Dados.nAdicao
        nSeqAdicC = _DI_Dados.nSeqAdicC
        cFabricante = _DI_Dados.cFabricante
        vDescDI = _DI_Dados.vDescDI
        nDraw = _DI_Dados.nDraw
        xPed = _DI_Dados.xPed
        nItemPed = _DI_Dados.nItemPed
    End Sub
    ''' <summary>
    ''' Número da Adição
    ''' </summary>
    ''' <remarks>
    ''' 1-3
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nAdicao", Order:=1)>
    Public nAdicao As String = Nothing

    ''' <summary>
    ''' Número Seq do item na Adição
    ''' </summary>
    ''' <remarks>
    ''' 1-5
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nSeqAdicC", Order:=2)>
    Public nSeqAdicC As String = Nothing

    ''' <summary>
    ''' Código do Fabricante
    ''' </summary>
    ''' <remarks>
    ''' 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="cFabricante", Order:=3)>
    Public cFabricante As String = Nothing

    ''' <summary>
    ''' Valor do Desconto
    ''' </summary>
    ''' <remarks>
    ''' 1-13v2
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="vDescDI", Order:=4)>
    Public vDescDI As String = Nothing

    ''' <summary>
    ''' Número do Ato Concessório de Drawback
    ''' </summary>
    ''' <remarks>
    ''' 1-11
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nDraw", Order:=5)>
    Public nDraw As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="xPed", Order:=6)>
    Public xPed As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="nItemPed", Order:=7)>
    Public nItemPed As String = Nothing
End Class
