''' <summary>
''' Trailer data written in Order 1 to 5. Fields left Nothing are omitted by XmlSerializer, so only
''' the identifiers that are set appear in the output.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("reboque", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class reboque

    ''' <summary>
    ''' Placa do Veiculo
    ''' </summary>    
    <System.Xml.Serialization.XmlElement(ElementName:="placa", Order:=1)> _
    Public placa As String = Nothing

    ''' <summary>
    ''' Sigla da UF
    ''' </summary>    
    <System.Xml.Serialization.XmlElement(ElementName:="UF", Order:=2)> _
    Public UF As String = Nothing

    ''' <summary>
    '''  Registro Nacional de Transportador de Carga (ANTT)
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="RNTC", Order:=3)> _
    Public RNTC As String = Nothing

    ''' <summary>
    ''' Identificação do vagão
    ''' </summary>    
    <System.Xml.Serialization.XmlElement(ElementName:="vagao", Order:=4)> _
    Public vagao As String = Nothing

    ''' <summary>
    ''' Identificação da balsa
    ''' </summary>    
    <System.Xml.Serialization.XmlElement(ElementName:="balsa", Order:=5)> _
    Public balsa As String = Nothing
End Class
