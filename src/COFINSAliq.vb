Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Tipos de Incidências Tributárias de COFINS
''' </summary>
<Serializable(), XmlRoot("COFINSAliq", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class COFINSAliq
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
    ''' TAG: vCOFINS - Valor da COFINS
    ''' </summary>
    <XmlElement(ElementName:="vCOFINS", Order:=4)> _
    Public vCOFINS As String = Nothing

    Shared Gerar_COFINS As Gerar_COFINS

    ''' <summary>
    ''' Preenchimento do Grupo COFINS, modalidade Incidência Tributária = Cumulativo, Por Alíquota
    ''' </summary>
    Public Overrides Sub Executar(_COFINS_Dados As COFINS_Dados, ByVal Objeto As Object)
        ' Copied as given. The COFINS constructor sends only CST 01 and 02 here.
        Me.CST = _COFINS_Dados.CST

        ' Amounts are copied, not computed, so vCOFINS must already agree with vBC and
        ' pCOFINS. For example, vBC 1000.00 at pCOFINS 7.60 gives vCOFINS 76.00.
        Me.vBC = _COFINS_Dados.vBC
        Me.pCOFINS = _COFINS_Dados.pCOFINS
        Me.vCOFINS = _COFINS_Dados.vCOFINS

        ' Late-bound: fills the COFINSAliq field of the parent.
        Objeto.COFINSAliq = Me
    End Sub


End Class
