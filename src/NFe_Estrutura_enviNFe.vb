' Declares start-up settings and the serializable top of an invoice: the infNFe element with its
' attributes and ordered child groups, plus the enderDest and enderEmit groups. The serializer
' writes infNFe children by ascending Order rather than by declaration order. It leaves out any
' member that is Nothing. The Id property adds a prefix on every assignment, so callers assign it
' without that prefix.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Plain settings holder with no XML attributes. The string properties start empty and
''' Somente_Gerar_XML starts False. The certificate and the two enum properties start at their type
''' defaults.
''' </summary>
Public Class Inicializacao
    Public Property modSintegra As Tipos.TModelo_Sintegra
    Public Property Certificado_Digital As System.Security.Cryptography.X509Certificates.X509Certificate2
    Public Property tpAmb As Tipos.TAmbiente
    Public Property cUF As String = ""
    Public Property Somente_Gerar_XML As Boolean = False
    Public Property idToken As String = ""
    Public Property token As String = ""
End Class
<XmlRoot("infNFe", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class infNFe
    ''' <summary>
    ''' The setter stores the value with "NFe" in front, and the getter returns the stored value
    ''' unchanged. Example: assigning "123" makes Id "NFe123". Assigning Nothing gives "NFe",
    ''' because &amp; treats Nothing as an empty string.
    ''' </summary>
    <XmlAttribute(AttributeName:="Id")> Property Id As String
        Get
            Return _Id
        End Get
        Set(Value As String)
            _Id = "NFe" & Value
        End Set
    End Property
    Private _Id As String = Nothing
    <XmlAttribute(AttributeName:="versao")> Public versao As String = Nothing
    <XmlElement(ElementName:="ide", Order:=1)> Public ide As ide            '(A01)
    <XmlElement(ElementName:="emit", Order:=2)> Public emit As emit           '(C01)
    <XmlElement(ElementName:="dest", Order:=3)> Public dest As dest           '(E01)
    ''' <summary>
    ''' A list under XmlElement is written as one det element per item, in list order, with no
    ''' wrapping element. A Nothing or empty list writes no det element at all.
    ''' </summary>
    <XmlElement(ElementName:="det", Order:=4)> Public det As List(Of Global.prineTor.det)
    ''' <summary>
    ''' Order only ranks members, so the output runs ide, emit, dest, each det item, total, transp,
    ''' cobr, pag, infAdic, infRespTec.
    ''' </summary>
    <XmlElement(ElementName:="total", Order:=6)> Public total As total      '(W01)
    <XmlElement(ElementName:="transp", Order:=7)> Public transp As transp     '(X01)
    <XmlElement(ElementName:="cobr", Order:=8)> Public cobr As cobr        '(Y01)
    ''' <summary>
    ''' pag4 writes and reads the "pag" element of layout 4.00. The serializer takes one member per
    ''' element name, so the list form of the earlier layout is left out of it.
    ''' </summary>
    <XmlIgnore()> Public pag As List(Of Global.prineTor.pag)
    ''' <summary>
    ''' A pag list set without pag4 produces no pag element in the output.
    ''' </summary>
    <XmlElement(ElementName:="pag", Order:=10)> Public pag4 As pag4
    <XmlElement(ElementName:="infAdic", Order:=11)> Public infAdic As infAdic
    <XmlElement(ElementName:="infRespTec", Order:=12)> Public infRespTec As infRespTec ' (BX-01)
End Class
<XmlRoot("enderDest", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class enderDest
    ''' <summary>
    ''' Every field defaults to Nothing and is omitted when unset. enderEmit below lists the same
    ''' eleven elements in the same order.
    ''' </summary>
    <XmlElement(ElementName:="xLgr", Order:=1)> Public xLgr As String = Nothing
    <XmlElement(ElementName:="nro", Order:=2)> Public nro As String = Nothing
    <XmlElement(ElementName:="xCpl", Order:=3)> Public xCpl As String = Nothing
    <XmlElement(ElementName:="xBairro", Order:=4)> Public xBairro As String = Nothing
    <XmlElement(ElementName:="cMun", Order:=5)> Public cMun As String = Nothing
    <XmlElement(ElementName:="xMun", Order:=6)> Public xMun As String = Nothing
    <XmlElement(ElementName:="UF", Order:=7)> Public UF As String = Nothing
    <XmlElement(ElementName:="CEP", Order:=8)> Public CEP As String = Nothing
    <XmlElement(ElementName:="cPais", Order:=9)> Public cPais As String = Nothing
    <XmlElement(ElementName:="xPais", Order:=10)> Public xPais As String = Nothing
    <XmlElement(ElementName:="fone", Order:=11)> Public fone As String = Nothing
End Class
<XmlRoot("enderEmit", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class enderEmit
    <XmlElement(ElementName:="xLgr", Order:=1)> Public xLgr As String = Nothing
    <XmlElement(ElementName:="nro", Order:=2)> Public nro As String = Nothing
    <XmlElement(ElementName:="xCpl", Order:=3)> Public xCpl As String = Nothing
    <XmlElement(ElementName:="xBairro", Order:=4)> Public xBairro As String = Nothing
    <XmlElement(ElementName:="cMun", Order:=5)> Public cMun As String = Nothing
    <XmlElement(ElementName:="xMun", Order:=6)> Public xMun As String = Nothing
    <XmlElement(ElementName:="UF", Order:=7)> Public UF As String = Nothing
    <XmlElement(ElementName:="CEP", Order:=8)> Public CEP As String = Nothing
    <XmlElement(ElementName:="cPais", Order:=9)> Public cPais As String = Nothing
    <XmlElement(ElementName:="xPais", Order:=10)> Public xPais As String = Nothing
    <XmlElement(ElementName:="fone", Order:=11)> Public fone As String = Nothing
End Class
