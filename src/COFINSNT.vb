Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Tipos de Incidências Tributárias de COFINS
''' </summary>
<Serializable(), XmlRoot("COFINSNT", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class COFINSNT
    Inherits Gerar_COFINS
    ''' <summary>
    ''' TAG: CST - <para>01=Operação Tributável (base de cálculo = valor da operação alíquota normal (cumulativo/não cumulativo);</para>
    ''' <para>02=Operação Tributável (base de cálculo = valor da operação (alíquota diferenciada);</para>
    ''' </summary>
    ''' <remarks>Dados a seguir tem a finalidade apenas pré-classificar parte dos CST's da COFINS que vão gerar esses dados</remarks>
    <XmlElement(ElementName:="CST", Order:=1)> _
    Public CST As String = Nothing

    Shared Gerar_COFINS As Gerar_COFINS

    ''' <summary>
    ''' Preenchimento do Grupo COFINS, modalidade Incidência Tributária =Monofásico
    ''' </summary>
    Public Overrides Sub Executar(_COFINS_Dados As COFINS_Dados, ByVal Objeto As Object)
        ' This group carries only CST. The COFINS constructor sends CST 04 to 09 here.
        Me.CST = _COFINS_Dados.CST

        ' Late-bound: fills the COFINSNT field of the parent, which is then serialized with no
        ' amounts.
        Objeto.COFINSNT = Me
    End Sub


End Class
