Imports System.Xml.Serialization

''' <summary>
''' Plain input carrier for the COFINS groups. Every field defaults to an empty string, not
''' Nothing, so a field the caller never sets is still copied into the chosen group and written
''' as an empty element instead of being left out.
''' </summary>
Public Class COFINS_Dados
    ''' <summary>
    ''' Codigo de Situacao Tributaria da COFINS
    ''' </summary>
    ''' <remarks>01=Operação Tributável (base de cálculo = valor da operação alíquota normal (cumulativo/não cumulativo);
    ''' 02=Operação Tributável (base de cálculo = valor da operação (alíquota diferenciada);
    ''' 03=Operação Tributável (base de cálculo = quantidade vendida x alíquota por unidade de produto);
    ''' 04=Operação Tributável (tributação monofásica (alíquota zero));
    ''' 05=Operação Tributável (Substituição Tributária);
    ''' 06=Operação Tributável (alíquota zero);
    ''' 07=Operação Isenta da Contribuição;
    ''' 08=Operação sem Incidência da Contribuição;
    ''' 09=Operação com Suspensão da Contribuição;
    ''' 49=Outras Operações de Saída;
    ''' 50=Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Tributada no Mercado Interno;
    ''' 51=Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno;
    ''' 52=Operação com Direito a Crédito - Vinculada Exclusivamente a Receita de Exportação;
    ''' 53=Operação com Direito a Crédito – Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno;
    ''' 54=Operação com Direito a Crédito – Vinculada a Receitas Tributadas no Mercado Interno e de Exportação;
    ''' 55=Operação com Direito a Crédito – Vinculada a Receitas Não-Tributadas no Mercado Interno e de Exportação;
    ''' 56=Operação com Direito a Crédito – Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno, e de Exportação;
    ''' 60=Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Tributada no Mercado Interno;
    ''' 61=Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno;
    ''' 62=Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita de Exportação;
    ''' 63=Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno;
    ''' 64=Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas no Mercado Interno e de Exportação;
    ''' 65=Crédito Presumido - Operação de Aquisição Vinculada a Receitas Não-Tributadas no Mercado Interno e de Exportação;
    ''' 66=Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno, e de Exportação;
    ''' 67=Crédito Presumido - Outras Operações;
    ''' 70=Operação de Aquisição sem Direito a Crédito;
    ''' 71=Operação de Aquisição com Isenção;
    ''' 72=Operação de Aquisição com Suspensão;
    ''' 73=Operação de Aquisição a Alíquota Zero;
    ''' 74=Operação de Aquisição sem Incidência da Contribuição;
    ''' 75=Operação de Aquisição por Substituição Tributária;
    ''' 98=Outras Operações de Entrada;
    ''' 99=Outras Operações.</remarks>
    Public CST As String = ""
    ''' <summary>
    ''' Valor da Base de Cálculo da COFINS
    ''' </summary>
    Public vBC As String = ""
    ''' <summary>
    ''' Aliquota da COFINS (em percentual)
    ''' </summary>
    Public pCOFINS As String = ""
    ''' <summary>
    ''' Valor da COFINS
    ''' </summary>
    Public vCOFINS As String = ""
    ''' <summary>
    ''' Quantidade Vendida
    ''' </summary>
    Public qBCProd As String = ""
    ''' <summary>
    ''' Alíquota da COFINS (em reais)
    ''' </summary>
    Public vAliqProd As String = ""
End Class

''' <summary>
''' Each subclass is one XML group. Executar copies its fields from the input and then attaches
''' itself to the parent passed as Objeto.
''' </summary>
Public MustInherit Class Gerar_COFINS
    ''' <summary>
    ''' Objeto is typed Object, so the assignment inside each override is late-bound. A parent
    ''' without the matching member fails at run time, not at compile time.
    ''' </summary>
    Public MustOverride Sub Executar(_COFINS_Dados As COFINS_Dados, ByVal Objeto As Object)
End Class

''' <summary>
''' TAG: COFINS - Grupo COFINS
''' </summary>
<Serializable(), XmlRoot("COFINS", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class COFINS

    ''' <summary>
    ''' One value per COFINS instance: the group its own constructor chose, Nothing when the
    ''' CST matched no case.
    ''' </summary>
    Private Gerar_COFINS As Gerar_COFINS

    ''' <summary>
    ''' The constructor sets only one of these five fields. The rest stay Nothing and
    ''' XmlSerializer writes no element for them, so the output carries a single group.
    ''' </summary>
    <XmlElement(ElementName:="COFINSAliq", Order:=1)> _
    Public COFINSAliq As COFINSAliq

    <XmlElement(ElementName:="COFINSQtde", Order:=2)> _
    Public COFINSQtde As COFINSQtde

    <XmlElement(ElementName:="COFINSNT", Order:=3)> _
    Public COFINSNT As COFINSNT

    <XmlElement(ElementName:="COFINSOutr", Order:=4)> _
    Public COFINSOutr As COFINSOutr

    <XmlElement(ElementName:="COFINSST", Order:=5)> _
    Public COFINSST As COFINSST

    ''' <summary>
    ''' Required by XmlSerializer, which needs a public parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Escolhe o grupo da COFINS conforme o CST e preenche os dados
    ''' </summary>
    Public Sub New(_COFINS_Dados As COFINS_Dados)
        ' CST is matched as the exact string, so "1" or " 01" matches no case.
        Select Case _COFINS_Dados.CST
            Case "01", "02"
                Gerar_COFINS = New COFINSAliq()
            Case "03"
                Gerar_COFINS = New COFINSQtde()
            Case "04", "05", "06", "07", "08", "09"
                Gerar_COFINS = New COFINSNT()
            Case "49", "50", "51", "52", "53", "54", "55", "56", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "98", "99"
                Gerar_COFINS = New COFINSOutr()
            Case "00"
                Gerar_COFINS = New COFINSST()
        End Select

        If Gerar_COFINS IsNot Nothing Then
            ' Passing Me lets the chosen group assign itself to its own field of this
            ' instance.
            Gerar_COFINS.Executar(_COFINS_Dados, Me)
        End If
    End Sub

End Class
