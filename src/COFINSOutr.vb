Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Tipos de Incidências Tributárias de COFINS
''' </summary>
<Serializable(), XmlRoot("COFINSOutr", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class COFINSOutr
    Inherits Gerar_COFINS
    ''' <summary>
    ''' TAG: CST - <para>01=Operação Tributável (base de cálculo = valor da operação alíquota normal (cumulativo/não cumulativo);</para>
    ''' <para>02=Operação Tributável (base de cálculo = valor da operação (alíquota diferenciada);</para>
    ''' </summary>
    ''' <remarks>Dados a seguir tem a finalidade apenas pré-classificar parte dos CST's da COFINS que vão gerar esses dados</remarks>
    <XmlElement(ElementName:="CST", Order:=1)> _
    Public CST As String = Nothing

    ''' <summary>
    ''' TAG: vBC - Valor da BC da COFINS
    ''' </summary>
    <XmlElement(ElementName:="vBC", Order:=2)> _
    Public vBC As String = Nothing

    ''' <summary>
    ''' TAG: pCOFINS - Aliquota da COFINS (em percentual)
    ''' </summary>
    <XmlElement(ElementName:="pCOFINS", Order:=3)> _
    Public pCOFINS As String = Nothing

    ''' <summary>
    ''' TAG: qBCProd - Quantidade Vendida
    ''' </summary>
    <XmlElement(ElementName:="qBCProd", Order:=4)> _
    Public qBCProd As String = Nothing

    ''' <summary>
    ''' TAG: vAliqProd - Alíquota da COFINS (em reais)
    ''' </summary>
    <XmlElement(ElementName:="vAliqProd", Order:=5)> _
    Public vAliqProd As String = Nothing

    ''' <summary>
    ''' TAG: vCOFINS - Valor da COFINS
    ''' </summary>
    <XmlElement(ElementName:="vCOFINS", Order:=6)> _
    Public vCOFINS As String = Nothing

    Shared Gerar_COFINS As Gerar_COFINS

    ''' <summary>
    ''' Preenchimento do Grupo COFINS, modalidade Incidência Tributária = Outras Operações
    ''' </summary>
    Public Overrides Sub Executar(_COFINS_Dados As COFINS_Dados, ByVal Objeto As Object)
        ' Reached for the CST values 49 to 99 listed in the COFINS constructor.
        Me.CST = _COFINS_Dados.CST

        ' Only the pair the caller filled is copied: the quantity pair when qBCProd is given,
        ' else the percentage pair. The other stays Nothing and is left out of the XML. The
        ' value is taken as given: for example, vBC 200.00 at pCOFINS 3.00 gives vCOFINS 6.00.
        If _COFINS_Dados.qBCProd <> "" Then
            Me.qBCProd = _COFINS_Dados.qBCProd
            Me.vAliqProd = _COFINS_Dados.vAliqProd
        Else
            Me.vBC = _COFINS_Dados.vBC
            Me.pCOFINS = _COFINS_Dados.pCOFINS
        End If
        Me.vCOFINS = _COFINS_Dados.vCOFINS

        ' Late-bound: fills the COFINSOutr field of the parent.
        Objeto.COFINSOutr = Me
    End Sub


End Class
