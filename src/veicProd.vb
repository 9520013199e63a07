''' <summary>
''' All 25 fields are strings, so power, displacement, weights, distance and years are written
''' exactly as assigned, with no formatting, range or length check in this class. tpOp takes the
''' codes listed in its value note, for example "1" for a dealership sale. The elements are emitted
''' in Order 1 to 25, so changing an Order value moves that element in the output document. Fields
''' left Nothing are omitted rather than written empty. The element names come from ElementName
''' rather than the field names, so a field can be renamed without changing the XML, but editing
''' ElementName changes the XML. Because the default of every field is Nothing, a freshly created
''' veicProd serializes as an empty veicProd element until the caller fills it.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("veicProd", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class veicProd
    ''' <summary>
    ''' Tipo da operação do veículo
    ''' </summary>
    ''' <value>
    ''' 1 - Venda concessionária
    ''' 2 - Faturamento direto
    ''' 3 - Venda direta
    ''' 0 - Outros
    ''' </value>
    <System.Xml.Serialization.XmlElement(ElementName:="tpOp", Order:=1)> _
    Public tpOp As String = Nothing

    ''' <summary>
    ''' Chassi do Veiculo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="chassi", Order:=2)> _
    Public chassi As String = Nothing

    ''' <summary>
    ''' Cor na codificação do Denatran
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="cCor", Order:=3)> _
    Public cCor As String = Nothing

    ''' <summary>
    ''' Descrição da cor
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="xCor", Order:=4)> _
    Public xCor As String = Nothing

    ''' <summary>
    ''' Potência Máxima do Veículo (CV)
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="pot", Order:=5)> _
    Public pot As String = Nothing

    ''' <summary>
    ''' Cilindradas (cc)
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="cilin", Order:=6)> _
    Public cilin As String = Nothing

    ''' <summary>
    ''' Peso Liquido
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="pesoL", Order:=7)> _
    Public pesoL As String = Nothing

    ''' <summary>
    ''' Peso Bruto
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="pesoB", Order:=8)> _
    Public pesoB As String = Nothing

    ''' <summary>
    ''' Serial
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="nSerie", Order:=9)> _
    Public nSerie As String = Nothing

    ''' <summary>
    ''' Tipo de combustivel
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="tpComb", Order:=10)> _
    Public tpComb As String = Nothing

    ''' <summary>
    ''' Número de Motor
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="nMotor", Order:=11)> _
    Public nMotor As String = Nothing

    ''' <summary>
    ''' Capacidade Máxima de Tração
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="CMT", Order:=12)> _
    Public CMT As String = Nothing

    ''' <summary>
    ''' Distancia entre eixos
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="dist", Order:=13)> _
    Public dist As String = Nothing

    ''' <summary>
    ''' Ano do modelo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="anoMod", Order:=14)> _
    Public anoMod As String = Nothing

    ''' <summary>
    ''' Ano de fabricação
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="anoFab", Order:=15)> _
    Public anoFab As String = Nothing

    ''' <summary>
    ''' tipo de pintura
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="tpPint", Order:=16)> _
    Public tpPint As String = Nothing

    ''' <summary>
    ''' Tipo de veículo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="tpVeic", Order:=17)> _
    Public tpVeic As String = Nothing

    ''' <summary>
    ''' Espécile do Veículo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="espVeic", Order:=18)> _
    Public espVeic As String = Nothing

    ''' <summary>
    ''' Condel
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="VIN", Order:=19)> _
    Public VIN As String = Nothing

    ''' <summary>
    ''' Condição do Veículo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="CRT", Order:=20)> _
    Public CRT As String = Nothing

    ''' <summary>
    ''' Condição Veículo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="condVeic", Order:=21)> _
    Public condVeic As String = Nothing

    ''' <summary>
    ''' Código Modelo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="cMod", Order:=22)> _
    Public cMod As String = Nothing

    ''' <summary>
    ''' Código cor DETRAN   
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="cCorDENATRAN", Order:=23)> _
    Public cCorDENATRAN As String = Nothing

    ''' <summary>
    ''' Lotação do Veículo
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="lota", Order:=24)> _
    Public lota As String = Nothing

    ''' <summary>
    ''' Tipo restrição
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="tpRest", Order:=25)> _
    Public tpRest As String = Nothing
End Class
