''' <summary>
''' Has the same first three elements, in the same order, as reboque, but without vagao and balsa. A
''' field left Nothing is not written.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("veicTransp", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class veicTransp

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

End Class
