' Describes the invoice recipient for XML output: identification, name, nested address,
' registration fields and contact email. XmlSerializer writes them in Order.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("dest", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class dest
    Public Sub New()
    End Sub

    <XmlElement(Order:=1, ElementName:="CNPJ")> Public CNPJ As String = Nothing
    <XmlElement(Order:=2, ElementName:="CPF")> Public CPF As String = Nothing
    <XmlElement(Order:=3, ElementName:="idEstrangeiro")> Public idEstrangeiro As String = Nothing
    <XmlElement(Order:=4, ElementName:="xNome")> Public xNome As String = Nothing
    <XmlElement(Order:=5, ElementName:="enderDest")> Public enderDest As enderDest
    ''' <summary>
    ''' This is an enum property, so unlike the string fields it is always written, using the enum
    ''' member's XML name, even when it is never assigned.
    ''' </summary>
    <XmlElement(Order:=6, ElementName:="indIEDest")> Public Property indIEDest() As Tipos.TindIEDest
    <XmlElement(Order:=7, ElementName:="IE")> Public Property IE() As String
        Get
            Return _IE
        End Get
        Set(value As String)
            _IE = value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for IE; because it is private, it is not serialized under its own name.
    ''' </summary>
    Private _IE As String = Nothing

    <XmlElement(Order:=8, ElementName:="ISUF")> Public ISUF As String = Nothing
    <XmlElement(Order:=9, ElementName:="IM")> Public IM As String = Nothing
    <XmlElement(Order:=10, ElementName:="email")> Public email As String = Nothing
End Class
