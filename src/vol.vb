''' <summary>
''' Weights follow 13v3, for example "12.500" for twelve and a half kilograms. Because all fields
''' are strings, digits and separators come from the caller.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("vol", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class vol
    ''' <summary>
    ''' Quantidade de Volumes Transportados
    ''' </summary>
    '''<remarks>
    ''' SE 1-15
    '''</remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="qVol", Order:=1)> _
    Public qVol As String = Nothing

    ''' <summary>
    ''' Espécie dos Volumes Transportados
    ''' </summary>
    ''' <remarks>
    ''' SE 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="esp", Order:=2)> _
    Public esp As String = Nothing

    ''' <summary>
    ''' Marca dos Volumes Transportados
    ''' </summary>
    ''' <remarks>
    ''' SE 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="marca", Order:=3)> _
    Public marca As String = Nothing

    ''' <summary>
    ''' Numeração dos Volumes  Transportados
    ''' </summary>
    ''' <remarks>
    ''' SE 1-60
    '''</remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nVol", Order:=4)> _
    Public nVol As String = Nothing

    ''' <summary>
    ''' Peso Líquido (em Kg)
    ''' </summary>
    ''' <remarks>
    ''' SE 13v3
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="pesoL", Order:=5)> _
    Public pesoL As String = Nothing

    ''' <summary>
    ''' Peso Bruto (em Kgs)
    ''' </summary>
    ''' <remarks>
    ''' SE 13v3
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="pesoB", Order:=6)> _
    Public pesoB As String = Nothing

    ''' <summary>
    ''' Each volume holds one lacres object. When it is Nothing, the element is omitted.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="lacres", Order:=7)> _
    Public lacres As lacres
End Class
