''' <summary>
''' modFrete is a value-type enum, so it is always written. If it is never assigned, it serializes
''' as "0" (Por_Conta_Emitente).
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("transp", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class transp
    ''' <summary>
    ''' Modalidade do frete
    ''' </summary>
    ''' <remarks>        
    '''      0-Por conta do Emitente; 
    '''       1-Por conta do Destinatário/Remetente; 
    '''       2-Por conta de Terceiros; 
    '''       9-Sem Transporte.
    ''' </remarks>

    <System.Xml.Serialization.XmlElement(ElementName:="modFrete", Order:=1)> _
    Public modFrete As Tipos.TmodFrete

    ''' <summary>
    ''' transporta and vol are omitted when left Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="transporta", Order:=2)> _
    Public transporta As transporta

    ''' <summary>
    ''' Volumes
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vol", Order:=3)> _
    Public vol As vol


End Class
