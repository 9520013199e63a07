''' <summary>
''' CNPJ and CPF are separate elements. Any field left Nothing is omitted, so setting both writes
''' both. UF takes "EX" for abroad, per its remark.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("transporta", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class transporta
    ''' <summary>
    ''' CNPJ
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="CNPJ", Order:=1)> _
    Public CNPJ As String = Nothing

    ''' <summary>
    ''' CPF
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="CPF", Order:=2)> _
    Public CPF As String = Nothing

    ''' <summary>
    ''' Razão Social ou Nome
    ''' </summary>
    ''' <remarks>
    ''' 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="xNome", Order:=3)> _
    Public xNome As String = Nothing

    ''' <summary>
    ''' Inscrição Estadual
    ''' </summary>
    ''' <remarks>
    ''' 2-14
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="IE", Order:=4)> _
    Public IE As String = Nothing

    ''' <summary>
    ''' Endereço Completo
    ''' </summary>
    ''' <remarks>
    ''' 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="xEnder", Order:=5)> _
    Public xEnder As String = Nothing

    ''' <summary>
    ''' Nome do Município
    ''' </summary>
    ''' <remarks>
    ''' 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="xMun", Order:=6)> _
    Public xMun As String = Nothing

    ''' <summary>
    ''' Sigla da UF
    ''' </summary>
    ''' <remarks>
    ''' Preencher com "EX" para exterior.
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="UF", Order:=7)> _
    Public UF As String = Nothing
End Class
