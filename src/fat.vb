''' <summary>
''' The summaries say a blank vDesc or vLiq falls back to the invoice totals. This class only
''' serializes what is set and applies no fallback itself.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("fat", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class fat
    ''' <summary>
    ''' Número da Fatura
    ''' </summary>
    ''' <remarks>
    ''' 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nFat", Order:=1)> _
    Public nFat As String = Nothing

    ''' <summary>
    ''' Valor Original da Fatura
    ''' </summary>
    ''' <remarks>
    ''' 1-13v2
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="vOrig", Order:=2)> _
    Public vOrig As String = Nothing

    ''' <summary>
    ''' Valor do desconto (Caso seja entregue em branco, o Totalizador da NF-e será utilizado)
    ''' </summary>
    ''' <remarks>
    ''' 1-13v2 
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="vDesc", Order:=3)> _
    Public vDesc As String = Nothing

    ''' <summary>
    ''' Valor Líquido da Fatura(Caso seja entregue em branco, o Totalizador da NF-e será utilizado)
    ''' </summary>
    ''' <remarks>
    ''' 1-13v2
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="vLiq", Order:=4)> _
    Public vLiq As String = Nothing
End Class
