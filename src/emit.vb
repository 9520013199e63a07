' Describes the invoice issuer for XML output: identifiers, names, the nested enderEmit address,
' and registration and regime codes. All values are kept as strings and written in Order by
' XmlSerializer.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("emit", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class emit
    Public Sub New()
    End Sub

    ''' <summary>
    ''' CNPJ and CPF are separate fields; only the one that is set is written, since fields left
    ''' Nothing are omitted.
    ''' </summary>
    <XmlElement(Order:=1, ElementName:="CNPJ")> Public CNPJ As String = Nothing
    <XmlElement(Order:=2, ElementName:="CPF")> Public CPF As String = Nothing
    <XmlElement(Order:=3, ElementName:="xNome")> Public xNome As String = Nothing
    <XmlElement(Order:=4, ElementName:="xFant")> Public xFant As String = Nothing
    <XmlElement(Order:=5, ElementName:="enderEmit")> Public enderEmit As enderEmit
    <XmlElement(Order:=6, ElementName:="IE")> Public IE As String = Nothing
    <XmlElement(Order:=7, ElementName:="IEST")> Public IEST As String = Nothing
    <XmlElement(Order:=8, ElementName:="IM")> Public IM As String = Nothing
    <XmlElement(Order:=9, ElementName:="CNAE")> Public CNAE As String = Nothing
    <XmlElement(Order:=10, ElementName:="CRT")> Public CRT As String = Nothing
End Class
