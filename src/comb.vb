Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' TAG: comb - Combustíveis derivados de petróleo
''' </summary>
<Serializable(), XmlRoot("comb", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class comb
    ''' <summary>
    ''' <para>TAG: cProdANP - Codigo de produto da ANP</para>
    ''' </summary>
    <XmlElement(ElementName:="cProdANP", Order:=1)> _
    Public cProdANP As String = Nothing

    ''' <summary>
    ''' <para>TAG: descANP - Descrição do produto conforme ANP</para>
    ''' </summary>
    <XmlElement(ElementName:="descANP", Order:=2)> _
    Public descANP As String = Nothing

    ''' <summary>
    ''' <para>TAG: pGLP - Percentual do GLP derivado do petróleo no produto GLP - Para a NT2012.006, somente ambiente de homologação</para>
    ''' </summary>
    <XmlElement(ElementName:="pGLP", Order:=3)> _
    Public pGLP As String = Nothing

    ''' <summary>
    ''' <para>TAG: pGNn - Percentual de Gás Natural Nacional -GLGNn - para a NT2012.006, somente ambiente de homologação</para>
    ''' </summary>
    <XmlElement(ElementName:="pGNn", Order:=4)> _
    Public pGNn As String = Nothing

    ''' <summary>
    ''' <para>TAG: pGNi - Percentual de Gás Natural Importado - GLGNi - para a NT2012.006, somente ambiente de homologação</para>
    ''' </summary>
    <XmlElement(ElementName:="pGNi", Order:=5)> _
    Public pGNi As String = Nothing

    ''' <summary>
    ''' <para>TAG: vPart - Valor de partida (cProdANP=410) - para a NT2012.006, somente ambiente de homologação</para>
    ''' </summary>
    <XmlElement(ElementName:="vPart", Order:=6)> _
    Public vPart As String = Nothing

    ''' <summary>
    ''' <para>TAG: UFCons - Código da UF onde ocorreu o consumo do produto(cProdANP=210) - para a NT2012.006, somente ambiente de homologação</para>
    ''' </summary>
    <XmlElement(ElementName:="UFCons", Order:=7)> _
    Public UFCons As String = Nothing

    ''' <summary>
    ''' <para>TAG: CIDE - Informações da CIDE- Contribuição de intervenção no domínio econômico</para>
    ''' </summary>
    <XmlElement(ElementName:="CIDE", Order:=8)> _
    Public CIDE As CIDE

    ''' <summary>
    ''' <para>TAG: pBio - '% de Biodiesel no BX (B100) - Para a NT2024.004</para>
    ''' </summary>
    <XmlElement(ElementName:="pBio", Order:=9)> _
    Public pBio As String = Nothing

    ''' <summary>
    ''' <para>TAG: origComb - Origem da Combinacao - Para a NT2025.001 (Projeto Monofásico - PL 1.01-02)</para>
    ''' </summary>
    <XmlElement(ElementName:="origComb", Order:=10)> _
    Public origComb As OrigComb

End Class

''' <summary>
''' TAG: CIDE - Informações da CIDE- Contribuição de intervenção no domínio econômico
''' </summary>
<Serializable(), XmlRoot("CIDE", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class CIDE
    ''' <summary>
    ''' <para>TAG: qBCProd - BC da CIDE</para>
    ''' </summary>
    <XmlElement(ElementName:="qBCProd", Order:=1)> _
    Public qBCProd As String = Nothing

    ''' <summary>
    ''' <para>TAG: vAliqProd - Aliquota da CIDE</para>
    ''' </summary>
    <XmlElement(ElementName:="vAliqProd", Order:=2)> _
    Public vAliqProd As String = Nothing

    ''' <summary>
    ''' <para>TAG: vCIDE - Valor da CIDE</para>
    ''' </summary>
    <XmlElement(ElementName:="vCIDE", Order:=3)> _
    Public vCIDE As String = Nothing

End Class
