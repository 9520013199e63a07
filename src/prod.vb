Imports System.Xml.Serialization


''' <summary>
''' Item product group. Every value is a string, so number formatting is the caller's job. Fields
''' left Nothing are omitted from the output.
''' </summary>
<System.Serializable(),  _
 XmlRoot("prod",  _
 DataType:="String",  _
 IsNullable:=False,  _
 Namespace:="http://www.portalfiscal.inf.br/nfe")>  _
Public Class prod


    '''<summary>
    '''Código do produto ou serviço. Preencher com CFOP caso se trate de itens não relacionados com mercadorias/produtos e que o contribuinte não possua codificação própria Formato ”CFOP9999”.
    '''</summary>
    <XmlElement(ElementName:="cProd", [Order]:=1)>
    Public cProd As String = Nothing

    '''<summary>
    '''GTIN (Global Trade Item Number) do produto, antigo código EAN ou código de barra, o GTIN deve ser validado, inclusive aceitando no mínimo 8 e no máximo 14 dígitos, para produtos com embalagens com código GTIN, em caso de produtos que não possuem GTIN, deve ser informado o literal “SEM GTIN”.
    '''</summary>
    <XmlElement(ElementName:="cEAN", [Order]:=2)>
    Public cEAN As String = Nothing

    '''<summary>
    '''Descrição do produto ou serviço.
    '''No caso da NFC-e, quando o produto foi transportado de outra UF, admite-se a impressão do produto do documento de origem, por exemplo NF-e (ano de 2013 e anterior): NF-1A, NF1 ou NF de produtor utilizado para venda direta de produtor; NF-e (ano de 2008 ou posterior).
    '''</summary>
    <XmlElement(ElementName:="xProd", [Order]:=3)>
    Public xProd As String = Nothing

    '''<summary>
    '''Código NCM com 8 dígitos ou 2 dígitos (gênero).
    '''</summary>
    <XmlElement(ElementName:="NCM", [Order]:=4)>
    Public NCM As String = Nothing

    '''<summary>
    '''Código especificador da substituição tributária – CEST, que estabelece a sistemática de uniformização e identificação das mercadorias e bens passíveis de sofrerem a substituição tributária.
    '''</summary>
    <XmlElement(ElementName:="CEST", [Order]:=5)>
    Public CEST As String = Nothing

    '''<summary>
    '''Classificação fiscal de benefícios ou incentivos fiscais
    '''</summary>
    <XmlElement(ElementName:="cBenef", [Order]:=6)>
    Public cBenef As String = Nothing

    ''' <summary>
    ''' Order fixes element position in the output. With Order used, every element member must carry
    ''' one. Keep the values in schema sequence when adding fields.
    ''' </summary>
    <XmlElement(ElementName:="EXTIPI", [Order]:=7)>
    Public EXTIPI As String = Nothing

    '''<Summary>
    '''Código Fiscal de Operações e Prestações
    '''</Summary>
    <XmlElement(ElementName:="CFOP", [Order]:=8)>
    Public CFOP As String = Nothing

    '''<summary>
    '''Unidade Comercial, preencher com a sigla da unidade de comercialização do produto referido, por exemplo: CX, LT, PT, PC, UN, FD, TON, etc. Conforme constante no cadastro do produto. Para a NCM 2710, recomenda-se o emprego de uma das unidades de medida constantes na Tabela XI da Portaria Conjunta CAT/CRE 10/2016.
    '''</summary>
    <XmlElement(ElementName:="uCom", [Order]:=9)>
    Public uCom As String = Nothing

    '''<summary>
    '''Quantidade Comercial do produto, alterado para aceitar de 0 a 4 casas decimais e 11 inteiros. 
    '''</summary>
    <XmlElement(ElementName:="qCom", [Order]:=10)>
    Public qCom As String = Nothing

    '''<summary>
    '''Valor Unitário de Comercialização. (alterado para aceitar de 0 a 10 casas decimais e 10 inteiros). Para efeitos de i) cálculo do PIS (CST= 03), ii) CIDE (para combustíveis) e iii) CIDE Remessas (Lei nº 10.168, de 29 de dezembro de 2000, art. 2º, inc. II, § 1º, inc. V, § 4º, inc. I, "d") , considera-se a Quantidade de Comercialização do produto, caso se trate de produto passível de ser tributado por ambas as siglas (Comercial e Tributável).
    '''</summary>
    <XmlElement(ElementName:="vUnCom", [Order]:=11)>
    Public vUnCom As String = Nothing

    '''<summary>
    '''Valor Total Bruto dos Produtos ou Serviços. tag-pai: det/prod. Não entrará no total da NF
    '''</summary>
    <XmlElement(ElementName:="vProd", [Order]:=12)>
    Public vProd As String = Nothing

    '''<summary>
    '''GTIN (Global Trade Item Number) da unidade tributável, antigo código EAN ou código de barra, o GTIN deve ser validado, inclusive aceitando no mínimo 8 e no máximo 14 dígitos, para produtos com embalagens com código GTIN, em caso de produtos que não possuem GTIN, deve ser informado o literal “SEM GTIN”.
    '''</summary>
    <XmlElement(ElementName:="cEANTrib", [Order]:=13)>
    Public cEANTrib As String = Nothing

    '''<summary>
    '''Unidade Tributável. Conforme especificação do U Com
    '''</summary>
    <XmlElement(ElementName:="uTrib", [Order]:=14)>
    Public uTrib As String = Nothing

    '''<summary>
    '''Quantidade Tributável. Conforme especificação do q Com
    '''</summary>
    <XmlElement(ElementName:="qTrib", [Order]:=15)>
    Public qTrib As String = Nothing

    '''<summary>
    '''Valor Tributável. Conforme especificação do v Unit Com
    '''</summary>
    <XmlElement(ElementName:="vUnTrib", [Order]:=16)>
    Public vUnTrib As String = Nothing

    '''<summary>
    '''Valor Total do Frete
    '''</summary>
    <XmlElement(ElementName:="vFrete", [Order]:=17)>
    Public vFrete As String = Nothing

    '''<summary>
    '''Valor Total do Seguro
    '''</summary>
    <XmlElement(ElementName:="vSeg", [Order]:=18)>
    Public vSeg As String = Nothing

    '''<summary>
    '''Valor erário de desconto comercial
    '''</summary>
    <XmlElement(ElementName:="vDesc", [Order]:=19)>
    Public vDesc As String = Nothing

    '''<summary>
    '''Valor Total de outras despesas acessórias
    '''</summary>
    <XmlElement(ElementName:="vOutro", [Order]:=20)>
    Public vOutro As String = Nothing

    '''<summary>
    '''Indica se valor do Item (vProd) entra no valor total da NF-e (vProd).
    '''</summary>
    <XmlElement(ElementName:="indTot", [Order]:=21)>
    Public indTot As String = Nothing

    ''' <summary>
    ''' Left Nothing, the comb element is not written.
    ''' </summary>
    <XmlElement(ElementName:="comb", [Order]:=23)>
    Public comb As comb = Nothing

    ''' <summary>
    ''' Left Nothing, the rastro element is not written.
    ''' </summary>
    <XmlElement(ElementName:="rastro", [Order]:=22)>
    Public rastro As rastro = Nothing

    '''<summary>
    '''Informações adicionais do Produto
    '''</summary>
    <XmlElement(ElementName:="infAdProd", [Order]:=24)>
    Public infAdProd As String = Nothing

End Class
