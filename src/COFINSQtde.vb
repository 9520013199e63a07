Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Tipos de Incidências Tributárias de COFINS
''' </summary>
<Serializable(), XmlRoot("COFINSQtde", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class COFINSQtde
    Inherits Gerar_COFINS
    ''' <summary>
    ''' TAG: CST - <para> 01=Operação Tributável (base de cálculo = valor da operação alíquota normal (cumulativo/não cumulativo);</para>
    ''' <para>02=Operação Tributável (base de cálculo = valor da operação (alíquota diferenciada);</para>
    ''' </summary>
    ''' <remarks>Dados a seguir tem a finalidade apenas pré-classificar parte dos CST's da COFINS que vão gerar esses dados</remarks>
    <XmlElement(ElementName:="CST", Order:=1)> _
    Public CST As String = Nothing

    ''' <summary>
    ''' TAG: qBCProd - Quantidade Vendida
    ''' </summary>
    <XmlElement(ElementName:="qBCProd", Order:=2)> _
    Public qBCProd As String = Nothing

    ''' <summary>
    ''' TAG: vAliqProd - Alíquota da COFINS (em reais)
    ''' </summary>
    <XmlElement(ElementName:="vAliqProd", Order:=3)> _
    Public vAliqProd As String = Nothing

    ''' <summary>
    ''' TAG: vCOFINS - Valor da COFINS
    ''' </summary>
    <XmlElement(ElementName:="vCOFINS", Order:=4)> _
    Public vCOFINS As String = Nothing

    Shared Gerar_COFINS As Gerar_COFINS

    ''' <summary>
    ''' Preenchimento do Grupo COFINS, modalidade Incidência Tributária = Cumulativo, Por Quantidade
    ''' </summary>
    Public Overrides Sub Executar(_COFINS_Dados As COFINS_Dados, ByVal Objeto As Object)
        ' Reached only for CST 03.
        Me.CST = _COFINS_Dados.CST

        ' This is the quantity-based group. vCOFINS is copied, not computed; it is quantity
        ' times the per-unit rate. For example, qBCProd 1000.0000 at vAliqProd 0.1234 gives
        ' vCOFINS 123.40.
        Me.qBCProd = _COFINS_Dados.qBCProd
        Me.vAliqProd = _COFINS_Dados.vAliqProd
        Me.vCOFINS = _COFINS_Dados.vCOFINS

        ' Late-bound: fills the COFINSQtde field of the parent.
        Objeto.COFINSQtde = Me
    End Sub


End Class
