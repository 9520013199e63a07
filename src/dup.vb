Imports System.Xml.Serialization
''' <summary>
''' dVenc and vDup are strings, so the date and the amount appear exactly as the caller formatted
''' them. Fields left Nothing are omitted.
''' </summary>
<System.Serializable()>
<System.Xml.Serialization.XmlRootAttribute("dup", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class dup
    ''' <summary>
    ''' Número da Duplicata
    ''' </summary>
    ''' <remarks>
    '''  SE 1-60
    ''' </remarks>
    <System.Xml.Serialization.XmlElement(ElementName:="nDup", Order:=1)>
    Public nDup As String = Nothing

    ''' <summary>
    ''' Data de Vencimento
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="dVenc", Order:=2)>
    Public dVenc As String = Nothing

    ''' <summary>
    ''' Valor da Duplicata
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="vDup", Order:=3)>
    Public vDup As String = Nothing
End Class
