''' <summary>
''' The 2000 and 5000 limits in the remarks are not enforced here; longer text is serialized as
''' assigned.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("infAdic", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class infAdic
    ''' <summary>
    ''' Informações Adicionais de Interesse do Fisco
    ''' </summary>
    ''' <remarks>
    ''' 1-2000
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="infAdFisco", Order:=1)> _
    Public infAdFisco As String = Nothing

    ''' <summary>
    ''' Informações Complementares de interesse do Contribuinte
    ''' </summary>
    ''' <remarks>
    ''' 1-5000
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="infCpl", Order:=2)> _
    Public infCpl As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="obsCont", Order:=3)> _
    Public obsContT As ObsCont

    <System.Xml.Serialization.XmlElement(ElementName:="obsCont", Order:=4)> _
    Public obsContId As ObsCont

End Class
