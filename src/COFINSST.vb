Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Tipos de Incidências Tributárias de COFINS
''' </summary>
<Serializable(), XmlRoot("COFINSST", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class COFINSST
    Inherits Gerar_COFINS
    ''' <summary>
    ''' TAG: vBC - Valor da BC da COFINS
    ''' </summary>
    <XmlElement(ElementName:="vBC", Order:=1)> _
    Public vBC As String = Nothing

    ''' <summary>
    ''' TAG: pCOFINS - Aliquota da COFINS (em percentual)
    ''' </summary>
    <XmlElement(ElementName:="pCOFINS", Order:=2)> _
    Public pCOFINS As String = Nothing

    ''' <summary>
    ''' TAG: qBCProd - Quantidade Vendida
    ''' </summary>
    <XmlElement(ElementName:="qBCProd", Order:=3)> _
    Public qBCProd As String = Nothing

    ''' <summary>
    ''' TAG: vAliqProd - Alíquota da COFINS (em reais)
    ''' </summary>
    <XmlElement(ElementName:="vAliqProd", Order:=4)> _
    Public vAliqProd As String = Nothing

    ''' <summary>
    ''' TAG: vCOFINS - Valor da COFINS
    ''' </summary>
    <XmlElement(ElementName:="vCOFINS", Order:=5)> _
    Public vCOFINS As String = Nothing

    Shared Gerar_COFINS As Gerar_COFINS

    ''' <summary>
    ''' Preenchimento do Grupo COFINS, modalidade Incidência Tributária = Substituição Tributária
    ''' </summary>
    Public Overrides Sub Executar(_COFINS_Dados As COFINS_Dados, ByVal Objeto As Object)
        ' This group has no CST element, so CST is not copied.
        ' Only the pair the caller filled is copied: the quantity pair when qBCProd is given,
        ' else the percentage pair. The other stays Nothing and is left out of the XML.
        If _COFINS_Dados.qBCProd <> "" Then
            Me.qBCProd = _COFINS_Dados.qBCProd
            Me.vAliqProd = _COFINS_Dados.vAliqProd
        Else
            Me.vBC = _COFINS_Dados.vBC
            Me.pCOFINS = _COFINS_Dados.pCOFINS
        End If

        Me.vCOFINS = _COFINS_Dados.vCOFINS

        ' Late-bound: fills the COFINSST field of the parent.
        Objeto.COFINSST = Me
    End Sub


End Class
